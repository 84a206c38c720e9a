' Wraps the single Festivo table in a dataset and exposes it through FestiviTypedTables, which
' InizializzaOggetti creates and TypedTables casts back.
Imports Framework.Data
Public Class FestiviDataSet
    Inherits BaseDataSet

    Public Const TLB_FESTIVO As String = "Festivo"

    Public Overridable ReadOnly Property TypedTables() As FestiviTypedTables
        Get
            Return CType(F_TypedTables, FestiviTypedTables)
        End Get
    End Property

    Protected Overrides Sub InizializzaTabelle()
        AggiungiTabella(New FestivoTable(), TLB_FESTIVO, False, True)
    End Sub

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' With only one table there is nothing to relate, so this override stays empty.
    ''' </summary>
    Protected Overrides Sub InizializzaRelazioni()

    End Sub

    Protected Overrides Sub InizializzaOggetti()
        DataSetName = "FestiviDataSet"
        F_TypedTables = New FestiviTypedTables(Me)
    End Sub


    Public Class FestiviTypedTables
        Inherits clsDataTables

        ''' <summary>
        ''' Looks the table up by TLB_FESTIVO and returns Nothing if no table is registered under
        ''' that name.
        ''' </summary>
        Public Overridable ReadOnly Property Festivo() As FestivoTable
            Get
                Return CType(F_DataSet.Tables(TLB_FESTIVO), FestivoTable)
            End Get
        End Property

        Public Sub New(ByVal dtstDataSet As FestiviDataSet)
            MyBase.New(dtstDataSet)
        End Sub

    End Class
End Class
