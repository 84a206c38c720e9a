' Fills the SIL data set for one IDSubitem2 with no date. Subitem1, Subitem2, SIL, Progetto and
' Item get parameters built from the current ID, while Ordine is Nothing. Each read creates a new
' object, so later changes to IDSubitem2 do not alter parameters already handed out.
Imports Framework.Parameters
Public Class SILLoadByIDSubitem2DatasetParameter
    Inherits SILDataSetBaseParameter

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


    Public Overrides ReadOnly Property Subitem1() As Subitem1TableBaseParameter
        Get
            Return New Subitem1LoadByIdSubitem2TableParameter(IDSubitem2)
        End Get
    End Property
    ''' <summary>
    ''' Loaded here because the key itself identifies a Subitem2, unlike in the Subitem1 variants.
    ''' </summary>
    Public Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            Return New Subitem2LoadByIdSubitem2TableParameter(IDSubitem2)
        End Get
    End Property

    ''' <summary>
    ''' Only the ID is passed, so no date restricts the SIL rows.
    ''' </summary>
    Public Overrides ReadOnly Property SIL() As SILTableBaseParameter
        Get
            Return New SILLoadByIDSubitem2TableParameter(IDSubitem2)
        End Get
    End Property

    ''' <summary>
    ''' Nothing in this dateless variant. Callers must check before use.
    ''' </summary>
    Public Overrides ReadOnly Property Ordine() As OrdineTableBaseParameter
        Get
            Return Nothing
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
    ''' For example, IDSubitem2 12 gives "IDSubitem2: 12" followed by vbCrLf.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append("IDSubitem2").Append(": ").Append(IDSubitem2).Append(vbCrLf)
        Return sb.ToString()
    End Function
End Class
