' Assembles fourteen tables into one dataset and exposes each through
' LavoriFinanziarioTypedTables. Seven of them form a linked structure and seven stand alone. The
' linked tables form the chain Progetto, Item, Subitem1, Subitem2, with Incasso under Progetto,
' and with Budget and OSM each hanging under both Subitem1 and Subitem2. Tables are registered
' under the TLB_ constants first, the relations then find them by those names, and
' InizializzaOggetti creates the typed accessor.
Imports Framework.Data
Public Class LavoriFinanziarioDataSet
    Inherits BaseDataSet

    ''' <summary>
    ''' Each step finds its table by one of these strings, so InizializzaTabelle,
    ''' InizializzaRelazioni and the typed properties must all use identical values.
    ''' </summary>
    Public Const TLB_PROGETTO As String = "Progetto"
    Public Const TLB_ITEM As String = "Item"
    Public Const TLB_SUBITEM1 As String = "Subitem1"
    Public Const TLB_SUBITEM2 As String = "Subitem2"
    Public Const TLB_BUDGET As String = "Budget"
    Public Const TLB_ORDINE As String = "Ordine"
    Public Const TLB_VIEWSPALMATURAORDINATO As String = "ViewSpalmaturaOrdinato"
    Public Const TLB_VIEWLISTTOTALI As String = "ViewListTotali"
    Public Const TLB_INCASSO As String = "Incasso"
    Public Const TLB_OSM As String = "OSM"
    Public Const TLB_VIEWSAL As String = "ViewSAL"
    Public Const TLB_NONORDINATO As String = "NonOrdinato"
    Public Const TLB_VIEWSPALMATURASILINTERNO As String = "ViewSpalmaturaSILInterno"
    Public Const TLB_VIEWSPALMATURASILSOLOESTERNO As String = "ViewSpalmaturaSILSoloEsterno"

    ''' <summary>
    ''' Every relation pairs a parent key column with the child column of the same name.
    ''' </summary>
    Public Const REL_PROGETTO_ITEM_1 As String = "ProgettoItem_1"
    Public Const REL_ITEM_SUBITEM1_1 As String = "ItemSubitem1_1"
    Public Const REL_SUBITEM1_SUBITEM2_1 As String = "Subitem1Subitem2_1"
    Public Const REL_SUBITEM1_BUDGET As String = "Subitem1Budget"
    Public Const REL_SUBITEM2_BUDGET As String = "Subitem2Budget"
    Public Const REL_PROGETTO_INCASSO As String = "ProgettoIncasso"
    Public Const REL_SUBITEM1_OSM As String = "Subitem1OSM"
    Public Const REL_SUBITEM2_OSM As String = "Subitem2OSM"

    ''' <summary>
    ''' Returns Nothing while F_TypedTables is unset, and throws if F_TypedTables holds an object of
    ''' another class.
    ''' </summary>
    Public Overridable ReadOnly Property TypedTables() As LavoriFinanziarioTypedTables
        Get
            Return CType(F_TypedTables, LavoriFinanziarioTypedTables)
        End Get
    End Property

    ''' <summary>
    ''' Ordine, ViewSpalmaturaOrdinato, ViewListTotali, ViewSAL, NonOrdinato and the two
    ''' ViewSpalmaturaSIL tables are registered here, but no relation below touches them.
    ''' </summary>
    Protected Overrides Sub InizializzaTabelle()
        AggiungiTabella(New ProgettoTable(), TLB_PROGETTO, False, True)
        AggiungiTabella(New ItemTable(), TLB_ITEM, False, True)
        AggiungiTabella(New Subitem1Table(), TLB_SUBITEM1, False, True)
        AggiungiTabella(New Subitem2Table(), TLB_SUBITEM2, False, True)
        AggiungiTabella(New BudgetTable(), TLB_BUDGET, False, True)
        AggiungiTabella(New OrdineTable(), TLB_ORDINE, False, True)
        AggiungiTabella(New ViewSpalmaturaOrdinatoTable(), TLB_VIEWSPALMATURAORDINATO, False, True)
        AggiungiTabella(New ViewListTotaliTable(), TLB_VIEWLISTTOTALI, False, True)
        AggiungiTabella(New IncassoTable(), TLB_INCASSO, False, True)
        AggiungiTabella(New OSMTable(), TLB_OSM, False, True)
        AggiungiTabella(New ViewSALTable(), TLB_VIEWSAL, False, True)
        AggiungiTabella(New NonOrdinatoTable(), TLB_NONORDINATO, False, True)
        AggiungiTabella(New ViewSpalmaturaSILInternoTable(), TLB_VIEWSPALMATURASILINTERNO, False, True)
        AggiungiTabella(New ViewSpalmaturaSILSoloEsternoTable(), TLB_VIEWSPALMATURASILSOLOESTERNO, False, True)
    End Sub

    ''' <summary>
    ''' The eight relations are rebuilt in code by InizializzaRelazioni and are not serialized.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    Protected Overrides Sub InizializzaRelazioni()
        ' Builds the main chain downward: Progetto to Item by IDProgetto, Item to Subitem1 by
        ' IDItem, and Subitem1 to Subitem2 by IDSubitem1.
        CreaEAggiungiRelazione(REL_PROGETTO_ITEM_1, Tables(TLB_PROGETTO).Columns("IDProgetto"), Tables(TLB_ITEM).Columns("IDProgetto"), System.Data.Rule.None, System.Data.Rule.Cascade)
        CreaEAggiungiRelazione(REL_ITEM_SUBITEM1_1, Tables(TLB_ITEM).Columns("IDItem"), Tables(TLB_SUBITEM1).Columns("IDItem"), System.Data.Rule.None, System.Data.Rule.Cascade)
        CreaEAggiungiRelazione(REL_SUBITEM1_SUBITEM2_1, Tables(TLB_SUBITEM1).Columns("IDSubitem1"), Tables(TLB_SUBITEM2).Columns("IDSubitem1"), System.Data.Rule.None, System.Data.Rule.Cascade)
        ' Budget has a separate parent relation at each subitem level. A Budget row with
        ' IDSubitem1 3 and IDSubitem2 7 pairs with Subitem1 row 3 and Subitem2 row 7. The two
        ' relations are independent, so they do not by themselves tie Subitem2 row 7 to Subitem1
        ' row 3.
        CreaEAggiungiRelazione(REL_SUBITEM1_BUDGET, Tables(TLB_SUBITEM1).Columns("IDSubitem1"), Tables(TLB_BUDGET).Columns("IDSubitem1"), System.Data.Rule.None, System.Data.Rule.Cascade)
        CreaEAggiungiRelazione(REL_SUBITEM2_BUDGET, Tables(TLB_SUBITEM2).Columns("IDSubitem2"), Tables(TLB_BUDGET).Columns("IDSubitem2"), System.Data.Rule.None, System.Data.Rule.Cascade)
        ' Incasso hangs directly under Progetto, skipping the Item level.
        CreaEAggiungiRelazione(REL_PROGETTO_INCASSO, Tables(TLB_PROGETTO).Columns("IDProgetto"), Tables(TLB_INCASSO).Columns("IDProgetto"), System.Data.Rule.None, System.Data.Rule.Cascade)
        ' OSM repeats the Budget pattern, with one relation from each subitem level.
        CreaEAggiungiRelazione(REL_SUBITEM1_OSM, Tables(TLB_SUBITEM1).Columns("IDSubitem1"), Tables(TLB_OSM).Columns("IDSubitem1"), System.Data.Rule.None, System.Data.Rule.Cascade)
        CreaEAggiungiRelazione(REL_SUBITEM2_OSM, Tables(TLB_SUBITEM2).Columns("IDSubitem2"), Tables(TLB_OSM).Columns("IDSubitem2"), System.Data.Rule.None, System.Data.Rule.Cascade)
    End Sub

    ''' <summary>
    ''' TypedTables returns a usable accessor only after this assignment.
    ''' </summary>
    Protected Overrides Sub InizializzaOggetti()
        DataSetName = "LavoriFinanziarioDataSet"
        F_TypedTables = New LavoriFinanziarioTypedTables(Me)
    End Sub


    ''' <summary>
    ''' Each property resolves its table by its constant and casts it to the table class. Properties
    ''' appear in a different order from registration, which has no effect because every lookup is
    ''' by name.
    ''' </summary>
    Public Class LavoriFinanziarioTypedTables
        Inherits clsDataTables

        Public Overridable ReadOnly Property Progetto() As ProgettoTable
            Get
                Return CType(F_DataSet.Tables(TLB_PROGETTO), ProgettoTable)
            End Get
        End Property

        Public Overridable ReadOnly Property Item() As ItemTable
            Get
                Return CType(F_DataSet.Tables(TLB_ITEM), ItemTable)
            End Get
        End Property

        Public Overridable ReadOnly Property Subitem1() As Subitem1Table
            Get
                Return CType(F_DataSet.Tables(TLB_SUBITEM1), Subitem1Table)
            End Get
        End Property

        Public Overridable ReadOnly Property Subitem2() As Subitem2Table
            Get
                Return CType(F_DataSet.Tables(TLB_SUBITEM2), Subitem2Table)
            End Get
        End Property

        Public Overridable ReadOnly Property Budget() As BudgetTable
            Get
                Return CType(F_DataSet.Tables(TLB_BUDGET), BudgetTable)
            End Get
        End Property

        ''' <summary>
        ''' A missing table returns Nothing, and a table of another class throws
        ''' InvalidCastException. The same applies to every property in this class.
        ''' </summary>
        Public Overridable ReadOnly Property ViewSpalmaturaOrdinato() As ViewSpalmaturaOrdinatoTable
            Get
                Return CType(F_DataSet.Tables(TLB_VIEWSPALMATURAORDINATO), ViewSpalmaturaOrdinatoTable)
            End Get
        End Property

        Public Overridable ReadOnly Property Ordine() As OrdineTable
            Get
                Return CType(F_DataSet.Tables(TLB_ORDINE), OrdineTable)
            End Get
        End Property

        Public Overridable ReadOnly Property ViewListTotali() As ViewListTotaliTable
            Get
                Return CType(F_DataSet.Tables(TLB_VIEWLISTTOTALI), ViewListTotaliTable)
            End Get
        End Property

        Public Overridable ReadOnly Property Incasso() As IncassoTable
            Get
                Return CType(F_DataSet.Tables(TLB_INCASSO), IncassoTable)
            End Get
        End Property

        Public Overridable ReadOnly Property OSM() As OSMTable
            Get
                Return CType(F_DataSet.Tables(TLB_OSM), OSMTable)
            End Get
        End Property

        Public Overridable ReadOnly Property ViewSAL() As ViewSALTable
            Get
                Return CType(F_DataSet.Tables(TLB_VIEWSAL), ViewSALTable)
            End Get
        End Property

        Public Overridable ReadOnly Property NonOrdinato() As NonOrdinatoTable
            Get
                Return CType(F_DataSet.Tables(TLB_NONORDINATO), NonOrdinatoTable)
            End Get
        End Property

        ''' <summary>
        ''' The two SIL views are distinct tables with separate keys, and neither takes part in a
        ''' relation.
        ''' </summary>
        Public Overridable ReadOnly Property ViewSpalmaturaSILInterno() As ViewSpalmaturaSILInternoTable
            Get
                Return CType(F_DataSet.Tables(TLB_VIEWSPALMATURASILINTERNO), ViewSpalmaturaSILInternoTable)
            End Get
        End Property

        Public Overridable ReadOnly Property ViewSpalmaturaSILSoloEsterno() As ViewSpalmaturaSILSoloEsternoTable
            Get
                Return CType(F_DataSet.Tables(TLB_VIEWSPALMATURASILSOLOESTERNO), ViewSpalmaturaSILSoloEsternoTable)
            End Get
        End Property

        Public Sub New(ByVal dtstDataSet As LavoriFinanziarioDataSet)
            MyBase.New(dtstDataSet)
        End Sub

    End Class
End Class
