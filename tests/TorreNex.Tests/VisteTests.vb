Imports Framework.Business
Imports TorreNex.Business
Imports TorreNex.Data
Imports TorreNex.Parameters
Imports Xunit

''' <summary>
''' The figures the archive's views give the Summary, the work plan, the new certificate's
''' supplier list and the certificate report, on one project entered through the screens' flows.
''' </summary>
Public Class VisteTests

    ''' <summary>
    ''' The ids of the project that Costruisci enters.
    ''' </summary>
    Private Class Cantiere
        ''' <summary>
        ''' Key of the project that Costruisci creates, named "Torre". Each fact passes it to a load
        ''' parameter.
        ''' </summary>
        Public IDProgetto As Integer
        ''' <summary>
        ''' Ids of the template's item that holds A1 and A11 and of the item with Ordine = 2.
        ''' Lettere uses them to find each item's row in the summary detail.
        ''' </summary>
        Public IDItemA, IDItemB As Integer
        ''' <summary>Item A: activity A1 with its sub-activity A11; item B: activity B1.</summary>
        Public IDA1, IDA11, IDB1 As Integer
        ''' <summary>The first order of Rossi and its two lines, on A11 and on B1.</summary>
        Public IDMacroOrdine, IDOrdineA11, IDOrdineB1 As Integer
        ''' <summary>
        ''' Key of the certificate row. NuovoCertificato reads it after Update, and the report fact
        ''' loads by it.
        ''' </summary>
        Public IDCertificato As Integer
    End Class

    ''' <summary>
    ''' The project, control date 31 March 2024, K 1.25 (10% gross profit and 15% indirect
    ''' costs), Mod 40, CU Mod 25:
    ''' item A (the template's), budget 10000 on A11 spread 5000 in January and February,
    ''' contingency 500; item B, budget 6000 on B1 spread 3000 in March and April, contingency 300.
    ''' Orders: Rossi 1/2024 (advance 1200, guarantee 5%) with 8000 + 1200 - 200 on A11 (steps
    ''' January 3000, February 5000) and 3000 on B1 (March 3000); Bianchi 2/2024 with 1500 on B1
    ''' (April 1500); Rossi 3/2024 with 500 on B1 (March 500).
    ''' SIL: A11 January 2500, February 3000; B1 March 1000 (Rossi 1), 400 (Rossi 3), April 700
    ''' (Bianchi). Internal SIL: A11 February 2000, B1 March 1500 and April 800. ACWP: A11 February
    ''' 500 + 200 + 100; B1 March 250 + 0 + 50 and April 100.
    ''' Certificate 7 of Rossi 1/2024 on 15 March 2024, measuring both lines, depreciation 100 on
    ''' the first, penalty 40, deductions 60.
    ''' </summary>
    Private Shared Function Costruisci() As Cantiere
        Assert.Equal("", Archivio.Nuovo())
        ' Each fact calls Costruisci and gets its own Cantiere, so the facts share no ids.
        Dim c As New Cantiere
        c.IDProgetto = Archivio.NuovoProgetto("Torre")

        ' StrutturaWindow: an activity under the template's second macro-activity.
        Dim struttura As New ProgettoBusiness(New ProgettoLoadByIDProgettoDatasetParameter(c.IDProgetto))
        ' Each screen's set is loaded fresh by project id, and the Fill result is asserted before
        ' rows are edited, so a load failure stops the build at the screen that caused it.
        Assert.True(struttura.Fill(, , True))
        ' Select returns rows in a plain array, so indexing the first one throws if the template
        ' has no item with Ordine = 2. B1 is hung under that item.
        Dim itemB As ItemTypedRow = struttura.Data.TypedTables.Item.Select("Ordine = 2")(0)
        ' The activity starts with zero planned, contingency and not-ordered costs. The budget and
        ' contingency steps below set its figures.
        Dim b1 As Subitem1TypedRow = struttura.Data.TypedTables.Subitem1.NewRow
        b1.BeginEdit()
        b1.TypedItems.IDItem = itemB.TypedItems.IDItem
        b1.TypedItems.Codice = "01"
        b1.TypedItems.CodiceCliente = ""
        b1.TypedItems.Descrizione = "Pilastri"
        b1.TypedItems.Ordine = 1
        b1.TypedItems.CostoPrevisto = 0
        b1.TypedItems.CostoImprevisto = 0
        b1.TypedItems.NonOrdinato = 0
        b1.EndEdit()
        ' The row is added to the typed table and saved with Update. Only after that are the ids
        ' read back from the row and used as keys in later loads.
        struttura.Data.TypedTables.Subitem1.Rows.Add(b1)
        Riuscito(struttura, struttura.Update())
        c.IDItemB = itemB.TypedItems.IDItem
        c.IDB1 = b1.TypedItems.IDSubitem1
        ' A11 is taken as the first Subitem2 row. The plan fact asserts there is one such row, the
        ' template's sub-activity.
        Dim a11 As Subitem2TypedRow = struttura.Data.TypedTables.Subitem2.TypedRows(0)
        c.IDA11 = a11.TypedItems.IDSubitem2
        ' A1 and item A are reached by walking up from A11: its IDSubitem1, then that activity's
        ' IDItem. FindByIDSubitem1 gives Nothing for a missing key, which would fail here.
        c.IDA1 = a11.TypedItems.IDSubitem1
        c.IDItemA = struttura.Data.TypedTables.Subitem1.FindByIDSubitem1(c.IDA1).TypedItems.IDItem

        ' IntestazioneWindow: dates, the percentages that make K, Mod and CU Mod.
        Dim intestazione As New ProgettoBusiness(New ProgettoLoadByIDProgettoDatasetParameter(c.IDProgetto))
        ' The header is loaded with its own business object rather than reusing the structure's,
        ' matching the separate window.
        Assert.True(intestazione.Fill(BusinessLoadEnum.Standard, "", True, 0))
        With intestazione.Data.TypedTables.Progetto.TypedRows(0)
            .TypedItems.InizioLavori = #1/1/2024#
            .TypedItems.Consegna = #12/31/2024#
            .TypedItems.DataControllo = #3/31/2024#
            .TypedItems.PercentualeUtileLordo = 10
            .TypedItems.PercentualeCostiIndiretti = 15
            ' K is computed from the two percentages typed just above: 1 + (10 + 15) / 100 = 1.25.
            ' It is the divisor used in SpalmaBudget and in the figures the facts expect, for
            ' example 10000 / 1.25 = 8000 still to order.
            .TypedItems.KCalcoloOreStandard = 1 + (10 + 15) / 100
            .TypedItems.ModCalcoloOreStandard = 40
            .TypedItems.CUModCalcoloOreStandard = 25
        End With
        ' RicalcolaNonOrdinato runs on the edited set before Update, and the budget step keeps the
        ' same order.
        intestazione.RicalcolaNonOrdinato()
        Riuscito(intestazione, intestazione.Update(BusinessLoadEnum.Standard, ""))

        ' BudgetMacroForm and its rows, then ImprevistiMacroForm.
        Dim budget As New ProgettoBusiness(New ProgettoLoadByIDProgettoDatasetParameter(c.IDProgetto))
        Assert.True(budget.Fill())
        ' A11's budget is set on the Subitem2 row, and B1's on its Subitem1 row because B1 has no
        ' sub-activity. The two make the 16000 total the summary divides by.
        budget.Data.TypedTables.Subitem2.FindByIDSubitem2(c.IDA11).TypedItems.CostoPrevisto = 10000
        budget.Data.TypedTables.Subitem1.FindByIDSubitem1(c.IDB1).TypedItems.CostoPrevisto = 6000
        budget.RicalcolaNonOrdinato()
        Riuscito(budget, budget.Update(BusinessLoadEnum.Default, ""))
        Dim imprevisti As New ProgettoBusiness(New ProgettoLoadByIDProgettoDatasetParameter(c.IDProgetto))
        ' Contingencies are saved in a second load with the Normal option, after the budgets are
        ' stored. The summary expects them as Imprevisti_F, 500 and 300.
        Assert.True(imprevisti.Fill(BusinessLoadEnum.Normal, "", True, 0))
        imprevisti.Data.TypedTables.Subitem2.FindByIDSubitem2(c.IDA11).TypedItems.CostoImprevisto = 500
        imprevisti.Data.TypedTables.Subitem1.FindByIDSubitem1(c.IDB1).TypedItems.CostoImprevisto = 300
        Riuscito(imprevisti, imprevisti.Update(BusinessLoadEnum.Normal, ""))

        ' Spreads: A11 gets 5000 in January and in February, and B1 (0 for no sub-activity) gets
        ' 3000 in March and in April. To the 31 March control date this gives BCWS 5000 + 5000 +
        ' 3000 = 13000.
        SpalmaBudget(c.IDA1, c.IDA11, #1/1/2024#, 5000, 2)
        SpalmaBudget(c.IDB1, 0, #3/1/2024#, 3000, 2)

        Dim rossi As OrdineDataSet = NuovoOrdine(c.IDProgetto, "1/2024", "Rossi", #1/10/2024#, 1200, 5,
            RigaOrdine(c.IDItemA, c.IDA1, c.IDA11, 8000, 1200, 200, (#1/1/2024#, 3000), (#2/1/2024#, 5000)),
            RigaOrdine(c.IDItemB, c.IDB1, 0, 3000, 0, 0, (#3/1/2024#, 3000)))
        ' The lines are read in the order NuovoOrdine added them: the A11 line first, then the B1
        ' line.
        c.IDMacroOrdine = rossi.TypedTables.MacroOrdine.TypedRows(0).TypedItems.IDMacroOrdine
        c.IDOrdineA11 = rossi.TypedTables.Ordine.TypedRows(0).TypedItems.IDOrdine
        c.IDOrdineB1 = rossi.TypedTables.Ordine.TypedRows(1).TypedItems.IDOrdine
        ' Bianchi's order and the second Rossi order bring B1's ordered value to 3000 + 1500 + 500
        ' = 5000. Two macro orders under Rossi are what the supplier-list fact checks appear once.
        Dim bianchi As OrdineDataSet = NuovoOrdine(c.IDProgetto, "2/2024", "Bianchi", #2/1/2024#, 0, 0,
            RigaOrdine(c.IDItemB, c.IDB1, 0, 1500, 0, 0, (#4/1/2024#, 1500)))
        Dim rossi3 As OrdineDataSet = NuovoOrdine(c.IDProgetto, "3/2024", "Rossi", #3/1/2024#, 0, 0,
            RigaOrdine(c.IDItemB, c.IDB1, 0, 500, 0, 0, (#3/1/2024#, 500)))

        ' Orders' SIL: A11 2500 + 3000 = 5500. B1 in March is 1000 + 400 = 1400, and April's 700
        ' falls after the control date.
        SIL(#1/1/2024#, c.IDA1, c.IDA11, (c.IDOrdineA11, 2500))
        SIL(#2/1/2024#, c.IDA1, c.IDA11, (c.IDOrdineA11, 3000))
        SIL(#3/1/2024#, c.IDB1, 0, (c.IDOrdineB1, 1000), (rossi3.TypedTables.Ordine.TypedRows(0).TypedItems.IDOrdine, 400))
        SIL(#4/1/2024#, c.IDB1, 0, (bianchi.TypedTables.Ordine.TypedRows(0).TypedItems.IDOrdine, 700))
        ' Internal SIL: 2000 and 1500 to the control date make BCWP 3500. April's 800 only shows
        ' in the plan's cells.
        SILCredito(#2/1/2024#, c.IDA1, c.IDA11, 2000)
        SILCredito(#3/1/2024#, c.IDB1, 0, 1500)
        SILCredito(#4/1/2024#, c.IDB1, 0, 800)
        ' Arguments are personnel, materials, machines. A11 February sums to 800 and B1 March to
        ' 300. B1 April's 100 is after the control date, yet Lettere expects it in B1's internal
        ' costs, 400.
        ACWP(#2/1/2024#, c.IDA1, c.IDA11, 500, 200, 100)
        ACWP(#3/1/2024#, c.IDB1, 0, 250, 0, 50)
        ACWP(#4/1/2024#, c.IDB1, 0, 100, 0, 0)

        ' Certificate dated 15 March, so SIL up to the end of March is measured. Depreciation 100
        ' goes on the A11 line and none on B1.
        c.IDCertificato = NuovoCertificato(c.IDProgetto, "Rossi", "1/2024", #3/15/2024#, 7, 40, 60,
                                           (c.IDOrdineA11, 100.0), (c.IDOrdineB1, 0.0))
        Return c
    End Function

    <Fact>
    Public Sub SummaryGivesTheHeaderFiguresAndEachItemsLetters()
        ' A brand-new project: the template's fixed macro-activities fill the ranges that
        ' SummaryControl.CaricaTotali sums and formats, and each sum is a number.
        Archivio.Nuovo()
        ' This project is built without Costruisci. Only the template's rows feed the ranges
        ' checked below.
        Dim nuovo As New SummaryBusiness(New SummaryLoadByIDProgettoDatasetParameter(Archivio.NuovoProgetto("Nuovo")))
        Riuscito(nuovo, nuovo.Fill())
        Dim dettaglio As ViewDettaglioSummaryTable = nuovo.Data.TypedTables.ViewDettaglioSummary
        ' The summary control sums two ranges of detail rows, by Ordine 2 to 17 and 2 to 19. Both
        ' must have rows before the sums mean anything.
        Assert.NotEmpty(dettaglio.Select("Ordine >= 2 AND Ordine <= 17"))
        Assert.NotEmpty(dettaglio.Select("Ordine >= 18 AND Ordine <= 19"))
        ' Compute returns DBNull when no row matches or every value is null. Requiring a Double
        ' for each column and each range end shows every sum is a number even with nothing
        ' entered.
        For Each colonna As String In {"Budget_A", "Ordini_B", "Varianti_C", "Scorpori_D", "CostiInterni_D1", "DaOrdinare_E", "Imprevisti_F", "SALAttuale_I", "BCWPPR_I"}
            For Each fine As Integer In {17, 19}
                Assert.IsType(Of Double)(dettaglio.Compute("SUM(" & colonna & ")", "(Ordine >= 2) AND (Ordine<= " & fine & ")"))
            Next
        Next

        Dim c As Cantiere = Costruisci()
        ' SummaryControl_Loaded
        Dim summary As New SummaryBusiness(New SummaryLoadByIDProgettoDatasetParameter(c.IDProgetto))
        Riuscito(summary, summary.Fill())
        ' The summary view gives one header row for the project. Only its first typed row is read.
        Dim testa As ViewSummaryTypedRow = summary.Data.TypedTables.ViewSummary.TypedRows(0)
        Assert.Equal("Torre", testa.TypedItems.DescrizioneProgetto)
        Assert.Equal(#3/31/2024#, testa.TypedItems.DataControllo)
        ' Standard hours of the budget, cost / K * Mod% / CU Mod: 10000 -> 128, 6000 -> 76.8.
        Assert.Equal(204.8, testa.TypedItems.OSB, 6)
        ' Hours worked to the control date: personnel / CU Mod (500 and 250 -> 30) plus the
        ' orders' SIL as hours (5500 -> 70.4, 1400 -> 17.92).
        Assert.Equal(118.32, testa.TypedItems.OSM, 6)
        ' Physical percent is OSM over OSB × 100: 118.32 / 204.8 × 100 = 57.7734375.
        Assert.Equal(57.7734375, testa.TypedItems.PercentualeFisica, 9)
        ' BCWS sums the budget spread to the control date, 5000 + 5000 + 3000; April's 3000 is
        ' left out. BCWP is the internal SIL to that date, 2000 + 1500.
        Assert.Equal(13000.0, testa.TypedItems.BCWS)
        Assert.Equal(3500.0, testa.TypedItems.BCWP)
        ' OSM costs 800 + 300 and the orders' SIL 5500 + 1400, all to the control date.
        Assert.Equal(8000.0, testa.TypedItems.ACWP)
        ' Ratios of the header figures: SPI 13000 / 3500 ≈ 3.714, CPI 3500 / 8000 = 0.4375,
        ' PercentoF ACWP over the whole budget 8000 / 16000 = 0.5.
        Assert.Equal(13000 / 3500, testa.TypedItems.SPI, 9)
        Assert.Equal(3500 / 8000, testa.TypedItems.CPI, 9)
        Assert.Equal(8000 / 16000, testa.TypedItems.PercentoF, 9)
        ' SummaryControl.CaricaDati then writes PercentoE, BCWP over the whole budget.
        Dim budget As Object = summary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(Budget_A)", "")
        ' The view's column is read-only in the typed table, so the flag is lifted before the
        ' value is written as SummaryControl.CaricaDati does.
        summary.Data.TypedTables.ViewSummary.Columns("PercentoE").ReadOnly = False
        summary.Data.TypedTables.ViewSummary.Rows(0)("PercentoE") = summary.Data.TypedTables.ViewSummary.Rows(0)("BCWP") / budget
        ' 3500 / 16000 = 0.21875.
        Assert.Equal(3500 / 16000, CDbl(summary.Data.TypedTables.ViewSummary.Rows(0)("PercentoE")), 9)

        Dim righe As ViewDettaglioSummaryTable = summary.Data.TypedTables.ViewDettaglioSummary
        ' One detail row per template item, 19, the same count the plan fact sees in its Item
        ' table.
        Assert.Equal(19, righe.Rows.Count)
        ' Budget, budget indexed (no index set), orders, variants, deductions, internal costs,
        ' still to order (budget / K), contingencies, production to date, internal SIL, and L.
        Lettere(righe, c.IDItemA, 10000, 10000, 8000, 1200, 200, 800, 8000, 500, 800 + 5500, 2000, 12000)
        ' Item B: orders 3000 + 1500 + 500, still to order 6000 / 1.25 = 4800. Internal costs 300
        ' + 100 span all months, while production takes only March's 300 + 1400.
        Lettere(righe, c.IDItemB, 6000, 6000, 5000, 0, 0, 400, 4800, 300, 300 + 1400, 1500, 8800)

        ' With no OSM row at all, the hours worked are the orders' SIL alone.
        Archivio.Scalare("DELETE FROM OSM")
        Dim soloSIL As New SummaryBusiness(New SummaryLoadByIDProgettoDatasetParameter(c.IDProgetto))
        Riuscito(soloSIL, soloSIL.Fill())
        Assert.Equal(70.4 + 17.92, soloSIL.Data.TypedTables.ViewSummary.TypedRows(0).TypedItems.OSM, 6)
    End Sub

    ''' <summary>
    ''' Compares one item's detail row with the letters given. Select on IDItem throws if the item
    ''' has no row.
    ''' </summary>
    Private Shared Sub Lettere(ByVal righe As ViewDettaglioSummaryTable, ByVal IDItem As Integer, ByVal A As Double, ByVal A1 As Double,
                               ByVal B As Double, ByVal C As Double, ByVal D As Double, ByVal D1 As Double, ByVal E As Double,
                               ByVal F As Double, ByVal I As Double, ByVal I2 As Double, ByVal L As Integer)
        Dim riga As ViewDettaglioSummaryTypedRow = righe.Select("IDItem = " & IDItem)(0)
        With riga.TypedItems
            ' D1 is placed twice so both the app_ column and CostiInterni_D1 must equal it.
            ' Assert.Equal on arrays compares element by element in order.
            Assert.Equal({A, A1, B, C, D, D1, D1, E, F, I, I2}, {.Budget_A, .BudgetIndicizzato_A1, .Ordini_B, .Varianti_C, .Scorpori_D,
                          .app_CostiInterni_D1, .CostiInterni_D1, .DaOrdinare_E, .Imprevisti_F, .SALAttuale_I, .BCWPPR_I})
            ' L is an Integer and is checked apart from the Double array.
            Assert.Equal(L, .ProduzioneAFinire_L)
        End With
    End Sub

    <Fact>
    Public Sub PlanLoadsItsFourteenTablesWithTheMonthsEntered()
        Dim c As Cantiere = Costruisci()
        ' PianoLavoriControl.DataBind
        Dim piano As New LavoriFinanziarioBusiness(New LavoriFinanziarioLoadByIDProgettoDatasetParameter(c.IDProgetto))
        Riuscito(piano, piano.Fill())
        Dim t As LavoriFinanziarioDataSet.LavoriFinanziarioTypedTables = piano.Data.TypedTables
        ' Fourteen tables come back, among them project, structure, orders, collections and the
        ' spreading views read below.
        Assert.Equal(14, piano.Data.Tables.Count)
        Assert.Equal(1, t.Progetto.Rows.Count)
        Assert.Equal(19, t.Item.Rows.Count)
        ' Two first-level activities (A1, B1) and one sub-activity (A11). Four order lines: two of
        ' Rossi 1/2024, one of Bianchi, one of Rossi 3/2024.
        Assert.Equal(2, t.Subitem1.Rows.Count)
        Assert.Equal(1, t.Subitem2.Rows.Count)
        Assert.Equal(4, t.Ordine.Rows.Count)
        ' No collections are entered by Costruisci, so the Incasso table loads empty.
        Assert.Equal(0, t.Incasso.Rows.Count)
        ' The grid's cells: one month of one subitem (GridSubItemControl.GetFiltro).
        Dim a11 As String = "IDSubitem2 = " & c.IDA11
        Dim b1 As String = "IDSubitem1 = " & c.IDB1
        Assert.Equal(5000.0, Mese(t.Budget, "Valore", a11, "Giorno", #2/1/2024#))
        Assert.Equal(3000.0, Mese(t.Budget, "Valore", b1, "Giorno", #4/1/2024#))
        ' Not ordered per month is the spread amount over K: 5000 / 1.25 = 4000, 3000 / 1.25 =
        ' 2400.
        Assert.Equal(4000.0, Mese(t.NonOrdinato, "Valore", a11, "Giorno", #1/1/2024#))
        Assert.Equal(2400.0, Mese(t.NonOrdinato, "Valore", b1, "Giorno", #3/1/2024#))
        Assert.Equal(5000.0, Mese(t.ViewSpalmaturaOrdinato, "Ordinato", a11, "Data", #2/1/2024#))
        ' B1's March ordered sums the two March steps, Rossi 1's 3000 and Rossi 3's 500. April is
        ' Bianchi's 1500.
        Assert.Equal(3500.0, Mese(t.ViewSpalmaturaOrdinato, "Ordinato", b1, "Data", #3/1/2024#))
        Assert.Equal(1500.0, Mese(t.ViewSpalmaturaOrdinato, "Ordinato", b1, "Data", #4/1/2024#))
        Assert.Equal(2500.0, Mese(t.ViewSpalmaturaSILSoloEsterno, "ValoreSIL", a11, "Data", #1/1/2024#))
        ' External SIL for B1 in March adds Rossi 1's 1000 and Rossi 3's 400. The zero rows SIL
        ' added for other lines change no sum.
        Assert.Equal(1400.0, Mese(t.ViewSpalmaturaSILSoloEsterno, "ValoreSIL", b1, "Data", #3/1/2024#))
        Assert.Equal(2000.0, Mese(t.ViewSpalmaturaSILInterno, "ValoreSIL", a11, "Data", #2/1/2024#))
        Assert.Equal(800.0, Mese(t.ViewSpalmaturaSILInterno, "ValoreSIL", b1, "Data", #4/1/2024#))
        Assert.Equal(250.0, Mese(t.OSM, "ACWPPersonale", b1, "Data", #3/1/2024#))
        Assert.Equal(200.0, Mese(t.OSM, "ACWPMateriali", a11, "Data", #2/1/2024#))
        ' The certified SAL by certificate date: this certificate's SAL less the previous one.
        Assert.Equal(5500.0, Mese(t.ViewSAL, "SAL", a11, "Data", #3/15/2024#))
        Assert.Equal(1000.0, Mese(t.ViewSAL, "SAL", b1, "Data", #3/15/2024#))
        ' Planned, ordered and not yet ordered per subitem; a first-level row has IdSubItem2 = 0.
        Totali(t.ViewListTotali, c.IDA1, 0, 0, 0, 0)
        ' A11's not ordered is the two months of 4000; B1's is two of 2400. Ordered counts
        ' ValoreOrdine only: 8000, and 3000 + 1500 + 500.
        Totali(t.ViewListTotali, c.IDA1, c.IDA11, 10000, 8000, 8000)
        Totali(t.ViewListTotali, c.IDB1, 0, 6000, 5000, 4800)
    End Sub

    Private Shared Function Mese(ByVal tabella As DataTable, ByVal colonna As String, ByVal filtro As String, ByVal colonnaData As String, ByVal giorno As Date) As Double
        ' The date goes into the filter as an expression literal #MM/dd/yyyy# in the invariant
        ' culture, so it parses the same under any current culture. CDbl of the DBNull that
        ' Compute returns for no match throws, so a missing cell fails the fact.
        Return CDbl(tabella.Compute("SUM(" & colonna & ")", filtro & " AND " & colonnaData & "=#" & giorno.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture) & "#"))
    End Function

    Private Shared Sub Totali(ByVal righe As ViewListTotaliTable, ByVal IDSubitem1 As Integer, ByVal IdSubItem2 As Integer,
                              ByVal CostoPrevisto As Double, ByVal Ordine As Double, ByVal NonOrdinato As Double)
        ' First row for the pair; IdSubItem2 = 0 picks a first-level row. Select throws if the
        ' pair has no row.
        Dim riga As ViewListTotaliTypedRow = righe.Select("IDSubitem1 = " & IDSubitem1 & " AND IdSubItem2 = " & IdSubItem2)(0)
        Assert.Equal({CostoPrevisto, Ordine, NonOrdinato}, {riga.TypedItems.CostoPrevisto, riga.TypedItems.Ordine, riga.TypedItems.NonOrdinato})
    End Sub

    <Fact>
    Public Sub NewCertificateListsTheProjectsSuppliersOnceEach()
        Dim c As Cantiere = Costruisci()
        ' Another project's supplier stays out.
        Dim altro As Integer = Archivio.NuovoProgetto("Scuola")
        Dim altroA1 As Subitem1TypedRow = Archivio.CaricaProgetto(altro).Data.TypedTables.Subitem1.TypedRows(0)
        ' The order line has no progress steps: the ParamArray is passed no tuples, so RigaOrdine
        ' gets an empty array.
        NuovoOrdine(altro, "1/2024", "Verdi", #1/10/2024#, 0, 0, RigaOrdine(altroA1.TypedItems.IDItem, altroA1.TypedItems.IDSubitem1, 0, 100, 0, 0))
        ' NuovoCertificatoWindow_Loaded
        Dim fornitori As New FornitoreBusiness(New FornitoreLoadByIDProgettoDatasetParameter(c.IDProgetto))
        Riuscito(fornitori, fornitori.Fill())
        Dim nomi As New List(Of String)
        ' Rossi holds two orders on this project. Requiring exactly two names shows each supplier
        ' appears once.
        For Each riga As ViewFornitoriTypedRow In fornitori.Data.TypedTables.ViewFornitori.Rows
            nomi.Add(riga.TypedItems.Fornitore)
        Next
        ' Sorting makes the assertion independent of the view's row order.
        nomi.Sort()
        Assert.Equal({"Bianchi", "Rossi"}, nomi)
    End Sub

    <Fact>
    Public Sub CertificateReportGivesTheCertificatesTotals()
        Dim c As Cantiere = Costruisci()
        ' ReportForm, certificate report
        Dim report As New ReportCertificatoBusiness(New ReportCertificatoLoadByIDMacroOrdineAndIDCertificatoDatasetParameter(c.IDCertificato))
        Riuscito(report, report.Fill())
        Dim riga As ViewReportCertificatoTypedRow = report.Data.TypedTables.ViewReportCertificato.TypedRows(0)
        With riga.TypedItems
            Assert.Equal("Rossi", .Fornitore)
            Assert.Equal("1/2024", .NumeroOrdine)
            ' 8000 + 1200 − 200 + 3000 = 12000, the same total that divides the advance.
            Assert.Equal(12000.0, .TotaleOrdine)
            ' IDCP holds the certificate's code, 7, as text.
            Assert.Equal("7", .IDCP)
            Assert.Equal(#3/15/2024#, .Data)
            ' SAL 5500 + 1000; guarantee 5%; advance 1200 / 12000 of the SAL.
            Assert.Equal({0.0, 0.0, 6500, 325, 650, 40, 0, 100, 60},
                         {.somSALPrecedente, .somRitAccPrecedente, .somSALAttuale, .somRitGaranzia, .somRitAccAttuale,
                          .PenaleAttuale, .TotPrecedente, .somDeprezzamento, .Detrazioni})
            ' 6500 − 325 − 650 − 40 = 5485. CP further subtracts the previous total 0,
            ' depreciation 100 and deductions 60, giving 5325.
            Assert.Equal(6500.0 - 325 - 650 - 40, .TotAttuale)
            Assert.Equal(6500.0 - 325 - 650 - 40 - 0 - 100 - 60, .CP)
        End With
        Assert.Equal(1, report.Data.TypedTables.Progetto.Rows.Count)
    End Sub

#Region "The screens' flows"

    Private Shared Sub Riuscito(ByVal b As Framework.Business.Business, ByVal esito As Boolean)
        ' If short-circuits, so the message is read only when a DBException exists. Otherwise the
        ' failure text is empty.
        Assert.True(esito, If(b.DBException Is Nothing, "", b.DBException.Message))
    End Sub

    ''' <summary>
    ''' SpalmaturaBudgetWindow.btnOK_Click with an absolute value: the same amount in each of
    ''' mesi months from the first, and amount / K in NonOrdinato (the subitems carry no K of
    ''' their own, so the project's).
    ''' </summary>
    Private Shared Sub SpalmaBudget(ByVal IDSubitem1 As Integer, ByVal IDSubitem2 As Integer, ByVal primoMese As Date, ByVal valore As Double, ByVal mesi As Integer)
        Dim spalmatura As SpalmaturaBudgetBusiness
        ' An IDSubitem2 of 0 marks an activity with no sub-activity. The spread is loaded and
        ' stored at the first level, and IDSubitem2 is set null.
        If IDSubitem2 = 0 Then
            spalmatura = New SpalmaturaBudgetBusiness(New SpalmaturaBudgetLoadByIDSubitem1DatasetParameter(IDSubitem1))
        Else
            spalmatura = New SpalmaturaBudgetBusiness(New SpalmaturaBudgetLoadByIDSubitem2DatasetParameter(IDSubitem2))
        End If
        Assert.True(spalmatura.Fill(BusinessLoadEnum.Standard, "", True, 0))
        ' K comes from the loaded project row, 1.25 here, and divides each month's value for
        ' NonOrdinato.
        Dim k As Double = spalmatura.Data.TypedTables.Progetto.TypedRows(0).TypedItems.KCalcoloOreStandard
        ' One Budget and one NonOrdinato row per month, mesi in all. Zero or fewer months add
        ' nothing, but the set is still saved.
        For mese As Integer = 0 To mesi - 1
            Dim rBudget As BudgetTypedRow = spalmatura.Data.TypedTables.Budget.NewRow
            rBudget.BeginEdit()
            ' Months step from primoMese with AddMonths: 1 January with two months gives 1 January
            ' and 1 February.
            rBudget.TypedItems.Giorno = primoMese.AddMonths(mese)
            rBudget.TypedItems.IDSubitem1 = IDSubitem1
            If IDSubitem2 = 0 Then rBudget.SetNull.IDSubitem2() Else rBudget.TypedItems.IDSubitem2 = IDSubitem2
            rBudget.TypedItems.Valore = valore
            rBudget.EndEdit()
            spalmatura.Data.TypedTables.Budget.Rows.Add(rBudget)
            Dim rNonOrdinato As NonOrdinatoTypedRow = spalmatura.Data.TypedTables.NonOrdinato.NewRow
            rNonOrdinato.BeginEdit()
            rNonOrdinato.TypedItems.Giorno = primoMese.AddMonths(mese)
            rNonOrdinato.TypedItems.IDSubitem1 = IDSubitem1
            If IDSubitem2 = 0 Then rNonOrdinato.SetNull.IDSubitem2() Else rNonOrdinato.TypedItems.IDSubitem2 = IDSubitem2
            ' 5000 / 1.25 = 4000, and 3000 / 1.25 = 2400: the not-ordered cells the plan fact
            ' reads.
            rNonOrdinato.TypedItems.Valore = valore / k
            rNonOrdinato.EndEdit()
            spalmatura.Data.TypedTables.NonOrdinato.Rows.Add(rNonOrdinato)
        Next
        Riuscito(spalmatura, spalmatura.Update(BusinessLoadEnum.Standard, ""))
    End Sub

    ''' <summary>
    ''' One order line as the facts describe it. Valore, Variante and Scorporo feed the line's three
    ''' values, and Passi its dated progress steps.
    ''' </summary>
    Private Class Riga
        Public IDItem, IDSubitem1, IDSubitem2 As Integer
        Public Valore, Variante, Scorporo As Double
        Public Passi() As (Data As Date, Valore As Double)
    End Class

    Private Shared Function RigaOrdine(ByVal IDItem As Integer, ByVal IDSubitem1 As Integer, ByVal IDSubitem2 As Integer,
                                       ByVal valore As Double, ByVal variante As Double, ByVal scorporo As Double,
                                       ByVal ParamArray passi() As (Data As Date, Valore As Double)) As Riga
        ' IDSubitem2 = 0 stands for no sub-activity; NuovoOrdine then leaves the line's column
        ' null.
        Return New Riga With {.IDItem = IDItem, .IDSubitem1 = IDSubitem1, .IDSubitem2 = IDSubitem2, .Valore = valore,
                              .Variante = variante, .Scorporo = scorporo, .Passi = passi}
    End Function

    ''' <summary>
    ''' OrdineWindow for a new order: the MacroOrdine row with the window's defaults and the
    ''' header typed in, one AttivitaOrdineWindow line per riga with its progress steps
    ''' (PassoAvanzamentoWindow) and its combo choices, then btnOK's Update. Returns the saved set.
    ''' </summary>
    Private Shared Function NuovoOrdine(ByVal IDProgetto As Integer, ByVal numero As String, ByVal fornitore As String, ByVal data As Date,
                                        ByVal acconto As Double, ByVal garanzia As Integer, ByVal ParamArray righe() As Riga) As OrdineDataSet
        ' The set is loaded for a new order of the project. Its first MacroOrdine row is taken as
        ' the order this call creates.
        Dim ordine As New OrdineBusiness(New OrdineLoadNuovoDatasetParameter(IDProgetto))
        Assert.True(ordine.Fill())
        ' The row is added with the window's defaults before the typed header values overwrite
        ' them, the same sequence the window follows.
        Dim macro As MacroOrdineTypedRow = ordine.Data.TypedTables.MacroOrdine.NewRow
        macro.TypedItems.IDProgetto = IDProgetto
        macro.TypedItems.DataOrdine = Now
        macro.TypedItems.MesiPagamento = 0
        macro.TypedItems.Acconto = 0
        macro.TypedItems.Garanzia = 0
        macro.TypedItems.RapportoSALSIL = 1
        ordine.Data.TypedTables.MacroOrdine.Rows.Add(macro)
        macro.TypedItems.NumeroOrdine = numero
        macro.TypedItems.DataOrdine = data
        macro.TypedItems.Fornitore = fornitore
        macro.TypedItems.Acconto = acconto
        macro.TypedItems.Garanzia = garanzia
        For Each r As Riga In righe
            Dim linea As OrdineTypedRow = ordine.Data.TypedTables.Ordine.NewRow
            ' The line is tied to the first MacroOrdine row, the one just added.
            linea.TypedItems.IDMacroOrdine = ordine.Data.TypedTables.MacroOrdine.TypedRows(0).TypedItems.IDMacroOrdine
            ' Item and activity columns stay null until the combo choices are saved after the
            ' steps, as SalvaValoriCombo does.
            linea.SetNull.IDItem()
            linea.SetNull.IDSubitem1()
            linea.SetNull.IDSubitem2()
            linea.TypedItems.MesiRitardo = 0
            linea.TypedItems.Critica = False
            linea.TypedItems.ValoreOrdine = 0
            linea.TypedItems.ValoreVariante = 0
            linea.TypedItems.ValoreScorporo = 0
            ordine.Data.TypedTables.Ordine.Rows.Add(linea)
            linea.TypedItems.Descrizione = "Lavori"
            linea.TypedItems.ValoreOrdine = r.Valore
            linea.TypedItems.ValoreVariante = r.Variante
            linea.TypedItems.ValoreScorporo = r.Scorporo
            For Each passo In r.Passi
                Dim avanzamento As AvanzamentoOrdineTypedRow = ordine.Data.TypedTables.AvanzamentoOrdine.NewRow
                avanzamento.BeginEdit()
                ' Each step is linked through the line's IDOrdine as it stands after Rows.Add,
                ' before any Update.
                avanzamento.TypedItems.IDOrdine = linea.TypedItems.IDOrdine
                avanzamento.TypedItems.Descrizione = "Passo"
                avanzamento.TypedItems.Data = passo.Data
                avanzamento.TypedItems.Valore = passo.Valore
                avanzamento.EndEdit()
                ordine.Data.TypedTables.AvanzamentoOrdine.Rows.Add(avanzamento)
            Next
            ' SalvaValoriCombo
            linea.TypedItems.IDItem = r.IDItem
            linea.TypedItems.IDSubitem1 = r.IDSubitem1
            ' A zero IDSubitem2 leaves the column null, as for B1's lines.
            If r.IDSubitem2 <> 0 Then linea.TypedItems.IDSubitem2 = r.IDSubitem2
        Next
        Riuscito(ordine, ordine.Update())
        ' The saved set is returned so callers read the new macro order and line ids from it.
        Return ordine.Data
    End Function

    ''' <summary>
    ''' SILWindow: a row at 0 for every order line on the subitem that has none this month, the
    ''' values typed for the given lines, then btnOK's Update.
    ''' </summary>
    Private Shared Sub SIL(ByVal mese As Date, ByVal IDSubitem1 As Integer, ByVal IDSubitem2 As Integer, ByVal ParamArray valori() As (IDOrdine As Integer, Valore As Double))
        Dim sil As SILBusiness
        ' The month's SIL set is loaded by activity or by sub-activity, following the 0
        ' convention.
        If IDSubitem2 = 0 Then
            sil = New SILBusiness(New SILLoadByIDSubitem1AndDataDatasetParameter(IDSubitem1, mese))
        Else
            sil = New SILBusiness(New SILLoadByIDSubitem2AndDataDatasetParameter(IDSubitem2, mese))
        End If
        Assert.True(sil.Fill(BusinessLoadEnum.Normal, "", True, 0))
        ' Every order line on the subitem without a SIL row this month gets one at 0. It copies
        ' the order's number, date and supplier. In March B1's loop this adds Bianchi's line at 0.
        For Each rigaOrdine As OrdineTypedRow In sil.Data.TypedTables.Ordine.Rows
            If sil.Data.TypedTables.SIL.Select("IDOrdine = " & rigaOrdine.TypedItems.IDOrdine).Length = 0 Then
                Dim nuovaRigaSIL As SILTypedRow = sil.Data.TypedTables.SIL.NewRow
                nuovaRigaSIL.BeginEdit()
                nuovaRigaSIL.TypedItems.IDSubitem1 = IDSubitem1
                If IDSubitem2 = 0 Then nuovaRigaSIL.SetNull.IDSubitem2() Else nuovaRigaSIL.TypedItems.IDSubitem2 = IDSubitem2
                nuovaRigaSIL.TypedItems.Data = mese
                nuovaRigaSIL.TypedItems.Valore = 0
                nuovaRigaSIL.TypedItems.IDOrdine = rigaOrdine.TypedItems.IDOrdine
                nuovaRigaSIL.TypedItems.NumeroOrdine = rigaOrdine.TypedItems.NumeroOrdine
                nuovaRigaSIL.TypedItems.DataOrdine = rigaOrdine.TypedItems.DataOrdine
                nuovaRigaSIL.TypedItems.Fornitore = rigaOrdine.TypedItems.Fornitore
                nuovaRigaSIL.EndEdit()
                sil.Data.TypedTables.SIL.Rows.Add(nuovaRigaSIL)
            End If
        Next
        For Each v In valori
            ' Each value is written into the line's row, existing or just added. Select throws if
            ' the id is not an order line of that subitem.
            CType(sil.Data.TypedTables.SIL.Select("IDOrdine = " & v.IDOrdine)(0), SILTypedRow).TypedItems.Valore = v.Valore
        Next
        Riuscito(sil, sil.Update())
    End Sub

    ''' <summary>
    ''' SILCreditoWindow: the month's internal SIL row (new at 0 when missing) set and saved.
    ''' </summary>
    Private Shared Sub SILCredito(ByVal mese As Date, ByVal IDSubitem1 As Integer, ByVal IDSubitem2 As Integer, ByVal valore As Double)
        Dim credito As SILCreditoBusiness
        If IDSubitem2 = 0 Then
            credito = New SILCreditoBusiness(New SILCreditoLoadByIDSubitem1AndDataDatasetParameter(IDSubitem1, mese))
        Else
            credito = New SILCreditoBusiness(New SILCreditoLoadByIDSubitem2AndDataDatasetParameter(IDSubitem2, mese))
        End If
        Assert.True(credito.Fill())
        ' Only when the month has no internal SIL row is one added at 0. The first row is then
        ' set, so a month holds one value per subitem.
        If credito.Data.TypedTables.SILCredito.Rows.Count = 0 Then
            Dim riga As SILCreditoTypedRow = credito.Data.TypedTables.SILCredito.NewRow
            riga.BeginEdit()
            riga.TypedItems.IDSubitem1 = IDSubitem1
            If IDSubitem2 = 0 Then riga.SetNull.IDSubitem2() Else riga.TypedItems.IDSubitem2 = IDSubitem2
            riga.TypedItems.Data = mese
            riga.TypedItems.Valore = 0
            riga.EndEdit()
            credito.Data.TypedTables.SILCredito.Rows.Add(riga)
        End If
        credito.Data.TypedTables.SILCredito.TypedRows(0).TypedItems.Valore = valore
        Riuscito(credito, credito.Update())
    End Sub

    ''' <summary>
    ''' ACWPWindow: the month's OSM row (new, at 0 and with the default CU Mod, when missing;
    ''' the subitems carry no hours factors, so the project's), the three costs typed, Update.
    ''' </summary>
    Private Shared Sub ACWP(ByVal mese As Date, ByVal IDSubitem1 As Integer, ByVal IDSubitem2 As Integer, ByVal personale As Double, ByVal materiali As Double, ByVal macchine As Double)
        Dim osm As OSMBusiness
        Dim sil As SILBusiness
        If IDSubitem2 = 0 Then
            osm = New OSMBusiness(New OSMLoadByIDSubitem1AndDataDatasetParameter(IDSubitem1, mese))
            sil = New SILBusiness(New SILLoadByIDSubitem1AndDataDatasetParameter(IDSubitem1, mese))
        Else
            osm = New OSMBusiness(New OSMLoadByIDSubitem2AndDataDatasetParameter(IDSubitem2, mese))
            sil = New SILBusiness(New SILLoadByIDSubitem2AndDataDatasetParameter(IDSubitem2, mese))
        End If
        ' The SIL set is loaded here only to read the project's CU Mod, 25, for a new OSM row.
        Assert.True(osm.Fill())
        Assert.True(sil.Fill())
        Dim cumod As Double = sil.Data.TypedTables.Progetto.TypedRows(0).TypedItems.CUModCalcoloOreStandard
        If osm.Data.TypedTables.OSM.TypedRows.Count = 0 Then
            Dim rowOSM As OSMTypedRow = osm.Data.TypedTables.OSM.NewRow
            rowOSM.BeginEdit()
            rowOSM.TypedItems.IDSubitem1 = IDSubitem1
            If IDSubitem2 = 0 Then rowOSM.SetNull.IDSubitem2() Else rowOSM.TypedItems.IDSubitem2 = IDSubitem2
            rowOSM.TypedItems.Data = mese
            rowOSM.TypedItems.ACWPPersonale = 0
            rowOSM.TypedItems.ACWPMacchine = 0
            rowOSM.TypedItems.ACWPMateriali = 0
            rowOSM.TypedItems.CUMODCalcoloOreStandard = cumod
            rowOSM.EndEdit()
            osm.Data.TypedTables.OSM.Rows.Add(rowOSM)
        End If
        ' The costs are written by name. The call order personnel, materials, machines maps 500,
        ' 200, 100 to personnel 500, materials 200 and machines 100.
        With osm.Data.TypedTables.OSM.TypedRows(0).TypedItems
            .ACWPPersonale = personale
            .ACWPMacchine = macchine
            .ACWPMateriali = materiali
        End With
        Riuscito(osm, osm.Update())
    End Sub

    ''' <summary>
    ''' NuovoCertificatoWindow (supplier, then the order by number, first paper code typed),
    ''' CertificatoWindow for the new certificate, one SalMisuraWindow per measured line (the
    ''' order line picked, its SAL from the SIL to the end of the certificate's month, the
    ''' depreciation typed), the penalty and deductions typed, btnOK's Update. Returns its id.
    ''' </summary>
    Private Shared Function NuovoCertificato(ByVal IDProgetto As Integer, ByVal fornitore As String, ByVal numero As String, ByVal data As Date,
                                             ByVal codice As Integer, ByVal penale As Double, ByVal detrazioni As Double,
                                             ByVal ParamArray misure() As (IDOrdine As Integer, Deprezzamento As Double)) As Integer
        ' The supplier's orders on this project: for Rossi, 1/2024 and 3/2024.
        Dim ordini As New OrdineBusiness(New OrdineLoadByFornitoreAndIDProgettoDatasetParameter(IDProgetto, fornitore))
        Assert.True(ordini.Fill())
        ' The list's totals are computed from the lines of every macro order of the supplier.
        For Each rigaMacro As MacroOrdineTypedRow In ordini.Data.TypedTables.MacroOrdine.Rows
            ' Every macro order in the list must have at least one line, since the list's totals
            ' come from them.
            Assert.NotEmpty(ordini.Data.TypedTables.Ordine.Select("IDMacroOrdine = " & rigaMacro.TypedItems.IDMacroOrdine))
        Next
        ' The order is picked by its number, quoted into the filter. A number not in the list
        ' makes the index throw.
        Dim IDMacroOrdine As Integer = CType(ordini.Data.TypedTables.MacroOrdine.Select("NumeroOrdine = '" & numero & "'")(0), MacroOrdineTypedRow).TypedItems.IDMacroOrdine
        Dim precedenti As New CertificatoBusiness(New CertificatoLoadByIDMacroOrdineDatasetParameter(IDMacroOrdine))
        Assert.True(precedenti.Fill())
        ' The order has no certificate yet, which is why previous SAL and advance come out as
        ' zero.
        Assert.Equal(0, precedenti.Data.TypedTables.Certificato.TypedRows.Count)

        Dim cert As New CertificatoBusiness(New CertificatoLoadNuovoDatasetParameter(IDMacroOrdine))
        Assert.True(cert.Fill())
        ' The new certificate starts open, with no guarantee release and all totals and penalties
        ' at zero. Penalty and deductions are typed after the measures.
        Dim nuovo As CertificatoTypedRow = cert.Data.TypedTables.Certificato.NewRow
        nuovo.BeginEdit()
        nuovo.TypedItems.IDMacroOrdine = IDMacroOrdine
        nuovo.TypedItems.Codice = codice
        nuovo.TypedItems.Data = data
        nuovo.TypedItems.Chiuso = False
        nuovo.TypedItems.SvincoloGaranzia = False
        nuovo.TypedItems.PenalePrecedente = 0
        nuovo.TypedItems.PenaleAttuale = 0.0
        nuovo.TypedItems.Detrazioni = 0.0
        nuovo.TypedItems.NoteDetrazioni = ""
        nuovo.TypedItems.TotalePrecedente = 0
        nuovo.EndEdit()
        cert.Data.TypedTables.Certificato.Rows.Add(nuovo)

        Dim ds As CertificatoDataSet = cert.Data
        Dim macro As MacroOrdineTypedRow = ds.TypedTables.MacroOrdine.TypedRows(0)
        For Each m In misure
            Dim mis As MisuratoTypedRow = ds.TypedTables.Misurato.NewRow
            ' Each measure is tied to the certificate through the key the new row holds before
            ' Update.
            mis.TypedItems.IDCertificato = nuovo.TypedItems.IDCertificato
            mis.SetNull.IDOrdine()
            mis.SetNull.SALPrecedente()
            mis.SetNull.RitAccPrecedente()
            mis.TypedItems.SALAttuale = 0
            mis.TypedItems.RitGaranzia = 0
            mis.TypedItems.RitAccAttuale = 0
            mis.TypedItems.Deprezzamento = 0
            ds.TypedTables.Misurato.Rows.Add(mis)
            ' btnAttivita_Click
            Dim linea As OrdineTypedRow = ds.TypedTables.Ordine.Select("IDOrdine = " & m.IDOrdine)(0)
            mis.TypedItems.IDOrdine = m.IDOrdine
            ' Previous SAL and advance come from the order line and count as 0 when null.
            mis.TypedItems.SALPrecedente = If(linea.IsNull.SAL, 0, linea.TypedItems.SAL)
            mis.TypedItems.RitAccPrecedente = If(linea.IsNull.Acconto, 0, linea.TypedItems.Acconto)
            ' CalcolaSALdaSIL
            Dim netto As Double = linea.TypedItems.ValoreOrdine + linea.TypedItems.ValoreVariante - linea.TypedItems.ValoreScorporo
            Dim prodotto As Double = 0
            For Each s As SILTypedRow In ds.TypedTables.SIL.Select("IDOrdine = " & m.IDOrdine, "Data")
                ' SIL rows are sorted by date and summed while before the first of the month after
                ' the certificate. The loop stops at the first later row. 15 March gives 1 April:
                ' A11 sums 2500 + 3000 = 5500, B1 sums 1000.
                If s.TypedItems.Data < DateSerial(data.Year, data.Month, 1).AddMonths(1) Then prodotto += s.TypedItems.Valore Else Exit For
            Next
            ' A SAL below the net value is scaled by RapportoSALSIL. It is 1 by default, so 5500 <
            ' 9000 stays 5500.
            If prodotto < netto Then prodotto *= macro.TypedItems.RapportoSALSIL
            mis.TypedItems.SALAttuale = prodotto
            ' Advance retention is SAL × advance / order total: 5500 × 1200 / 12000 = 550 and 1000
            ' → 100, together 650. The guarantee is SAL / 100 × 5: 275 and 50, together 325.
            mis.TypedItems.RitAccAttuale = mis.TypedItems.SALAttuale * macro.TypedItems.Acconto / macro.TypedItems.Totale
            mis.TypedItems.RitGaranzia = mis.TypedItems.SALAttuale / 100 * macro.TypedItems.Garanzia
            mis.TypedItems.Deprezzamento = m.Deprezzamento
        Next

        ' Penalty, deductions and their note go onto the certificate row in one edit, after all
        ' measures exist, before the single Update.
        nuovo.BeginEdit()
        nuovo.TypedItems.PenaleAttuale = penale
        nuovo.TypedItems.Detrazioni = detrazioni
        nuovo.TypedItems.NoteDetrazioni = "Pulizie"
        nuovo.EndEdit()
        Riuscito(cert, cert.Update())
        ' The id is read from the row after Update and becomes Cantiere.IDCertificato.
        Return nuovo.TypedItems.IDCertificato
    End Function

#End Region

End Class
