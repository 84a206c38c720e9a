' Fills the Spalmatura budget data set for one IDSubitem2. All six getters return a new parameter
' built from the current IDSubitem2, with none returning Nothing, unlike the Subitem1 sibling.
' Subitem1, Item and Progetto are reached through the Subitem2 key.
Imports Framework.Parameters
Public Class SpalmaturaBudgetLoadByIDSubitem2DatasetParameter
    Inherits SpalmaturaBudgetDataSetBaseParameter

    Sub New(ByVal IDSubitem2 As Integer)
        _IDSubitem2 = IDSubitem2
    End Sub

    ''' <summary>
    ''' Only state. It is read afresh by every getter, so a change applies to every parameter built
    ''' after it.
    ''' </summary>
    Private _IDSubitem2 As Integer
    Public Overridable Property IDSubitem2() As Integer
        Get
            Return _IDSubitem2
        End Get
        Set(ByVal value As Integer)
            _IDSubitem2 = value
        End Set
    End Property


    Public Overrides ReadOnly Property Subitem1() As Subitem1TableBaseParameter
        Get
            Return New Subitem1LoadByIdSubitem2TableParameter(IDSubitem2)
        End Get
    End Property
    ''' <summary>
    ''' Loaded here because the key is a Subitem2 ID. The Subitem1 variant returns Nothing for this
    ''' table.
    ''' </summary>
    Public Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            Return New Subitem2LoadByIdSubitem2TableParameter(IDSubitem2)
        End Get
    End Property

    ''' <summary>
    ''' Budget and NonOrdinato are filtered by the Subitem2 key instead of a Subitem1 one.
    ''' </summary>
    Public Overrides ReadOnly Property Budget() As BudgetTableBaseParameter
        Get
            Return New BudgetLoadByIDSubitem2TableParameter(IDSubitem2)
        End Get
    End Property

    Public Overrides ReadOnly Property NonOrdinato() As NonOrdinatoTableBaseParameter
        Get
            Return New NonOrdinatoLoadByIDSubitem2TableParameter(IDSubitem2)
        End Get
    End Property

    Public Overrides ReadOnly Property Item() As ItemTableBaseParameter
        Get
            Return New ItemLoadByIDSubitem2TableParameter(IDSubitem2)
        End Get
    End Property
    Public Overrides ReadOnly Property Progetto() As ProgettoTableBaseParameter
        Get
            Return New ProgettoLoadByIDSubitem2TableParameter(IDSubitem2)
        End Get
    End Property

    ''' <summary>
    ''' For example, IDSubitem2 8 gives "IDSubitem2: 8" followed by vbCrLf.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append("IDSubitem2").Append(": ").Append(IDSubitem2).Append(vbCrLf)
        Return sb.ToString()
    End Function
End Class
