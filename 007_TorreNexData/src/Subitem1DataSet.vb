' Builds the dataset for editing Subitem1 entries together with their Item and their Predecessore
' rows. InizializzaTabelle registers the three tables, InizializzaRelazioni links Item to Subitem1
' through IDItem and Subitem1 to Predecessore through IDSubitem1, and InizializzaOggetti names the
' dataset and creates the typed accessor. Relations find the tables by the TLB_ names, so
' registration must come first.
Option Explicit On
Imports Framework.Data

Public Class Subitem1DataSet
    Inherits BaseDataSet

#Region "Costanti"
    Public Const TLB_ITEM As String = "Item"
    Public Const TLB_SUBITEM1 As String = "Subitem1"
    Public Const TLB_PREDECESSORE As String = "Predecessore"

    'FK e PK per relazioni tra le tabelle
    Public Const REL_ITEM_SUBITEM1 As String = "ItemSubitem1"
    Public Const REL_SUBITEM1_PREDECESSORE As String = "Subitem1Predecessore"

#End Region

#Region "Proprieta'"
    Public Overloads ReadOnly Property TypedTables() As Subitem1TypedTables
        Get
            Return CType(MyBase.F_TypedTables, Subitem1TypedTables)
        End Get
    End Property
#End Region

#Region "Metodi"

    ''' <summary>
    ''' The TLB_ names used here must match those in InizializzaRelazioni and the typed properties,
    ''' since all of them look tables up by name.
    ''' </summary>
    Protected Overrides Sub InizializzaTabelle()
        'Aggiunge i nomi delle tabelle alla collection
        AggiungiTabella(New ItemTable, TLB_ITEM, False, True)
        AggiungiTabella(New Subitem1Table, TLB_SUBITEM1, False, True)
        AggiungiTabella(New PredecessoreTable, TLB_PREDECESSORE, False, True)

    End Sub

    ''' <summary>
    ''' Relations are not serialized with the dataset; they exist only as created below.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    Protected Overrides Sub InizializzaRelazioni()
        ' Both relations pass Rule.None followed by Rule.Cascade; Tables.Item is the same name
        ' lookup as Tables used in the other datasets.
        CreaEAggiungiRelazione(REL_ITEM_SUBITEM1, _
                                  Tables.Item(TLB_ITEM).Columns("IDItem"), _
                                  Tables.Item(TLB_SUBITEM1).Columns("IDItem"), _
                                  Rule.None, Rule.Cascade)


        ' Predecessore rows attach to Subitem1 through IDSubitem1 here, whereas Subitem2DataSet
        ' attaches them through IDSubitem2.
        CreaEAggiungiRelazione(REL_SUBITEM1_PREDECESSORE, _
                               Tables.Item(TLB_SUBITEM1).Columns("IDSubitem1"), _
                               Tables.Item(TLB_PREDECESSORE).Columns("IDSubitem1"), _
                               Rule.None, Rule.Cascade)

    End Sub

    Protected Overrides Sub InizializzaOggetti()
        DataSetName = "Subitem1DataSet"
        ' Until this runs, TypedTables returns Nothing.
        F_TypedTables = New Subitem1TypedTables(Me)

    End Sub

#End Region

#Region "Classe TypedTables"
    ''' <summary>
    ''' Each property casts the table registered under its TLB_ name and yields Nothing if that name
    ''' is not found.
    ''' </summary>
    Public Class Subitem1TypedTables
        Inherits clsDataTables

#Region "Costruttore e distruttore"
        Public Sub New(ByVal dtstDataSet As Subitem1DataSet)
            MyBase.New(dtstDataSet)
        End Sub
#End Region
#Region "Tabelle"
        Public ReadOnly Property Subitem1() As Subitem1Table
            Get
                Return CType(F_DataSet.Tables(TLB_SUBITEM1), Subitem1Table)
            End Get
        End Property

        Public ReadOnly Property Item() As ItemTable
            Get
                Return CType(F_DataSet.Tables(TLB_ITEM), ItemTable)
            End Get
        End Property

        Public ReadOnly Property Predecessore() As PredecessoreTable
            Get
                Return CType(F_DataSet.Tables(TLB_PREDECESSORE), PredecessoreTable)
            End Get
        End Property
#End Region
    End Class
#End Region

End Class
