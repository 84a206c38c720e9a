' Fills the Spalmatura budget data set for one IDSubitem1. That ID is passed to the Subitem1,
' Budget, NonOrdinato, Item and Progetto parameters, while Subitem2 returns Nothing. Each getter
' builds a new parameter from the current property value on every read.
Imports Framework.Parameters
Public Class SpalmaturaBudgetLoadByIDSubitem1DatasetParameter
    Inherits SpalmaturaBudgetDataSetBaseParameter

    Sub New(ByVal IDSubitem1 As Integer)
        _IDSubitem1 = IDSubitem1
    End Sub

    ''' <summary>
    ''' Single key behind five getters. Setting it after construction changes only parameters read
    ''' afterwards.
    ''' </summary>
    Private _IDSubitem1 As Integer
    Public Overridable Property IDSubitem1() As Integer
        Get
            Return _IDSubitem1
        End Get
        Set(ByVal value As Integer)
            _IDSubitem1 = value
        End Set
    End Property


    Public Overrides ReadOnly Property Subitem1() As Subitem1TableBaseParameter
        Get
            Return New Subitem1LoadByIdSubitem1TableParameter(IDSubitem1)
        End Get
    End Property

    ''' <summary>
    ''' A Subitem1 key gives no Subitem2 filter, so Nothing is returned and callers must skip this
    ''' table.
    ''' </summary>
    Public Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Budget and NonOrdinato are both filtered by the same Subitem1 key through their
    ''' LoadByIDSubitem1 parameters.
    ''' </summary>
    Public Overrides ReadOnly Property Budget() As BudgetTableBaseParameter
        Get
            Return New BudgetLoadByIDSubitem1TableParameter(IDSubitem1)
        End Get
    End Property

    Public Overrides ReadOnly Property NonOrdinato() As NonOrdinatoTableBaseParameter
        Get
            Return New NonOrdinatoLoadByIDSubitem1TableParameter(IDSubitem1)
        End Get
    End Property

    Public Overrides ReadOnly Property Item() As ItemTableBaseParameter
        Get
            Return New ItemLoadByIDSubitem1TableParameter(IDSubitem1)
        End Get
    End Property
    Public Overrides ReadOnly Property Progetto() As ProgettoTableBaseParameter
        Get
            Return New ProgettoLoadByIDSubitem1TableParameter(IDSubitem1)
        End Get
    End Property


    ''' <summary>
    ''' For example, IDSubitem1 5 gives "IDSubitem1: 5" followed by vbCrLf.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append("IDSubitem1").Append(": ").Append(IDSubitem1).Append(vbCrLf)
        Return sb.ToString()
    End Function
End Class
