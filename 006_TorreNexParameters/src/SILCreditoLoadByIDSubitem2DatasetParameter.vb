' Fills the SILCredito data set for one IDSubitem2 without a date. All five getters build a new
' parameter from the current IDSubitem2, and none returns Nothing. Changing the property after
' construction affects only parameters read afterwards.
Imports Framework.Parameters
Public Class SILCreditoLoadByIDSubitem2DatasetParameter
    Inherits SILCreditoDataSetBaseParameter

    Sub New(ByVal IDSubitem2 As Integer)
        _IDSubitem2 = IDSubitem2
    End Sub

    Private _IDSubitem2 As Integer
    Public Overridable Property IDSubitem2() As Integer
        Get
            Return _IDSubitem2
        End Get
        Set(ByVal value As Integer)
            _IDSubitem2 = value
        End Set
    End Property


    Public Overrides ReadOnly Property Progetto() As ProgettoTableBaseParameter
        Get
            Return New ProgettoLoadByIDSubitem2TableParameter(IDSubitem2)
        End Get
    End Property

    Public Overrides ReadOnly Property Item() As ItemTableBaseParameter
        Get
            Return New ItemLoadByIDSubitem2TableParameter(IDSubitem2)
        End Get
    End Property
    Public Overrides ReadOnly Property Subitem1() As Subitem1TableBaseParameter
        Get
            Return New Subitem1LoadByIdSubitem2TableParameter(IDSubitem2)
        End Get
    End Property
    ''' <summary>
    ''' Filtered by the same Subitem2 key as the other tables, so it is loaded rather than returned
    ''' as Nothing.
    ''' </summary>
    Public Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            Return New Subitem2LoadByIdSubitem2TableParameter(IDSubitem2)
        End Get
    End Property

    ''' <summary>
    ''' Only the ID is passed, so SILCredito rows are not restricted by date here.
    ''' </summary>
    Public Overrides ReadOnly Property SILCredito() As SILCreditoTableBaseParameter
        Get
            Return New SILCreditoLoadByIDSubitem2TableParameter(IDSubitem2)
        End Get
    End Property

    ''' <summary>
    ''' For example, IDSubitem2 9 gives "IDSubitem2: 9" followed by vbCrLf.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append("IDSubitem2").Append(": ").Append(IDSubitem2).Append(vbCrLf)
        Return sb.ToString()
    End Function
End Class
