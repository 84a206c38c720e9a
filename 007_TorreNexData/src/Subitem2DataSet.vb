' Builds the dataset for editing Subitem2 entries along with the Item and Subitem1 rows above them
' and their Predecessore rows. InizializzaTabelle registers the four tables, InizializzaRelazioni
' chains them Item, Subitem1, Subitem2, Predecessore through IDItem, IDSubitem1 and IDSubitem2,
' and InizializzaOggetti names the dataset and creates the typed accessor. It is the only dataset
' in this group that links Subitem1 directly to Subitem2.
Option Explicit On
Imports Framework.Data


Public Class Subitem2DataSet
    Inherits BaseDataSet
#Region "Costanti"
    Public Const TLB_ITEM As String = "Item"
    Public Const TLB_SUBITEM1 As String = "Subitem1"
    Public Const TLB_SUBITEM2 As String = "Subitem2"
    Public Const TLB_PREDECESSORE As String = "Predecessore"

    'FK e PK per relazioni tra le tabelle
    Public Const REL_ITEM_SUBITEM1 As String = "ItemSubitem1"
    Public Const REL_SUBITEM1_SUBITEM2 As String = "Subitem1Subitem2"
    Public Const REL_SUBITEM2_PREDECESSORE As String = "Subitem2Predecessore"

#End Region

#Region "Proprieta'"
    Public Overloads ReadOnly Property TypedTables() As Subitem2TypedTables
        Get
            ' Casts the accessor created in InizializzaOggetti, so it is Nothing before that call.
            Return CType(MyBase.F_TypedTables, Subitem2TypedTables)
        End Get
    End Property
#End Region

#Region "Metodi"

    ''' <summary>
    ''' Tables are registered under the TLB_ names that InizializzaRelazioni and the typed
    ''' properties later look up; a different name there would resolve to Nothing.
    ''' </summary>
    Protected Overrides Sub InizializzaTabelle()
        'Aggiunge i nomi delle tabelle alla collection
        AggiungiTabella(New ItemTable, TLB_ITEM, False, True)
        AggiungiTabella(New Subitem1Table, TLB_SUBITEM1, False, True)
        AggiungiTabella(New Subitem2Table, TLB_SUBITEM2, False, True)
        AggiungiTabella(New PredecessoreTable, TLB_PREDECESSORE, False, True)

    End Sub

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        ' The Relations collection is kept out of serialization, so these relations exist only as
        ' InizializzaRelazioni creates them.
        Return False
    End Function

    Protected Overrides Sub InizializzaRelazioni()
        ' All three relations pass Rule.None followed by Rule.Cascade and depend on the tables
        ' already being registered.
        CreaEAggiungiRelazione(REL_ITEM_SUBITEM1, _
                                  Tables.Item(TLB_ITEM).Columns("IDItem"), _
                                  Tables.Item(TLB_SUBITEM1).Columns("IDItem"), _
                                  Rule.None, Rule.Cascade)


        ' Links Subitem1 to Subitem2 through IDSubitem1, the step that makes the chain run from
        ' Item down to Predecessore.
        CreaEAggiungiRelazione(REL_SUBITEM1_SUBITEM2, _
                                  Tables.Item(TLB_SUBITEM1).Columns("IDSubitem1"), _
                                  Tables.Item(TLB_SUBITEM2).Columns("IDSubitem1"), _
                                  Rule.None, Rule.Cascade)

        ' Predecessore attaches to Subitem2 through IDSubitem2, unlike Subitem1DataSet, where it
        ' attaches through IDSubitem1.
        CreaEAggiungiRelazione(REL_SUBITEM2_PREDECESSORE, _
                               Tables.Item(TLB_SUBITEM2).Columns("IDSubitem2"), _
                               Tables.Item(TLB_PREDECESSORE).Columns("IDSubitem2"), _
                               Rule.None, Rule.Cascade)

    End Sub

    Protected Overrides Sub InizializzaOggetti()
        DataSetName = "Subitem2DataSet"
        ' Binds the typed accessor to this instance.
        F_TypedTables = New Subitem2TypedTables(Me)

    End Sub

#End Region

#Region "Classe TypedTables"
    ''' <summary>
    ''' Each property casts the table registered under its TLB_ name; a table of another class under
    ''' that name would raise InvalidCastException.
    ''' </summary>
    Public Class Subitem2TypedTables
        Inherits clsDataTables

        Public Sub New(ByVal dtstDataSet As Subitem2DataSet)
            MyBase.New(dtstDataSet)

        End Sub

#Region "Tabelle"
        Public ReadOnly Property Subitem2() As Subitem2Table
            Get
                Return CType(F_DataSet.Tables(TLB_SUBITEM2), Subitem2Table)
            End Get
        End Property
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
