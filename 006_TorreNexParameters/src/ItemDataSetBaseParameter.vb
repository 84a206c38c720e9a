''' <summary>
''' Derived dataset parameters must supply Item and Predecessore table parameters. The
''' IDProgetto-keyed subclass returns Nothing for Predecessore.
''' </summary>
Public MustInherit Class ItemDataSetBaseParameter
    Inherits Framework.Parameters.DataSetParameter


#Region "Properties"


    MustOverride ReadOnly Property Item() As ItemTableBaseParameter

    MustOverride ReadOnly Property Predecessore() As PredecessoreTableBaseParameter


#End Region

End Class
