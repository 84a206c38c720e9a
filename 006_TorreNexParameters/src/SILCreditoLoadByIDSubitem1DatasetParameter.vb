' Fills the SILCredito data set for one IDSubitem1 without a date. The same ID filters Progetto,
' Item, Subitem1 and SILCredito, while Subitem2 is returned as Nothing. Every getter builds a new
' parameter from the current IDSubitem1, so a change to the property affects only later reads.
Imports Framework.Parameters
Public Class SILCreditoLoadByIDSubitem1DatasetParameter
    Inherits SILCreditoDataSetBaseParameter

    Sub New(ByVal IDSubitem1 As Integer)
        _IDSubitem1 = IDSubitem1
    End Sub

    Private _IDSubitem1 As Integer
    Public Overridable Property IDSubitem1() As Integer
        Get
            Return _IDSubitem1
        End Get
        Set(ByVal value As Integer)
            _IDSubitem1 = value
        End Set
    End Property


    Public Overrides ReadOnly Property Progetto() As ProgettoTableBaseParameter
        Get
            Return New ProgettoLoadByIDSubitem1TableParameter(IDSubitem1)
        End Get
    End Property

    Public Overrides ReadOnly Property Item() As ItemTableBaseParameter
        Get
            Return New ItemLoadByIDSubitem1TableParameter(IDSubitem1)
        End Get
    End Property
    Public Overrides ReadOnly Property Subitem1() As Subitem1TableBaseParameter
        Get
            Return New Subitem1LoadByIdSubitem1TableParameter(IDSubitem1)
        End Get
    End Property

    ''' <summary>
    ''' No Subitem2 filter exists for a Subitem1 key. Nothing is returned, and callers must check
    ''' for it before use.
    ''' </summary>
    Public Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Unlike the AndData variant, SILCredito gets only the ID, so no date restricts its rows.
    ''' </summary>
    Public Overrides ReadOnly Property SILCredito() As SILCreditoTableBaseParameter
        Get
            Return New SILCreditoLoadByIDSubitem1TableParameter(IDSubitem1)
        End Get
    End Property

    ''' <summary>
    ''' For example, IDSubitem1 3 gives "IDSubitem1: 3" followed by vbCrLf.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append("IDSubitem1").Append(": ").Append(IDSubitem1).Append(vbCrLf)
        Return sb.ToString()
    End Function
End Class
