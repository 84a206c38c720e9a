' Fills the SIL data set for one IDSubitem1 and a date. The ID is passed to the Subitem1, Ordine,
' Progetto and Item parameters. Data is combined with the ID only for the SIL parameter. Subitem2
' is Nothing. Compared with the dateless sibling, this one also loads Ordine, so the presence of a
' date decides whether that table is filled.
Imports Framework.Parameters
Public Class SILLoadByIDSubitem1AndDataDatasetParameter
    Inherits SILDataSetBaseParameter

    Sub New(ByVal IDSubitem1 As Integer, ByVal Data As Date)
        _IDSubitem1 = IDSubitem1
        _Data = Data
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

    ''' <summary>
    ''' Used by the SIL getter and ToString only. Other tables ignore it.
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


    Public Overrides ReadOnly Property Subitem1() As Subitem1TableBaseParameter
        Get
            Return New Subitem1LoadByIdSubitem1TableParameter(IDSubitem1)
        End Get
    End Property

    ''' <summary>
    ''' Nothing, because there is no Subitem2 key. Callers must skip this table.
    ''' </summary>
    Public Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Receives both the current ID and the current Data. Both are read at call time, so setters
    ''' called beforehand take effect.
    ''' </summary>
    Public Overrides ReadOnly Property SIL() As SILTableBaseParameter
        Get
            Return New SILLoadByIDSubitem1AndDataTableParameter(IDSubitem1, Data)
        End Get
    End Property

    ''' <summary>
    ''' Ordine is loaded only in the date variants. The plain Subitem1 parameter returns Nothing for
    ''' this table.
    ''' </summary>
    Public Overrides ReadOnly Property Ordine() As OrdineTableBaseParameter
        Get
            Return New OrdineLoadByIDSubitem1TableParameter(IDSubitem1)
        End Get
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

    ''' <summary>
    ''' Two lines ending in vbCrLf. Data is written with the default culture-dependent Date
    ''' conversion.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append("IDSubitem1").Append(": ").Append(IDSubitem1).Append(vbCrLf)
        sb.Append("Data").Append(": ").Append(Data).Append(vbCrLf)
        Return sb.ToString()
    End Function
End Class
