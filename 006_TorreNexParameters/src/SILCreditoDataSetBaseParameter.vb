' Abstract contract for the SILCredito data set: table parameters for Progetto, Item, Subitem1,
' Subitem2 and SILCredito. Subclasses key them by either a Subitem1 or a Subitem2 ID, optionally
' with a date.
Imports Framework.Parameters

Public MustInherit Class SILCreditoDataSetBaseParameter
    Inherits DataSetParameter

    Public MustOverride ReadOnly Property Progetto() As ProgettoTableBaseParameter

    Public MustOverride ReadOnly Property Item() As ItemTableBaseParameter

    Public MustOverride ReadOnly Property Subitem1() As Subitem1TableBaseParameter

    Public MustOverride ReadOnly Property Subitem2() As Subitem2TableBaseParameter

    Public MustOverride ReadOnly Property SILCredito() As SILCreditoTableBaseParameter

End Class
