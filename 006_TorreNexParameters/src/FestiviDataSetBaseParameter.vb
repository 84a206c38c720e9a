''' <summary>
''' Derived dataset parameters must supply one table parameter, Festivo, built from their key.
''' </summary>
Public MustInherit Class FestiviDataSetBaseParameter
    Inherits Framework.Parameters.DataSetParameter


#Region "Properties"


    MustOverride ReadOnly Property Festivo() As FestivoTableBaseParameter


#End Region

End Class
