' Loads every table of the import/export data set for one project. The single IDProgetto passed to
' the constructor is handed to each table's LoadByIDProgetto parameter, so all fifteen tables are
' filtered by the same key. No getter returns Nothing here, unlike in the LoadNuovo sibling. Each
' read builds a new object, so repeated reads give distinct but equivalent parameters.
Imports Framework.Parameters
Public Class ProgettoImportExportLoadByIDProgettoDatasetParameter
    Inherits ProgettoImportExportDataSetBaseParameter

    ''' <summary>
    ''' The key is the only input. Nothing checks it, so zero or a negative value is passed on
    ''' unchanged to every table parameter.
    ''' </summary>
    Sub New(ByVal IDProgetto As Integer)
        _IDProgetto = IDProgetto
    End Sub

    ''' <summary>
    ''' Shared by all fifteen getters. Because each getter reads the property at call time, changing
    ''' IDProgetto between two reads makes the two tables use different keys.
    ''' </summary>
    Private _IDProgetto As Integer
    Public Overridable Property IDProgetto() As Integer
        Get
            Return _IDProgetto
        End Get
        Set(ByVal value As Integer)
            _IDProgetto = value
        End Set
    End Property


    ''' <summary>
    ''' The Progetto parameter class is spelled with "Id" rather than "ID", unlike the other table
    ''' parameters here. Keep that spelling if the call is edited.
    ''' </summary>
    Public Overrides ReadOnly Property Progetto() As ProgettoTableBaseParameter
        Get
            Return New ProgettoLoadByIdProgettoTableParameter(IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property Item() As ItemTableBaseParameter
        Get
            Return New ItemLoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property Subitem1() As Subitem1TableBaseParameter
        Get
            Return New Subitem1LoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property

    ''' <summary>
    ''' Subitem2 is filtered by project here, not by a Subitem2 key as in the SIL and SILCredito
    ''' data sets.
    ''' </summary>
    Public Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            Return New Subitem2LoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property Budget() As BudgetTableBaseParameter
        Get
            Return New BudgetLoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property OSM() As OSMTableBaseParameter
        Get
            Return New OSMLoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property SIL() As SILTableBaseParameter
        Get
            Return New SILLoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property NonOrdinato() As NonOrdinatoTableBaseParameter
        Get
            Return New NonOrdinatoLoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property Finanziario() As FinanziarioTableBaseParameter
        Get
            Return New FinanziarioLoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property Incasso() As IncassoTableBaseParameter
        Get
            Return New IncassoLoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property MacroOrdine() As MacroOrdineTableBaseParameter
        Get
            Return New MacroOrdineLoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property

    ''' <summary>
    ''' Ordine, AvanzamentoOrdine, Certificato and Misurato follow the same pattern: a new
    ''' LoadByIDProgetto parameter carrying the current key.
    ''' </summary>
    Public Overrides ReadOnly Property Ordine() As OrdineTableBaseParameter
        Get
            Return New OrdineLoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property
    Public Overrides ReadOnly Property AvanzamentoOrdine() As AvanzamentoOrdineTableBaseParameter
        Get
            Return New AvanzamentoOrdineLoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property Certificato() As CertificatoTableBaseParameter
        Get
            Return New CertificatoLoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property
    Public Overrides ReadOnly Property Misurato() As MisuratoTableBaseParameter
        Get
            Return New MisuratoLoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property

    ''' <summary>
    ''' Same format as the budget parameter. For example, project 7 gives "IDProgetto: 7" plus
    ''' vbCrLf.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append("IDProgetto").Append(": ").Append(IDProgetto).Append(vbCrLf)
        Return sb.ToString()
    End Function
End Class
