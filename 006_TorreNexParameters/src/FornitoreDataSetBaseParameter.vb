''' <summary>
''' Derived dataset parameters must supply the ViewFornitori table parameter. Both subclasses create
''' it anew on each read.
''' </summary>
Public MustInherit Class FornitoreDataSetBaseParameter
    Inherits Framework.Parameters.DataSetParameter


#Region "Properties"


    MustOverride ReadOnly Property ViewFornitori() As ViewFornitoriTableBaseParameter


#End Region

End Class
