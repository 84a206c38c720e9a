' Abstract contract for a data set parameter that supplies one table parameter for each of three
' tables; concrete subclasses build each one from their own key.
Imports Framework.Parameters

Public MustInherit Class ProgettoBudgetDataSetBaseParameter
    Inherits DataSetParameter

    Public MustOverride ReadOnly Property ViewBudgetItem() As ViewBudgetItemTableBaseParameter

    Public MustOverride ReadOnly Property ViewBudgetSubitem1() As ViewBudgetSubitem1TableBaseParameter

    Public MustOverride ReadOnly Property Subitem2() As Subitem2TableBaseParameter


End Class
