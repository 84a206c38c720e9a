' Fills the SIL data set for one IDSubitem2 and a date. All six getters return a built parameter.
' Five are keyed by IDSubitem2 alone, and SIL takes both the ID and Data. Each getter reads the
' properties at call time and creates a new object.
Imports Framework.Parameters
Public Class SILLoadByIDSubitem2AndDataDatasetParameter
    Inherits SILDataSetBaseParameter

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
    ''' Read only by the SIL getter and ToString. The other five tables depend on IDSubitem2 alone.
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


    ''' <summary>
    ''' Subitem1 is found through the Subitem2 key, using the LoadByIdSubitem2 parameter (spelled
    ''' "Id").
    ''' </summary>
    Public Overrides ReadOnly Property Subitem1() As Subitem1TableBaseParameter
        Get
            Return New Subitem1LoadByIdSubitem2TableParameter(IDSubitem2)
        End Get
    End Property
    Public Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            Return New Subitem2LoadByIdSubitem2TableParameter(IDSubitem2)
        End Get
    End Property

    ''' <summary>
    ''' Passes both current values. For example, after setting Data, a later read filters SIL by the
    ''' new date while the earlier result keeps the old one.
    ''' </summary>
    Public Overrides ReadOnly Property SIL() As SILTableBaseParameter
        Get
            Return New SILLoadByIDSubitem2AndDataTableParameter(IDSubitem2, Data)
        End Get
    End Property

    ''' <summary>
    ''' Built in this date variant. The dateless Subitem2 variant returns Nothing for Ordine.
    ''' </summary>
    Public Overrides ReadOnly Property Ordine() As OrdineTableBaseParameter
        Get
            Return New OrdineLoadByIDSubitem2TableParameter(IDSubitem2)
        End Get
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

    ''' <summary>
    ''' Two lines ending in vbCrLf. The date text follows the current culture.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append("IDSubitem2").Append(": ").Append(IDSubitem2).Append(vbCrLf)
        sb.Append("Data").Append(": ").Append(Data).Append(vbCrLf)
        Return sb.ToString()
    End Function
End Class
