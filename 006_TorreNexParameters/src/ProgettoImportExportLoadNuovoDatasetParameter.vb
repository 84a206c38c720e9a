' Describes an import/export data set with no rows to load. Every table getter returns Nothing
' instead of a table parameter, and the class has no key. Consumers that read these properties
' must treat Nothing as "no filter to run", since no LoadByIDProgetto parameter exists here.
Imports Framework.Parameters
Public Class ProgettoImportExportLoadNuovoDatasetParameter
    Inherits ProgettoImportExportDataSetBaseParameter

    ''' <summary>
    ''' No key is needed because no table is filtered.
    ''' </summary>
    Sub New()


    End Sub

    ''' <summary>
    ''' Nothing rather than an empty parameter. The same holds for all fifteen getters below, so a
    ''' caller that dereferences any of them without a check fails.
    ''' </summary>
    Public Overrides ReadOnly Property Progetto() As ProgettoTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property
    Public Overrides ReadOnly Property Item() As ItemTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property
    Public Overrides ReadOnly Property Subitem1() As Subitem1TableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            Return Nothing
        End Get
    End Property
    Public Overrides ReadOnly Property Budget() As BudgetTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property OSM() As OSMTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property
    Public Overrides ReadOnly Property SIL() As SILTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property
    Public Overrides ReadOnly Property NonOrdinato() As NonOrdinatoTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property
    Public Overrides ReadOnly Property Finanziario() As FinanziarioTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property
    Public Overrides ReadOnly Property Incasso() As IncassoTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property MacroOrdine() As MacroOrdineTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Ordine() As OrdineTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property
    Public Overrides ReadOnly Property AvanzamentoOrdine() As AvanzamentoOrdineTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property
    Public Overrides ReadOnly Property Certificato() As CertificatoTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Misurato() As MisuratoTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property


    ''' <summary>
    ''' Nothing is appended, so this returns an empty string.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder

        Return sb.ToString()
    End Function
End Class
