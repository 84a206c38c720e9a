' Fills the SIL data set for one IDSubitem1 with no date. The ID filters Subitem1, SIL, Progetto
' and Item, while Subitem2 and Ordine both return Nothing. Each read builds a new parameter from
' the current IDSubitem1.
Imports Framework.Parameters
Public Class SILLoadByIDSubitem1DatasetParameter
    Inherits SILDataSetBaseParameter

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


    Public Overrides ReadOnly Property Subitem1() As Subitem1TableBaseParameter
        Get
            Return New Subitem1LoadByIdSubitem1TableParameter(IDSubitem1)
        End Get
    End Property

    ''' <summary>
    ''' No Subitem2 filter for a Subitem1 key. Nothing is returned.
    ''' </summary>
    Public Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Only the ID is passed, so SIL rows are not restricted by a date.
    ''' </summary>
    Public Overrides ReadOnly Property SIL() As SILTableBaseParameter
        Get
            Return New SILLoadByIDSubitem1TableParameter(IDSubitem1)
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing here, while the date variant builds an OrdineLoadByIDSubitem1 parameter.
    ''' Callers must handle both outcomes.
    ''' </summary>
    Public Overrides ReadOnly Property Ordine() As OrdineTableBaseParameter
        Get
            Return Nothing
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
    ''' For example, IDSubitem1 4 gives "IDSubitem1: 4" followed by vbCrLf.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append("IDSubitem1").Append(": ").Append(IDSubitem1).Append(vbCrLf)
        Return sb.ToString()
    End Function
End Class
