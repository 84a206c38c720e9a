' Holds the Item and Predecessore tables, linked by one relation from Item.IDItem to
' Predecessore.IDItem, and exposes both through ItemTypedTables. InizializzaTabelle must register
' both names before InizializzaRelazioni looks them up.
Imports Framework.Data
Public Class ItemDataSet
    Inherits BaseDataSet

    Public Const TLB_ITEM As String = "Item"
    Public Const TLB_PREDECESSORE As String = "Predecessore"

    Public Const REL_ITEM_PREDECESSORE As String = "ItemPredecessore"

    Public Overridable ReadOnly Property TypedTables() As ItemTypedTables
        Get
            Return CType(F_TypedTables, ItemTypedTables)
        End Get
    End Property

    Protected Overrides Sub InizializzaTabelle()
        AggiungiTabella(New ItemTable(), TLB_ITEM, False, True)
        AggiungiTabella(New PredecessoreTable(), TLB_PREDECESSORE, False, True)
    End Sub

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' For example, an Item row with IDItem 12 has as children every Predecessore row whose IDItem
    ''' is 12, so one Item can own several Predecessore rows.
    ''' </summary>
    Protected Overrides Sub InizializzaRelazioni()
        CreaEAggiungiRelazione(REL_ITEM_PREDECESSORE, Tables(TLB_ITEM).Columns("IDItem"), Tables(TLB_PREDECESSORE).Columns("IDItem"), System.Data.Rule.None, System.Data.Rule.Cascade)
    End Sub

    ''' <summary>
    ''' Sets the dataset name and creates the typed accessor that TypedTables casts.
    ''' </summary>
    Protected Overrides Sub InizializzaOggetti()
        DataSetName = "ItemDataSet"
        F_TypedTables = New ItemTypedTables(Me)
    End Sub


    Public Class ItemTypedTables
        Inherits clsDataTables

        Public Overridable ReadOnly Property Item() As ItemTable
            Get
                Return CType(F_DataSet.Tables(TLB_ITEM), ItemTable)
            End Get
        End Property

        Public Overridable ReadOnly Property Predecessore() As PredecessoreTable
            Get
                Return CType(F_DataSet.Tables(TLB_PREDECESSORE), PredecessoreTable)
            End Get
        End Property

        Public Sub New(ByVal dtstDataSet As ItemDataSet)
            MyBase.New(dtstDataSet)
        End Sub

    End Class
End Class
