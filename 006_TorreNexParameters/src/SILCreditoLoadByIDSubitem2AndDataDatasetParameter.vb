' Fills the SILCredito data set for one IDSubitem2 plus a date. The ID is handed to the Progetto,
' Item, Subitem1 and Subitem2 parameters. The date is used only by the SILCredito parameter, which
' also takes the ID. Unlike the Subitem1 variants, every getter here returns a built parameter,
' none Nothing.
Imports Framework.Parameters
Public Class SILCreditoLoadByIDSubitem2AndDataDatasetParameter
    Inherits SILCreditoDataSetBaseParameter

    Sub New(ByVal IDSubitem2 As Integer, ByVal Data As Date)
        _IDSubitem2 = IDSubitem2
        _Data = Data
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

    ''' <summary>
    ''' Read only by the SILCredito getter and ToString. The other four tables are filtered by
    ''' IDSubitem2 alone.
    ''' </summary>
    Private _Data As Date
    Public Overridable Property Data() As Date
        Get
            Return _Data
        End Get
        Set(ByVal value As Date)
            _Data = value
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
    ''' A Subitem2 key does give a Subitem2 filter, so this table is loaded here, unlike in the
    ''' Subitem1 sibling.
    ''' </summary>
    Public Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            Return New Subitem2LoadByIdSubitem2TableParameter(IDSubitem2)
        End Get
    End Property

    ''' <summary>
    ''' Combines the current IDSubitem2 and Data at call time. Setting either property first changes
    ''' which SILCredito rows are requested.
    ''' </summary>
    Public Overrides ReadOnly Property SILCredito() As SILCreditoTableBaseParameter
        Get
            Return New SILCreditoLoadByIDSubitem2AndDataTableParameter(IDSubitem2, Data)
        End Get
    End Property

    ''' <summary>
    ''' Two lines ending in vbCrLf. The date text comes from the default culture-dependent Date
    ''' conversion.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append("IDSubitem2").Append(": ").Append(IDSubitem2).Append(vbCrLf)
        sb.Append("Data").Append(": ").Append(Data).Append(vbCrLf)
        Return sb.ToString()
    End Function
End Class
