' Defines the in-memory schema for exchanging a whole project: fifteen typed tables registered
' under name constants, and twenty-four named relations that tie them together through shared ID
' columns. Each table-name constant is used in three places: when InizializzaTabelle registers the
' table, when a typed property looks it up, and when InizializzaRelazioni fetches its columns. All
' three stay in step only while every one of them uses the constant. The relations run from
' Progetto down through Item, Subitem1 and Subitem2, and through MacroOrdine, Ordine, Certificato
' and their detail rows; several detail tables have two or three parents at once.
' InizializzaOggetti names the data set and installs the wrapper that TypedTables casts.
Imports Framework.Data

Public Class ProgettoImportExportDataSet
    Inherits BaseDataSet

#Region " Definizioni delle costanti per le tabelle "

    ''' <summary>
    ''' Each value is the name a table is registered and looked up under in the DataSet's Tables
    ''' collection. Changing one renames the table everywhere the constant is used.
    ''' </summary>
    Public Const TLB_PROGETTO As String = "Progetto"
    Public Const TLB_ITEM As String = "Item"
    Public Const TLB_SUBITEM1 As String = "Subitem1"
    Public Const TLB_SUBITEM2 As String = "Subitem2"
    Public Const TLB_MACROORDINE As String = "MacroOrdine"
    Public Const TLB_ORDINE As String = "Ordine"
    Public Const TLB_AVANZAMENTOORDINE As String = "AvanzamentoOrdine"
    Public Const TLB_BUDGET As String = "Budget"
    Public Const TLB_OSM As String = "OSM"
    Public Const TLB_SIL As String = "SIL"
    Public Const TLB_NONORDINATO As String = "NonOrdinato"
    Public Const TLB_INCASSO As String = "Incasso"
    Public Const TLB_CERTIFICATO As String = "Certificato"
    Public Const TLB_MISURATO As String = "Misurato"
    Public Const TLB_FINANZIARIO As String = "Finanziario"

#End Region

#Region " Definizioni delle costanti per le relazioni "

    ''' <summary>
    ''' Each value becomes a relation's name and is what a caller passes to GetChildRows or
    ''' GetParentRow to move between linked rows. The DataSet's relation collection rejects a
    ''' duplicate name, so the names must stay unique within this data set.
    ''' </summary>
    Public Const REL_PROGETTO_ITEM As String = "ProgettoItem"
    Public Const REL_ITEM_SUBITEM1 As String = "ItemSubitem1"

    ''' <summary>
    ''' Budget, OSM, SIL, NonOrdinato, Finanziario and Ordine rows each carry both an IDSubitem1 and
    ''' an IDSubitem2 column, so each of those tables gets one relation from Subitem1 and one from
    ''' Subitem2.
    ''' </summary>
    Public Const REL_SUBITEM1_SUBITEM2 As String = "Subitem1Subitem2"
    Public Const REL_SUBITEM1_BUDGET As String = "Subitem1Budget"
    Public Const REL_SUBITEM2_BUDGET As String = "Subitem2Budget"
    Public Const REL_SUBITEM1_OSM As String = "Subitem1OSM"
    Public Const REL_SUBITEM2_OSM As String = "Subitem2OSM"
    Public Const REL_SUBITEM1_SIL As String = "Subitem1SIL"
    Public Const REL_SUBITEM2_SIL As String = "Subitem2SIL"
    Public Const REL_ORDINE_SIL As String = "OrdineSIL"
    Public Const REL_SUBITEM1_NONORDINATO As String = "Subitem1NonOrdinato"
    Public Const REL_SUBITEM2_NONORDINATO As String = "Subitem2NonOrdinato"
    Public Const REL_ORDINE_FINANZIARIO As String = "OrdineFinanziario"
    Public Const REL_SUBITEM1_FINANZIARIO As String = "Subitem1Finanziario"
    Public Const REL_SUBITEM2_FINANZIARIO As String = "Subitem2Finanziario"
    Public Const REL_SUBITEM1_ORDINE As String = "Subitem1Ordine"
    Public Const REL_SUBITEM2_ORDINE As String = "Subitem2Ordine"

    ''' <summary>
    ''' These relations cover the order side of the project. Progetto owns MacroOrdine and Incasso,
    ''' MacroOrdine owns Ordine and Certificato, and Misurato and AvanzamentoOrdine sit below them.
    ''' </summary>
    Public Const REL_PROGETTO_MACROORDINE As String = "ProgettoMacroOrdine"
    Public Const REL_PROGETTO_INCASSO As String = "ProgettoIncasso"
    Public Const REL_MACROORDINE_ORDINE As String = "MacroOrdineOrdine"
    Public Const REL_MACROORDINE_CERTIFICATO As String = "MacroOrdineCertificato"
    Public Const REL_CERTIFICATO_MISURATO As String = "CertificatoMisurato"
    Public Const REL_ORDINE_MISURATO As String = "OrdineMisurato"
    Public Const REL_ORDINE_AVANZAMENTOORDINE As String = "OrdineAvanzamentoOrdine"

#End Region

#Region " Accesso fortemente tipizzato alle tabelle "

    ''' <summary>
    ''' Shadows the base accessor with one typed for this data set. It casts whatever
    ''' InizializzaOggetti stored in F_TypedTables, so it throws InvalidCastException if that field
    ''' holds a different wrapper type.
    ''' </summary>
    Public Overloads Overridable ReadOnly Property TypedTables() As ProgettoImportExportTypedTables
        Get
            Return DirectCast(MyBase.F_TypedTables, ProgettoImportExportTypedTables)
        End Get
    End Property

    ''' <summary>
    ''' Typed view over this data set's Tables collection. Each property looks its table up by name
    ''' on every call instead of holding it, so it always reflects the tables present at the moment
    ''' of access.
    ''' </summary>
    Public Class ProgettoImportExportTypedTables
        Inherits clsDataTables

        Public Sub New(ByVal dtstDataSet As ProgettoImportExportDataSet)
            MyBase.New(dtstDataSet)
        End Sub

        ''' <summary>
        ''' Returns Nothing if no table is registered under TLB_PROGETTO, and throws
        ''' InvalidCastException if the table under that name is not a ProgettoTable. Every property
        ''' below behaves the same way for its own table.
        ''' </summary>
        Public Overridable ReadOnly Property Progetto() As ProgettoTable
            Get
                Return DirectCast(Me.F_DataSet.Tables(TLB_PROGETTO), ProgettoTable)
            End Get
        End Property

        Public Overridable ReadOnly Property Item() As ItemTable
            Get
                Return DirectCast(Me.F_DataSet.Tables(TLB_ITEM), ItemTable)
            End Get
        End Property

        Public Overridable ReadOnly Property Subitem1() As Subitem1Table
            Get
                Return DirectCast(Me.F_DataSet.Tables(TLB_SUBITEM1), Subitem1Table)
            End Get
        End Property

        Public Overridable ReadOnly Property Subitem2() As Subitem2Table
            Get
                Return DirectCast(Me.F_DataSet.Tables(TLB_SUBITEM2), Subitem2Table)
            End Get
        End Property

        Public Overridable ReadOnly Property Budget() As BudgetTable
            Get
                Return DirectCast(Me.F_DataSet.Tables(TLB_BUDGET), BudgetTable)
            End Get
        End Property

        Public Overridable ReadOnly Property OSM() As OSMTable
            Get
                Return DirectCast(Me.F_DataSet.Tables(TLB_OSM), OSMTable)
            End Get
        End Property

        Public Overridable ReadOnly Property SIL() As SILTable
            Get
                Return DirectCast(Me.F_DataSet.Tables(TLB_SIL), SILTable)
            End Get
        End Property

        Public Overridable ReadOnly Property NonOrdinato() As NonOrdinatoTable
            Get
                Return DirectCast(Me.F_DataSet.Tables(TLB_NONORDINATO), NonOrdinatoTable)
            End Get
        End Property

        Public Overridable ReadOnly Property Finanziario() As FinanziarioTable
            Get
                Return DirectCast(Me.F_DataSet.Tables(TLB_FINANZIARIO), FinanziarioTable)
            End Get
        End Property

        Public Overridable ReadOnly Property Incasso() As IncassoTable
            Get
                Return DirectCast(Me.F_DataSet.Tables(TLB_INCASSO), IncassoTable)
            End Get
        End Property

        Public Overridable ReadOnly Property MacroOrdine() As MacroOrdineTable
            Get
                Return DirectCast(Me.F_DataSet.Tables(TLB_MACROORDINE), MacroOrdineTable)
            End Get
        End Property

        Public Overridable ReadOnly Property Ordine() As OrdineTable
            Get
                Return DirectCast(Me.F_DataSet.Tables(TLB_ORDINE), OrdineTable)
            End Get
        End Property

        Public Overridable ReadOnly Property AvanzamentoOrdine() As AvanzamentoOrdineTable
            Get
                Return DirectCast(Me.F_DataSet.Tables(TLB_AVANZAMENTOORDINE), AvanzamentoOrdineTable)
            End Get
        End Property

        Public Overridable ReadOnly Property Certificato() As CertificatoTable
            Get
                Return DirectCast(Me.F_DataSet.Tables(TLB_CERTIFICATO), CertificatoTable)
            End Get
        End Property

        Public Overridable ReadOnly Property Misurato() As MisuratoTable
            Get
                Return DirectCast(Me.F_DataSet.Tables(TLB_MISURATO), MisuratoTable)
            End Get
        End Property

    End Class

#End Region

#Region " Metodi override di BaseDataSet "

    ''' <summary>
    ''' InizializzaRelazioni fetches tables by these same names, so every table a relation refers to
    ''' must be registered here. The two Boolean arguments are identical for all fifteen tables, so
    ''' the tables differ only in type and name.
    ''' </summary>
    Protected Overrides Sub InizializzaTabelle()
        AggiungiTabella(New ProgettoTable, TLB_PROGETTO, False, True)
        AggiungiTabella(New ItemTable, TLB_ITEM, False, True)
        AggiungiTabella(New Subitem1Table, TLB_SUBITEM1, False, True)
        AggiungiTabella(New Subitem2Table, TLB_SUBITEM2, False, True)
        AggiungiTabella(New MacroOrdineTable, TLB_MACROORDINE, False, True)
        AggiungiTabella(New OrdineTable, TLB_ORDINE, False, True)
        AggiungiTabella(New AvanzamentoOrdineTable, TLB_AVANZAMENTOORDINE, False, True)
        AggiungiTabella(New BudgetTable, TLB_BUDGET, False, True)
        AggiungiTabella(New OSMTable, TLB_OSM, False, True)
        AggiungiTabella(New SILTable, TLB_SIL, False, True)
        AggiungiTabella(New NonOrdinatoTable, TLB_NONORDINATO, False, True)
        AggiungiTabella(New IncassoTable, TLB_INCASSO, False, True)
        AggiungiTabella(New CertificatoTable, TLB_CERTIFICATO, False, True)
        AggiungiTabella(New MisuratoTable, TLB_MISURATO, False, True)
        AggiungiTabella(New FinanziarioTable, TLB_FINANZIARIO, False, True)
    End Sub

    ''' <summary>
    ''' Tells DataSet serialization not to persist the Relations collection. The relations are
    ''' defined in code by InizializzaRelazioni instead of travelling with the serialized schema.
    ''' </summary>
    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Each call links a parent key column to the same-named column of a child table. For example,
    ''' a Subitem1 row with IDSubitem1 = 7 becomes the parent of every Subitem2, Budget, OSM, SIL,
    ''' NonOrdinato, Finanziario and Ordine row whose IDSubitem1 is 7. A misspelled table name makes
    ''' Tables.Item return Nothing, which then throws on .Columns; a misspelled column name passes
    ''' Nothing on to CreaEAggiungiRelazione. All twenty-four relations use the same pair of Rule
    ''' values, None then Cascade.
    ''' </summary>
    Protected Overrides Sub InizializzaRelazioni()
        CreaEAggiungiRelazione(REL_PROGETTO_ITEM, Tables.Item(TLB_PROGETTO).Columns("IDProgetto"), Tables.Item(TLB_ITEM).Columns("IDProgetto"), System.Data.Rule.None, System.Data.Rule.Cascade)
        CreaEAggiungiRelazione(REL_ITEM_SUBITEM1, Tables.Item(TLB_ITEM).Columns("IDItem"), Tables.Item(TLB_SUBITEM1).Columns("IDItem"), System.Data.Rule.None, System.Data.Rule.Cascade)

        ' Subitem2 is a child of Subitem1 but also a parent of the same detail tables. A detail
        ' row can therefore be reached from its Subitem1 row either directly or by way of a
        ' Subitem2 row.
        CreaEAggiungiRelazione(REL_SUBITEM1_SUBITEM2, Tables.Item(TLB_SUBITEM1).Columns("IDSubitem1"), Tables.Item(TLB_SUBITEM2).Columns("IDSubitem1"), System.Data.Rule.None, System.Data.Rule.Cascade)
        CreaEAggiungiRelazione(REL_SUBITEM1_BUDGET, Tables.Item(TLB_SUBITEM1).Columns("IDSubitem1"), Tables.Item(TLB_BUDGET).Columns("IDSubitem1"), System.Data.Rule.None, System.Data.Rule.Cascade)
        CreaEAggiungiRelazione(REL_SUBITEM2_BUDGET, Tables.Item(TLB_SUBITEM2).Columns("IDSubitem2"), Tables.Item(TLB_BUDGET).Columns("IDSubitem2"), System.Data.Rule.None, System.Data.Rule.Cascade)
        CreaEAggiungiRelazione(REL_SUBITEM1_OSM, Tables.Item(TLB_SUBITEM1).Columns("IDSubitem1"), Tables.Item(TLB_OSM).Columns("IDSubitem1"), System.Data.Rule.None, System.Data.Rule.Cascade)
        CreaEAggiungiRelazione(REL_SUBITEM2_OSM, Tables.Item(TLB_SUBITEM2).Columns("IDSubitem2"), Tables.Item(TLB_OSM).Columns("IDSubitem2"), System.Data.Rule.None, System.Data.Rule.Cascade)
        CreaEAggiungiRelazione(REL_SUBITEM1_SIL, Tables.Item(TLB_SUBITEM1).Columns("IDSubitem1"), Tables.Item(TLB_SIL).Columns("IDSubitem1"), System.Data.Rule.None, System.Data.Rule.Cascade)
        CreaEAggiungiRelazione(REL_SUBITEM2_SIL, Tables.Item(TLB_SUBITEM2).Columns("IDSubitem2"), Tables.Item(TLB_SIL).Columns("IDSubitem2"), System.Data.Rule.None, System.Data.Rule.Cascade)

        ' SIL has Ordine as a third parent, matched on IDOrdine, in addition to its two sub-item
        ' parents.
        CreaEAggiungiRelazione(REL_ORDINE_SIL, Tables.Item(TLB_ORDINE).Columns("IDOrdine"), Tables.Item(TLB_SIL).Columns("IDOrdine"), System.Data.Rule.None, System.Data.Rule.Cascade)
        CreaEAggiungiRelazione(REL_SUBITEM1_NONORDINATO, Tables.Item(TLB_SUBITEM1).Columns("IDSubitem1"), Tables.Item(TLB_NONORDINATO).Columns("IDSubitem1"), System.Data.Rule.None, System.Data.Rule.Cascade)
        CreaEAggiungiRelazione(REL_SUBITEM2_NONORDINATO, Tables.Item(TLB_SUBITEM2).Columns("IDSubitem2"), Tables.Item(TLB_NONORDINATO).Columns("IDSubitem2"), System.Data.Rule.None, System.Data.Rule.Cascade)

        ' Finanziario likewise has three parents: Ordine, Subitem1 and Subitem2.
        CreaEAggiungiRelazione(REL_ORDINE_FINANZIARIO, Tables.Item(TLB_ORDINE).Columns("IDOrdine"), Tables.Item(TLB_FINANZIARIO).Columns("IDOrdine"), System.Data.Rule.None, System.Data.Rule.Cascade)
        CreaEAggiungiRelazione(REL_SUBITEM1_FINANZIARIO, Tables.Item(TLB_SUBITEM1).Columns("IDSubitem1"), Tables.Item(TLB_FINANZIARIO).Columns("IDSubitem1"), System.Data.Rule.None, System.Data.Rule.Cascade)
        CreaEAggiungiRelazione(REL_SUBITEM2_FINANZIARIO, Tables.Item(TLB_SUBITEM2).Columns("IDSubitem2"), Tables.Item(TLB_FINANZIARIO).Columns("IDSubitem2"), System.Data.Rule.None, System.Data.Rule.Cascade)

        ' Ordine is a child of Subitem1 and Subitem2 here and a parent of SIL, Finanziario,
        ' Misurato and AvanzamentoOrdine. An action that cascades from a Subitem1 row can
        ' therefore pass through Ordine down to those tables.
        CreaEAggiungiRelazione(REL_SUBITEM1_ORDINE, Tables.Item(TLB_SUBITEM1).Columns("IDSubitem1"), Tables.Item(TLB_ORDINE).Columns("IDSubitem1"), System.Data.Rule.None, System.Data.Rule.Cascade)
        CreaEAggiungiRelazione(REL_SUBITEM2_ORDINE, Tables.Item(TLB_SUBITEM2).Columns("IDSubitem2"), Tables.Item(TLB_ORDINE).Columns("IDSubitem2"), System.Data.Rule.None, System.Data.Rule.Cascade)

        ' Progetto is the root of three separate branches: Item, MacroOrdine and Incasso.
        CreaEAggiungiRelazione(REL_PROGETTO_MACROORDINE, Tables.Item(TLB_PROGETTO).Columns("IDProgetto"), Tables.Item(TLB_MACROORDINE).Columns("IDProgetto"), System.Data.Rule.None, System.Data.Rule.Cascade)
        CreaEAggiungiRelazione(REL_PROGETTO_INCASSO, Tables.Item(TLB_PROGETTO).Columns("IDProgetto"), Tables.Item(TLB_INCASSO).Columns("IDProgetto"), System.Data.Rule.None, System.Data.Rule.Cascade)

        ' MacroOrdine is Ordine's third parent, which connects orders to the project side through
        ' REL_PROGETTO_MACROORDINE as well as to the sub-item side.
        CreaEAggiungiRelazione(REL_MACROORDINE_ORDINE, Tables.Item(TLB_MACROORDINE).Columns("IDMacroOrdine"), Tables.Item(TLB_ORDINE).Columns("IDMacroOrdine"), System.Data.Rule.None, System.Data.Rule.Cascade)
        CreaEAggiungiRelazione(REL_MACROORDINE_CERTIFICATO, Tables.Item(TLB_MACROORDINE).Columns("IDMacroOrdine"), Tables.Item(TLB_CERTIFICATO).Columns("IDMacroOrdine"), System.Data.Rule.None, System.Data.Rule.Cascade)

        ' Misurato has two parents, Certificato and Ordine, each matched on its own ID column, so
        ' a measured row can be reached from its certificate or from its order.
        CreaEAggiungiRelazione(REL_CERTIFICATO_MISURATO, Tables.Item(TLB_CERTIFICATO).Columns("IDCertificato"), Tables.Item(TLB_MISURATO).Columns("IDCertificato"), System.Data.Rule.None, System.Data.Rule.Cascade)
        CreaEAggiungiRelazione(REL_ORDINE_MISURATO, Tables.Item(TLB_ORDINE).Columns("IDOrdine"), Tables.Item(TLB_MISURATO).Columns("IDOrdine"), System.Data.Rule.None, System.Data.Rule.Cascade)

        CreaEAggiungiRelazione(REL_ORDINE_AVANZAMENTOORDINE, Tables.Item(TLB_ORDINE).Columns("IDOrdine"), Tables.Item(TLB_AVANZAMENTOORDINE).Columns("IDOrdine"), System.Data.Rule.None, System.Data.Rule.Cascade)
    End Sub

    ''' <summary>
    ''' Sets DataSetName, which DataSet XML serialization uses as the root element name. It then
    ''' creates the wrapper that TypedTables casts, so the type created here must match the type
    ''' TypedTables casts to.
    ''' </summary>
    Protected Overrides Sub InizializzaOggetti()
        MyBase.DataSetName = "ProgettoImportExportDataSet"
        F_TypedTables = New ProgettoImportExportTypedTables(Me)
    End Sub

#End Region

End Class
