''' <summary>
''' Derived dataset parameters must supply the Impostazioni table parameter, created anew on each
''' read.
''' </summary>
Public MustInherit Class ImpostazioniDataSetBaseParameter
    Inherits Framework.Parameters.DataSetParameter


#Region "Properties"


    MustOverride ReadOnly Property Impostazioni() As ImpostazioniTableBaseParameter


#End Region

End Class
