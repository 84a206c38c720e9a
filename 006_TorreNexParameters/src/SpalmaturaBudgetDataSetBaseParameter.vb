' Abstract contract for the Spalmatura budget data set: table parameters for Subitem1, Subitem2,
' Budget, NonOrdinato, Item and Progetto. The two shown subclasses key all of them by either a
' Subitem1 or a Subitem2 ID.
Imports Framework.Parameters

Public MustInherit Class SpalmaturaBudgetDataSetBaseParameter
    Inherits DataSetParameter

    Public MustOverride ReadOnly Property Subitem1() As Subitem1TableBaseParameter

    Public MustOverride ReadOnly Property Subitem2() As Subitem2TableBaseParameter

    Public MustOverride ReadOnly Property Budget() As BudgetTableBaseParameter

    Public MustOverride ReadOnly Property NonOrdinato() As NonOrdinatoTableBaseParameter

    Public MustOverride ReadOnly Property Item() As ItemTableBaseParameter

    Public MustOverride ReadOnly Property Progetto() As ProgettoTableBaseParameter

End Class
