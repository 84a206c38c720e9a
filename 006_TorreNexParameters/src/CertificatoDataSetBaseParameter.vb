''' <summary>
''' Derived dataset parameters must supply six table parameters. Subclasses build each one anew from
''' their key on every read, and some return Nothing for certain tables.
''' </summary>
Public MustInherit Class CertificatoDataSetBaseParameter
    Inherits Framework.Parameters.DataSetParameter


#Region "Properties"


    MustOverride ReadOnly Property MacroOrdine() As MacroOrdineTableBaseParameter

    MustOverride ReadOnly Property Ordine() As OrdineTableBaseParameter

    MustOverride ReadOnly Property Certificato() As CertificatoTableBaseParameter

    MustOverride ReadOnly Property Misurato() As MisuratoTableBaseParameter

    MustOverride ReadOnly Property Progetto() As ProgettoTableBaseParameter

    MustOverride ReadOnly Property SIL() As SILTableBaseParameter


#End Region

End Class
