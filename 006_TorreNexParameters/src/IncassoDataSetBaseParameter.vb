''' <summary>
''' Derived dataset parameters must supply the Incasso table parameter, built from their keys.
''' </summary>
Public MustInherit Class IncassoDataSetBaseParameter
    Inherits Framework.Parameters.DataSetParameter


#Region "Properties"


    MustOverride ReadOnly Property Incasso() As IncassoTableBaseParameter


#End Region

End Class
