' Abstract contract for a data set parameter that spans fifteen tables, with one abstract
' read-only property returning the table parameter for each table. Subclasses decide how each
' table is filtered, or whether it is loaded at all. The LoadNuovo subclass returns Nothing for
' every table, so code reading these properties must accept Nothing as well as a built parameter.
Imports Framework.Parameters

Public MustInherit Class ProgettoImportExportDataSetBaseParameter
    Inherits DataSetParameter

    Public MustOverride ReadOnly Property Progetto() As ProgettoTableBaseParameter

    Public MustOverride ReadOnly Property Item() As ItemTableBaseParameter

    Public MustOverride ReadOnly Property Subitem1() As Subitem1TableBaseParameter

    Public MustOverride ReadOnly Property Subitem2() As Subitem2TableBaseParameter

    Public MustOverride ReadOnly Property Budget() As BudgetTableBaseParameter

    Public MustOverride ReadOnly Property OSM() As OSMTableBaseParameter

    Public MustOverride ReadOnly Property SIL() As SILTableBaseParameter

    Public MustOverride ReadOnly Property NonOrdinato() As NonOrdinatoTableBaseParameter

    Public MustOverride ReadOnly Property Finanziario() As FinanziarioTableBaseParameter

    Public MustOverride ReadOnly Property Incasso() As IncassoTableBaseParameter

    Public MustOverride ReadOnly Property MacroOrdine() As MacroOrdineTableBaseParameter

    Public MustOverride ReadOnly Property Ordine() As OrdineTableBaseParameter
    ''' <summary>
    ''' Each of these declarations must be overridden in every concrete subclass, even when the
    ''' override only returns Nothing.
    ''' </summary>
    Public MustOverride ReadOnly Property AvanzamentoOrdine() As AvanzamentoOrdineTableBaseParameter

    Public MustOverride ReadOnly Property Certificato() As CertificatoTableBaseParameter
    Public MustOverride ReadOnly Property Misurato() As MisuratoTableBaseParameter

End Class
