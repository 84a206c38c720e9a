''' <summary>
''' Abstract base for budget dataset parameters; it adds nothing to DataSetParameter.
''' </summary>
Public MustInherit Class BudgetDataSetBaseParameter
    Inherits Framework.Parameters.DataSetParameter

End Class
