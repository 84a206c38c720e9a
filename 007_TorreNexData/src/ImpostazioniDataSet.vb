' Places the Impostazioni table in a dataset of its own. The table is reached through
' ImpostazioniTypedTables, which InizializzaOggetti assigns to F_TypedTables for the TypedTables
' property to cast.
Imports Framework.Data
Public Class ImpostazioniDataSet
    Inherits BaseDataSet

    Public Const TLB_IMPOSTAZIONI As String = "Impostazioni"

    Public Overridable ReadOnly Property TypedTables() As ImpostazioniTypedTables
        Get
            Return CType(F_TypedTables, ImpostazioniTypedTables)
        End Get
    End Property

    Protected Overrides Sub InizializzaTabelle()
        AggiungiTabella(New ImpostazioniTable(), TLB_IMPOSTAZIONI, False, True)
    End Sub

    ''' <summary>
    ''' Relations are not serialized, and this dataset defines none anyway.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    Protected Overrides Sub InizializzaRelazioni()

    End Sub

    Protected Overrides Sub InizializzaOggetti()
        DataSetName = "ImpostazioniDataSet"
        F_TypedTables = New ImpostazioniTypedTables(Me)
    End Sub


    Public Class ImpostazioniTypedTables
        Inherits clsDataTables

        Public Overridable ReadOnly Property Impostazioni() As ImpostazioniTable
            Get
                ' Returns Nothing when no table named TLB_IMPOSTAZIONI exists, and throws if the
                ' registered table is of another class.
                Return CType(F_DataSet.Tables(TLB_IMPOSTAZIONI), ImpostazioniTable)
            End Get
        End Property

        Public Sub New(ByVal dtstDataSet As ImpostazioniDataSet)
            MyBase.New(dtstDataSet)
        End Sub

    End Class
End Class
