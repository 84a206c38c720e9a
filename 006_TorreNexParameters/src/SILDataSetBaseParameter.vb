' Abstract contract for the SIL data set: table parameters for Subitem1, Subitem2, SIL, Ordine,
' Progetto and Item. Subclasses key them by a Subitem1 or Subitem2 ID, with or without a date.
Imports Framework.Parameters

Public MustInherit Class SILDataSetBaseParameter
    Inherits DataSetParameter

    Public MustOverride ReadOnly Property Subitem1() As Subitem1TableBaseParameter

    Public MustOverride ReadOnly Property Subitem2() As Subitem2TableBaseParameter

    Public MustOverride ReadOnly Property SIL() As SILTableBaseParameter

    Public MustOverride ReadOnly Property Ordine() As OrdineTableBaseParameter
    Public MustOverride ReadOnly Property Progetto() As ProgettoTableBaseParameter
    Public MustOverride ReadOnly Property Item() As ItemTableBaseParameter

End Class
