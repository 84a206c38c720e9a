Imports Framework.Business
Imports TorreNex.Business
Imports TorreNex.Data
Imports TorreNex.Parameters
Imports Xunit

''' <summary>
''' The jobs of the structure, header, budget editors, spreading, ACWP and OSM screens, made with
''' the calls those screens make, on a fresh archive, and read back as the screens show them.
''' </summary>
Public Class LavoriTests

#Region " Helpers "

    ''' <summary>
    ''' A list of StrutturaWindow: the current rows of a level that match the filter, by Ordine.
    ''' </summary>
    Private Shared Function Elenco(ByVal tabella As DataTable, ByVal filtro As String) As DataView
        ' An empty filter takes every row. CurrentRows leaves out rows marked Deleted, so a
        ' deleted row drops out of the list while it waits for Update. The sort by Ordine gives
        ' the screen's order.
        Return New DataView(tabella, filtro, "Ordine", DataViewRowState.CurrentRows)
    End Function

    Private Shared Function Messaggio(ByVal aBusiness As Framework.Business.Business) As String
        ' This returns an empty string when there is no exception, so it can always be the
        ' assertion's message.
        Return If(aBusiness.DBException Is Nothing, "", aBusiness.DBException.Message)
    End Function

    ''' <summary>
    ''' SpalmaturaBudgetWindow.CalcolaNonLavorativiIntervallo: the project's holidays in a closed
    ''' interval, reloaded on every call.
    ''' </summary>
    Private Shared Function NonLavorativi(ByVal IDProgetto As Integer, ByVal DataInizio As Date, ByVal DataFine As Date) As Integer
        ' The holidays are reloaded from the archive on every call, so holidays saved earlier in
        ' the test are counted.
        Dim sysFestivi As New FestiviBusiness(New FestiviLoadByIDProgettoDatasetParameter(IDProgetto))
        Assert.True(sysFestivi.Fill(BusinessLoadEnum.Standard, "", True, 0), Messaggio(sysFestivi))
        ' DataColumn filters take dates as #MM/dd/yyyy# literals, so 1 March 2024 becomes
        ' #03/01/2024#. The literal drops the time. An end such as 30 April 23:59:59 is therefore
        ' compared as midnight of 30 April, which still takes a holiday stored on that day.
        Return sysFestivi.Data.TypedTables.Festivo.Select(sysFestivi.Data.TypedTables.Festivo.TypedColumns.Data.ColumnName & ">=#" & DataInizio.ToString("MM/dd/yyyy") & "# AND " & sysFestivi.Data.TypedTables.Festivo.TypedColumns.Data.ColumnName & "<=#" & DataFine.ToString("MM/dd/yyyy") & "#").Length
    End Function

    ''' <summary>
    ''' StrutturaWindow's new-row handlers: the row goes after the last one of its list, with the
    ''' parent key set and, for activities and sub-activities, the costs at zero.
    ''' </summary>
    Private Shared Function NuovaRiga(ByVal tabella As DataTable, ByVal padre As String, ByVal IDPadre As Integer, ByVal descrizione As String) As DataRow
        ' The list is the rows of the same parent, sorted by Ordine, so its last row holds the
        ' highest Ordine.
        Dim lista As DataView = Elenco(tabella, padre & " = " & IDPadre)
        Dim riga As DataRow = tabella.NewRow()
        riga.BeginEdit()
        riga(padre) = IDPadre
        ' The code is the list's size plus one as text. A fourth row under a parent with three
        ' gets "4".
        riga("Codice") = (lista.Count + 1).ToString
        riga("CodiceCliente") = ""
        riga("Descrizione") = descrizione
        ' The new row goes after the last one. With Ordine 1 to 3 the new row gets 4, and an empty
        ' list starts at 1.
        riga("Ordine") = If(lista.Count = 0, 1, CInt(lista(lista.Count - 1)("Ordine")) + 1)
        ' Rows under a project are macro-activities and have no cost columns set here. Activities
        ' and phases start their costs at zero.
        If padre <> "IDProgetto" Then
            riga("CostoPrevisto") = 0
            riga("CostoImprevisto") = 0
            riga("NonOrdinato") = 0
        End If
        riga.EndEdit()
        tabella.Rows.Add(riga)
        Return riga
    End Function

    ''' <summary>
    ''' StrutturaWindow's delete handlers: the rows after the deleted one move up, then the row
    ''' goes with everything below it, children first.
    ''' </summary>
    Private Shared Sub Elimina(ByVal t As ProgettoDataSet.ProgettoTypedTables, ByVal lista As DataView, ByVal Index As Integer)
        ' The rows are copied into an array first. The view is sorted by Ordine and would reorder
        ' itself while the loop changes those values.
        Dim righe As DataRow() = (From v As DataRowView In lista Select v.Row).ToArray()
        For i As Integer = Index + 1 To righe.Length - 1
            ' Each row after the deleted one moves up by one. With Ordine 1, 2, 3 and Index 0, the
            ' two remaining rows become 1 and 2.
            righe(i)("Ordine") = CInt(righe(i)("Ordine")) - 1
        Next
        Dim riga As DataRow = righe(Index)
        ' The level is told by the row's table. The rows below are deleted first, phases before
        ' their activity, so no child is left under a deleted parent.
        If riga.Table Is t.Item Then
            For Each att As DataRow In t.Subitem1.Select("IDItem = " & CInt(riga("IDItem")))
                For Each fase As DataRow In t.Subitem2.Select("IDSubitem1 = " & CInt(att("IDSubitem1")))
                    fase.Delete()
                Next
                att.Delete()
            Next
        ElseIf riga.Table Is t.Subitem1 Then
            For Each fase As DataRow In t.Subitem2.Select("IDSubitem1 = " & CInt(riga("IDSubitem1")))
                fase.Delete()
            Next
        End If
        ' A row added since the last save leaves the set at once. A saved row is marked Deleted
        ' for the next Update.
        riga.Delete()
    End Sub

#End Region

    ''' <summary>
    ''' StrutturaWindow, opened twice: new macro-activity, activities and sub-activities saved;
    ''' then an edit, deletes that close the gap in Ordine (a saved macro-activity with its tree
    ''' among them), a new row, moves up and down at every level, all saved with one Update.
    ''' </summary>
    <Fact>
    Public Sub StructureEditsSavedInOneUpdateReloadWithTheirOrder()
        Archivio.Nuovo()
        Dim id As Integer = Archivio.NuovoProgetto("Palazzina")

        Dim prima As New ProgettoBusiness(New ProgettoLoadByIDProgettoDatasetParameter(id))
        ' The first opening of the window: the new rows below get keys from the set and are saved
        ' by a single Update.
        Assert.True(prima.Fill(, , True), Messaggio(prima))
        Dim t As ProgettoDataSet.ProgettoTypedTables = prima.Data.TypedTables
        ' The macro-activity's key given by the set is read straight away as the parent key of its
        ' activities. The save carries the database's id down to them.
        Dim strutture As DataRow = NuovaRiga(t.Item, "IDProgetto", id, "Strutture")
        For Each descrizione As String In {"Scavi", "Fondazioni", "Elevazioni"}
            NuovaRiga(t.Subitem1, "IDItem", CInt(strutture("IDItem")), descrizione)
        Next
        ' The activity Fondazioni is found by description. Its key is the parent of the two
        ' phases.
        Dim fondazioni As DataRow = t.Subitem1.Select("Descrizione = 'Fondazioni'")(0)
        For Each descrizione As String In {"Casseri", "Getti"}
            NuovaRiga(t.Subitem2, "IDSubitem1", CInt(fondazioni("IDSubitem1")), descrizione)
        Next
        Assert.True(prima.Update(), Messaggio(prima))

        ' The second opening reloads from the archive. The keys are read again by description,
        ' since the save replaced the set's keys with the database's.
        Dim seconda As New ProgettoBusiness(New ProgettoLoadByIDProgettoDatasetParameter(id))
        Assert.True(seconda.Fill(, , True), Messaggio(seconda))
        t = seconda.Data.TypedTables
        Dim IDStrutture As Integer = CInt(t.Item.Select("Descrizione = 'Strutture'")(0)("IDItem"))
        Dim IDFondazioni As Integer = CInt(t.Subitem1.Select("Descrizione = 'Fondazioni'")(0)("IDSubitem1"))
        ' btnModificaMacroAttivita_Click
        With DirectCast(t.Item.Select("IDItem = " & IDStrutture)(0), ItemTypedRow)
            ' BeginEdit and EndEdit make the three changes a single edit of the row.
            .BeginEdit()
            .TypedItems.Codice = "B"
            .TypedItems.CodiceCliente = "C-02"
            .TypedItems.Descrizione = "Strutture in c.a."
            .EndEdit()
        End With
        ' btnEliminaMacroAttivita_Click on the template's first (index 0), with its activity and phase.
        Elimina(t, Elenco(t.Item, ""), 0)
        ' btnNuovaMacroAttivita_Click, then btnSuMacroAttivita_Click on it (the last).
        Dim finiture As DataRow = NuovaRiga(t.Item, "IDProgetto", id, "Finiture")
        ' The list is built after Finiture is added, so Finiture is its last row and Strutture the
        ' one before it.
        Dim macroLista As DataView = Elenco(t.Item, "")
        Dim primaMacro As DataRow = macroLista(macroLista.Count - 2).Row
        ' Moving up swaps Ordine with the row above. Strutture goes from 19 to 20 and Finiture
        ' from 20 to 19.
        primaMacro("Ordine") = CInt(primaMacro("Ordine")) + 1
        finiture("Ordine") = CInt(finiture("Ordine")) - 1
        ' btnEliminaAttivita_Click on Scavi (index 0), btnSuAttivita_Click on Elevazioni (index 1).
        Elimina(t, Elenco(t.Subitem1, "IDItem = " & IDStrutture), 0)
        Dim attLista As DataView = Elenco(t.Subitem1, "IDItem = " & IDStrutture)
        ' Both rows are taken before any value changes. After that, the sorted view would no
        ' longer give the same rows at 0 and 1.
        Dim sopra As DataRow = attLista(0).Row, sotto As DataRow = attLista(1).Row
        ' Moving Elevazioni up: Fondazioni goes to 2 and Elevazioni to 1.
        sopra("Ordine") = CInt(sopra("Ordine")) + 1
        sotto("Ordine") = CInt(sotto("Ordine")) - 1
        ' btnGiuSubAttivita_Click on Casseri (index 0).
        Dim fasi As DataView = Elenco(t.Subitem2, "IDSubitem1 = " & IDFondazioni)
        Dim casseri As DataRow = fasi(0).Row, getti As DataRow = fasi(1).Row
        ' Moving Casseri down: Getti, with Ordine 2, goes to 1 and Casseri goes to 2.
        getti("Ordine") = CInt(getti("Ordine")) - 1
        casseri("Ordine") = CInt(casseri("Ordine")) + 1
        ' btnOK_Click -> Salva
        Assert.True(seconda.Update(), Messaggio(seconda))

        Dim r As ProgettoDataSet.ProgettoTypedTables = Archivio.CaricaProgetto(id).Data.TypedTables
        Dim macro As DataView = Elenco(r.Item, "")
        ' The template's 19 less its first, then Strutture and Finiture.
        Assert.Equal({"Macroattività B", "Finiture", "Strutture in c.a."}, {CStr(macro(0)("Descrizione")), CStr(macro(18)("Descrizione")), CStr(macro(19)("Descrizione"))})
        ' Ordine runs from 1 to 20 with no gap, after the first was deleted and the two were
        ' swapped.
        Assert.Equal(Enumerable.Range(1, 20).ToArray(), (From v As DataRowView In macro Select CInt(v("Ordine"))).ToArray())
        Assert.Equal("C-02", DirectCast(macro(19).Row, ItemTypedRow).TypedItems.CodiceCliente)
        Dim attivita As DataView = Elenco(r.Subitem1, "IDItem = " & IDStrutture)
        Assert.Equal({"Elevazioni", "Fondazioni"}, (From v As DataRowView In attivita Select CStr(v("Descrizione"))).ToArray())
        Assert.Equal({1, 2}, (From v As DataRowView In attivita Select CInt(v("Ordine"))).ToArray())
        Dim fasiDopo As DataView = Elenco(r.Subitem2, "IDSubitem1 = " & IDFondazioni)
        Assert.Equal({"Getti", "Casseri"}, (From v As DataRowView In fasiDopo Select CStr(v("Descrizione"))).ToArray())
        Assert.Equal({1, 2}, (From v As DataRowView In fasiDopo Select CInt(v("Ordine"))).ToArray())
        ' Only the rows under Strutture are left at the two lower levels. The template's activity
        ' and phase went with its first macro-activity.
        Assert.Equal(2, r.Subitem1.Rows.Count)
        Assert.Equal(2, r.Subitem2.Rows.Count)
    End Sub

    ''' <summary>
    ''' IntestazioneWindow: K from the two percentages, dates and logo; K changed, so
    ''' RicalcolaNonOrdinato before the Update. A second OK removes the logo without recalculating.
    ''' </summary>
    <Fact>
    Public Sub HeaderSavesKDatesAndLogoAndNotOrderedFollowsK()
        Archivio.Nuovo()
        Dim id As Integer = Archivio.NuovoProgetto("Capannone")
        ' The budget as saved earlier: the activity at the project's K, the phase at its own K of 4.
        Archivio.Scalare("UPDATE Subitem1 SET CostoPrevisto = 1150 WHERE IDItem IN (SELECT IDItem FROM Item WHERE IDProgetto = " & id & ")")
        Archivio.Scalare("UPDATE Subitem2 SET CostoPrevisto = 2000, KCalcoloOreStandard = 4 WHERE IDSubitem1 IN (SELECT Subitem1.IDSubitem1 FROM Subitem1 INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Item.IDProgetto = " & id & ")")
        ' These bytes are compared byte for byte after the reload.
        Dim logo As Byte() = {&H89, &H50, &H4E, &H47, 0, 255, 7}

        ' IntestazioneWindow_Loaded
        Dim testata As New ProgettoBusiness(New ProgettoLoadByIDProgettoDatasetParameter(id))
        Assert.True(testata.Fill(BusinessLoadEnum.Standard, "", True, 0), Messaggio(testata))
        Dim riga As ProgettoTypedRow = testata.Data.TypedTables.Progetto.TypedRows(0)
        ' K as loaded, or Nothing when it is null, is kept to decide later whether it changed. A
        ' new project holds 0.
        Dim kIniziale As Double? = If(riga.IsNull.KCalcoloOreStandard, Nothing, CType(riga.TypedItems.KCalcoloOreStandard, Double?))
        ' Null percentages are set to 0, as the window does on load, before the boxes are bound.
        If riga.IsNull.PercentualeUtileLordo Then riga.TypedItems.PercentualeUtileLordo = 0
        If riga.IsNull.PercentualeCostiIndiretti Then riga.TypedItems.PercentualeCostiIndiretti = 0
        ' The bound boxes, then btnOK_Click.
        riga.TypedItems.Intestazione = "Impresa Rossi"
        riga.TypedItems.PercentualeUtileLordo = 10
        riga.TypedItems.PercentualeCostiIndiretti = 5
        ' K is 1 + (10 + 5) / 100 = 1.15, written with two decimals in the current culture. The
        ' conversion further down reads it back in the same culture, so it gives 1.15 again.
        Dim txtKOreStandard As String = (1 + (10.0 + 5.0) / 100).ToString("#,##0.00")
        riga.TypedItems.AggiornatoIl = #2/1/2024#
        ' The approval date is cleared, and the reload checks that it stays null.
        riga.SetNull.ApprovazioneBudget()
        riga.TypedItems.InizioLavori = #3/1/2024#
        riga.TypedItems.Agibilita = #12/20/2024#
        riga.TypedItems.Consegna = #3/31/2025#
        riga.TypedItems.DataControllo = #2/15/2024#
        riga.TypedItems.ModificaMacroAttivita = False
        riga.TypedItems.KCalcoloOreStandard = CType(txtKOreStandard, Double)
        riga.TypedItems.ModCalcoloOreStandard = 40
        riga.TypedItems.CUModCalcoloOreStandard = 25
        ' The logo is set through the untyped column.
        testata.Data.TypedTables.Progetto.Rows(0)("Logo") = logo
        ' Nullable Equals compares the values: 0 against 1.15 differs, so the not-ordered amounts
        ' are recalculated before the save. Nothing against a number also counts as a change.
        If Not kIniziale.Equals(CType(riga.TypedItems.KCalcoloOreStandard, Double?)) Then testata.RicalcolaNonOrdinato()
        Assert.True(testata.Update(BusinessLoadEnum.Standard, ""), Messaggio(testata))

        Dim dopo As ProgettoDataSet = Archivio.CaricaProgetto(id).Data
        With dopo.TypedTables.Progetto.TypedRows(0)
            Assert.Equal(1.15, .TypedItems.KCalcoloOreStandard)
            Assert.Equal(10.0, .TypedItems.PercentualeUtileLordo)
            Assert.Equal("Impresa Rossi", .TypedItems.Intestazione)
            Assert.Equal(#3/1/2024#, .TypedItems.InizioLavori)
            Assert.Equal(#12/20/2024#, .TypedItems.Agibilita)
            Assert.Equal(#3/31/2025#, .TypedItems.Consegna)
            Assert.True(.IsNull.ApprovazioneBudget)
            Assert.Equal(logo, CType(dopo.TypedTables.Progetto.Rows(0)("Logo"), Byte()))
        End With
        ' The recalculation divides the budget by the K that applies. The activity gets 1150 /
        ' 1.15 = 1000 and the phase 2000 / 4 = 500; the check allows 6 decimals.
        Assert.Equal(1000.0, dopo.TypedTables.Subitem1.TypedRows(0).TypedItems.NonOrdinato, 6)
        Assert.Equal(500.0, dopo.TypedTables.Subitem2.TypedRows(0).TypedItems.NonOrdinato, 6)

        ' btnRimuoviLogo_Click, then OK: K is the same, so nothing is recalculated.
        Dim seconda As New ProgettoBusiness(New ProgettoLoadByIDProgettoDatasetParameter(id))
        Assert.True(seconda.Fill(BusinessLoadEnum.Standard, "", True, 0), Messaggio(seconda))
        ' DBNull removes the logo. K has not changed, so RicalcolaNonOrdinato is not called this
        ' time.
        seconda.Data.TypedTables.Progetto.Rows(0)("Logo") = DBNull.Value
        Assert.True(seconda.Update(BusinessLoadEnum.Standard, ""), Messaggio(seconda))
        Assert.True(IsDBNull(Archivio.CaricaProgetto(id).Data.TypedTables.Progetto.Rows(0)("Logo")))
    End Sub

    ''' <summary>
    ''' BudgetMacroForm, NonOrdinatoMacroForm and ImprevistiMacroForm: each level edits a Copy of
    ''' the data set and hands it up on OK; the macro form takes it as its Data and saves.
    ''' </summary>
    <Fact>
    Public Sub BudgetNotOrderedAndContingencyEditsOnCopiesAreSaved()
        Archivio.Nuovo()
        Dim id As Integer = Archivio.NuovoProgetto("Scuola media")
        ' The project's coefficients are set straight in the archive: K 2, MOD 40, CU MOD 25.
        Archivio.Scalare("UPDATE Progetto SET KCalcoloOreStandard = 2, ModCalcoloOreStandard = 40, CUModCalcoloOreStandard = 25 WHERE IDProgetto = " & id)

        ' BudgetMacroForm -> BudgetLivello1Form(Copy) -> the activity has phases -> BudgetLivello2Form(Copy).
        Dim budget As New ProgettoBusiness(New ProgettoLoadByIDProgettoDatasetParameter(id))
        Assert.True(budget.Fill(), Messaggio(budget))
        ' Copy gives separate sets with typed rows, as FrameworkDataTests shows. An edit at level
        ' 2 leaves the sets above untouched until it is handed up.
        Dim livello1 As ProgettoDataSet = CType(budget.Data.Copy(), ProgettoDataSet)
        Dim livello2 As ProgettoDataSet = CType(livello1.Copy(), ProgettoDataSet)
        With DirectCast(livello2.TypedTables.Subitem2.TypedRows(0), Subitem2TypedRow)
            ' RigaBudgetLivello2Control: txtBudget bound to CostoPrevisto, then txtBudget_Validated.
            .TypedItems.CostoPrevisto = 3000
            ' The not-ordered amount starts equal to the new budget; RicalcolaNonOrdinato below
            ' then recalculates it.
            .TypedItems.NonOrdinato = .TypedItems.CostoPrevisto
            ' txtOreStandard_DoubleClick: OreStandardForm OK writes the row's own coefficients.
            .TypedItems.KCalcoloOreStandard = 1.5
            .TypedItems.ModCalcoloOreStandard = 30
            .TypedItems.CUModCalcoloOreStandard = 20
            .TypedItems.PercentualeUtileLordo = 30
            .TypedItems.PercentualeCostiIndiretti = 20
        End With
        ' Changed up the levels: livello1 takes livello2, the macro form takes it as Data.
        livello1 = livello2
        budget.Data = livello1
        budget.RicalcolaNonOrdinato()
        Assert.True(budget.Update(BusinessLoadEnum.Default, ""), Messaggio(budget))

        ' NonOrdinatoMacroForm -> NonOrdinatoLivello1Form(Copy) -> NonOrdinatoLivello2Form(Copy).
        Dim nonOrdinato As New ProgettoBusiness(New ProgettoLoadByIDProgettoDatasetParameter(id))
        Assert.True(nonOrdinato.Fill(), Messaggio(nonOrdinato))
        Dim nor1 As ProgettoDataSet = CType(nonOrdinato.Data.Copy(), ProgettoDataSet)
        Dim nor2 As ProgettoDataSet = CType(nor1.Copy(), ProgettoDataSet)
        ' The phase's not-ordered amount is changed at level 2 alone and reaches the archive
        ' through the same handing up.
        nor2.TypedTables.Subitem2.TypedRows(0).TypedItems.NonOrdinato = 1800
        nor1 = nor2
        nonOrdinato.Data = nor1
        Assert.True(nonOrdinato.Update(), Messaggio(nonOrdinato))

        ' ImprevistiMacroForm -> ImprevistiLivello1Form(Copy): ModificaImprevistoForm on the
        ' activity, then ImprevistiLivello2Form(Copy): ModificaImprevistoForm on the phase.
        Dim imprevisti As New ProgettoBusiness(New ProgettoLoadByIDProgettoDatasetParameter(id))
        Assert.True(imprevisti.Fill(BusinessLoadEnum.Normal, "", True, 0), Messaggio(imprevisti))
        Dim imp1 As ProgettoDataSet = CType(imprevisti.Data.Copy(), ProgettoDataSet)
        ' The activity's contingency is set at level 1 before its copy is made, so level 2 carries
        ' it and saves it together with the phase's.
        imp1.TypedTables.Subitem1.TypedRows(0).TypedItems.CostoImprevisto = 500
        imp1.TypedTables.Subitem1.TypedRows(0).TypedItems.NoteImprevisto = "Falda"
        Dim imp2 As ProgettoDataSet = CType(imp1.Copy(), ProgettoDataSet)
        imp2.TypedTables.Subitem2.TypedRows(0).TypedItems.CostoImprevisto = 250
        imp2.TypedTables.Subitem2.TypedRows(0).TypedItems.NoteImprevisto = "Maltempo"
        imp1 = imp2
        imprevisti.Data = imp1
        Assert.True(imprevisti.Update(BusinessLoadEnum.Normal, ""), Messaggio(imprevisti))

        Dim dopo As ProgettoDataSet = Archivio.CaricaProgetto(id).Data
        With dopo.TypedTables.Subitem2.TypedRows(0).TypedItems
            Assert.Equal(3000.0, .CostoPrevisto)
            Assert.Equal(1.5, .KCalcoloOreStandard)
            Assert.Equal(20.0, .CUModCalcoloOreStandard)
            Assert.Equal(1800.0, .NonOrdinato)
            Assert.Equal(250.0, .CostoImprevisto)
            Assert.Equal("Maltempo", .NoteImprevisto)
        End With
        With dopo.TypedTables.Subitem1.TypedRows(0)
            ' The coefficients were written only on the phase, so the activity keeps a null K.
            Assert.True(.IsNull.KCalcoloOreStandard)
            Assert.Equal(500.0, .TypedItems.CostoImprevisto)
            Assert.Equal("Falda", .TypedItems.NoteImprevisto)
        End With
    End Sub

    ''' <summary>
    ''' SpalmaturaBudgetWindow from the work plan: the activity's budget over its months by
    ''' working days, holidays skipped, Budget and NonOrdinato saved and reloaded into the plan's
    ''' data set; then SpalmaturaNonOrdinatoWindow on the phase, a share of its remainder a month.
    ''' </summary>
    <Fact>
    Public Sub BudgetAndNotOrderedSpreadingReloadIntoThePlan()
        Archivio.Nuovo()
        Dim id As Integer = Archivio.NuovoProgetto("Villa")
        ' Planned earlier: project K 2; the activity from 1 March to 30 April with a budget of
        ' 5,900; the phase not yet ordered for 1,000; holidays on 15 March and 25 April.
        Dim progetto As ProgettoBusiness = Archivio.CaricaProgetto(id)
        With progetto.Data.TypedTables
            ' All of this is set on the loaded set, holidays included, and saved with a single
            ' Update.
            .Progetto.TypedRows(0).TypedItems.KCalcoloOreStandard = 2
            .Subitem1.TypedRows(0).TypedItems.CostoPrevisto = 5900
            .Subitem1.TypedRows(0).TypedItems.DataInizio = #3/1/2024#
            .Subitem1.TypedRows(0).TypedItems.DataFine = #4/30/2024#
            .Subitem2.TypedRows(0).TypedItems.NonOrdinato = 1000
            For Each giorno As Date In {#3/15/2024#, #4/25/2024#}
                Dim festivo As FestivoTypedRow = DirectCast(.Festivo.NewRow(), FestivoTypedRow)
                festivo.TypedItems.IDProgetto = id
                festivo.TypedItems.Data = giorno
                .Festivo.Rows.Add(festivo)
            Next
        End With
        Assert.True(progetto.Update(), Messaggio(progetto))
        ' The ids are read after Update, so they are the database's.
        Dim idS1 As Integer = progetto.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.IDSubitem1
        Dim idS2 As Integer = progetto.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.IDSubitem2

        ' PianoLavoriControl.DataBind
        Dim piano As New LavoriFinanziarioBusiness(New LavoriFinanziarioLoadByIDProgettoDatasetParameter(id))
        Assert.True(piano.Fill(), Messaggio(piano))
        Dim dsPiano As LavoriFinanziarioDataSet = piano.Data

        ' SpalmaturaBudgetWindow(dsPiano, March, IDSubitem1): Loaded, then OK with "from the
        ' work programme" over 2 months.
        Dim periodo As Date = #3/1/2024#
        Dim spalma As New SpalmaturaBudgetBusiness(New SpalmaturaBudgetLoadByIDSubitem1DatasetParameter(idS1))
        Assert.True(spalma.Fill(BusinessLoadEnum.Standard, "", True, 0), Messaggio(spalma))
        Dim s1 As Subitem1TypedRow = spalma.Data.TypedTables.Subitem1.TypedRows(0)
        ' The activity's own K is used when it has one; otherwise the project's, here 2.
        Dim k As Double = If(s1.IsNull.KCalcoloOreStandard, spalma.Data.TypedTables.Progetto.TypedRows(0).TypedItems.KCalcoloOreStandard, s1.TypedItems.KCalcoloOreStandard)
        Dim idProgettoFestivi As Integer = spalma.Data.TypedTables.Item.TypedRows(0).TypedItems.IDProgetto
        For mese As Integer = 0 To 1
            Dim Valore As Double = 0
            Dim DataInizioIntervallo As Date = periodo.AddMonths(mese)
            ' The month's end is its last day at 23:59:59. March runs from 1 March to 31 March
            ' 23:59:59.
            Dim DataFineIntervallo As Date = periodo.AddMonths(mese + 1).AddDays(-1).AddHours(23).AddMinutes(59).AddSeconds(59)
            ' Only months that overlap the activity get a value. The interval is then cut to the
            ' activity's start and end.
            If s1.TypedItems.DataInizio <= DataFineIntervallo AndAlso s1.TypedItems.DataFine >= DataInizioIntervallo Then
                If s1.TypedItems.DataInizio > DataInizioIntervallo Then DataInizioIntervallo = s1.TypedItems.DataInizio
                If s1.TypedItems.DataFine < DataFineIntervallo Then DataFineIntervallo = s1.TypedItems.DataFine
                ' Weekends count as working days here; only holidays are taken off. For the whole
                ' activity: 30 April less 1 March is 60 days, plus 1 is 61, less 2 holidays is 59.
                Dim GiorniLavorativi As Integer = s1.TypedItems.DataFine.Date.Subtract(s1.TypedItems.DataInizio.Date).TotalDays + 1 - NonLavorativi(idProgettoFestivi, s1.TypedItems.DataInizio, s1.TypedItems.DataFine)
                ' March has 31 days less the 15th, so 30. April, cut at the activity's end on the
                ' 30th, has 30 days less the 25th, so 29.
                Dim GiorniLavorativiSpalmare As Integer = DataFineIntervallo.Date.Subtract(DataInizioIntervallo.Date).TotalDays + 1 - NonLavorativi(idProgettoFestivi, DataInizioIntervallo, DataFineIntervallo)
                ' The month's share is the budget per working day times the month's working days.
                ' March gets 5900 / 59 × 30 = 3000 and April 5900 / 59 × 29 = 2900. A month with
                ' no working day gets 0.
                Valore = If(GiorniLavorativiSpalmare = 0, 0, s1.TypedItems.CostoPrevisto / GiorniLavorativi * GiorniLavorativiSpalmare)
            End If
            For Each rBudget As BudgetTypedRow In spalma.Data.TypedTables.Budget.Rows
                ' Rows marked Deleted are skipped, because reading their current values throws. At
                ' most one row per month is removed; the Exit For relies on there being one per
                ' month.
                If rBudget.RowState <> DataRowState.Deleted AndAlso rBudget.TypedItems.Giorno = periodo.AddMonths(mese) Then
                    rBudget.Delete()
                    Exit For
                End If
            Next
            ' A row is written only for a positive value, so a month with nothing keeps no row.
            If Valore > 0 Then
                Dim rBudget As BudgetTypedRow = spalma.Data.TypedTables.Budget.NewRow
                rBudget.BeginEdit()
                rBudget.TypedItems.Giorno = periodo.AddMonths(mese)
                rBudget.TypedItems.IDSubitem1 = idS1
                ' With IDSubitem2 null, the row belongs to the activity, not to a phase.
                rBudget.SetNull.IDSubitem2()
                rBudget.TypedItems.Valore = Valore
                rBudget.EndEdit()
                spalma.Data.TypedTables.Budget.Rows.Add(rBudget)
            End If
            For Each rNonOrdinato As NonOrdinatoTypedRow In spalma.Data.TypedTables.NonOrdinato.Rows
                If rNonOrdinato.RowState <> DataRowState.Deleted AndAlso rNonOrdinato.TypedItems.Giorno = periodo.AddMonths(mese) Then
                    rNonOrdinato.Delete()
                    Exit For
                End If
            Next
            ' The not-ordered share is the month's value divided by K. April gives 2900 / 2 =
            ' 1450, which the check on the plan finds. With a K of 0 no row is written.
            If Valore > 0 AndAlso k <> 0 Then
                Dim rNonOrdinato As NonOrdinatoTypedRow = spalma.Data.TypedTables.NonOrdinato.NewRow
                rNonOrdinato.BeginEdit()
                rNonOrdinato.TypedItems.Giorno = periodo.AddMonths(mese)
                rNonOrdinato.TypedItems.IDSubitem1 = idS1
                rNonOrdinato.SetNull.IDSubitem2()
                rNonOrdinato.TypedItems.Valore = Valore / k
                rNonOrdinato.EndEdit()
                spalma.Data.TypedTables.NonOrdinato.Rows.Add(rNonOrdinato)
            End If
        Next
        Assert.True(spalma.Update(BusinessLoadEnum.Standard, ""), Messaggio(spalma))
        ' The plan's two tables are emptied first, so the Fill below does not add the saved rows a
        ' second time.
        dsPiano.TypedTables.Budget.Clear()
        dsPiano.TypedTables.NonOrdinato.Clear()
        Dim ricarica As New LavoriFinanziarioBusiness(New LavoriFinanziarioReloadBudgetAndNonOrdinatoByIDProgettoDatasetParameter(dsPiano.TypedTables.Progetto.TypedRows(0).TypedItems.IDProgetto))
        ' Data is set to the plan's own set before the Fill, so the rows are reloaded into the set
        ' the plan already shows.
        ricarica.Data = dsPiano
        Assert.True(ricarica.Fill(BusinessLoadEnum.Standard, "", True, 0), Messaggio(ricarica))

        ' 59 working days in all (61 less 2 holidays): March 31 days less the 15th, 3,000;
        ' April ends with the activity on the 30th, 30 days less 25 April: 2,900.
        Dim budgetMesi As BudgetTypedRow() = dsPiano.TypedTables.Budget.Select("", "Giorno").Cast(Of BudgetTypedRow).ToArray()
        Assert.Equal({#3/1/2024#, #4/1/2024#}, budgetMesi.Select(Function(b) b.TypedItems.Giorno).ToArray())
        Assert.Equal(3000.0, budgetMesi(0).TypedItems.Valore, 6)
        Assert.Equal(2900.0, budgetMesi(1).TypedItems.Valore, 6)
        ' April's not-ordered total is 2900 / 2 = 1450.
        Assert.Equal(1450.0, CDbl(dsPiano.TypedTables.NonOrdinato.Compute("SUM(Valore)", "Giorno = #04/01/2024#")), 6)

        ' SpalmaturaNonOrdinatoWindow(dsPiano, May, IDSubitem1, IDSubitem2): 25% of the
        ' remainder for 2 months.
        Dim maggio As Date = #5/1/2024#
        Dim spalmaNor As New SpalmaturaNonOrdinatoBusiness(New SpalmaturaNonOrdinatoLoadByIDSubitem2DatasetParameter(idS2))
        Assert.True(spalmaNor.Fill(BusinessLoadEnum.Standard, "", True, 0), Messaggio(spalmaNor))
        ' Compute gives DBNull when no row matches, hence the check below. The asserts at the end
        ' show this load has no row for the phase yet, so the remainder is the full 1000.
        Dim speso As Object = spalmaNor.Data.TypedTables.NonOrdinato.Compute("SUM(Valore)", "")
        Dim resto As Double = spalmaNor.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.NonOrdinato - If(IsDBNull(speso), 0, CDbl(speso))
        For i As Integer = 0 To 1
            For Each row As NonOrdinatoTypedRow In spalmaNor.Data.TypedTables.NonOrdinato.Rows
                ' Any row already there for the month is deleted first, so there is one row per
                ' month.
                If row.RowState <> DataRowState.Deleted AndAlso row.TypedItems.Giorno = maggio.AddMonths(i) Then
                    row.Delete()
                    Exit For
                End If
            Next
            Dim nor As NonOrdinatoTypedRow = CType(spalmaNor.Data.TypedTables.NonOrdinato.NewRow, NonOrdinatoTypedRow)
            nor.BeginEdit()
            nor.TypedItems.Giorno = maggio.AddMonths(i)
            nor.TypedItems.IDSubitem1 = spalmaNor.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.IDSubitem1
            nor.TypedItems.IDSubitem2 = idS2
            ' A quarter of the remainder goes to each month: 1000 / 100 × 25 = 250 for May and 250
            ' for June.
            nor.TypedItems.Valore = resto / 100.0 * 25
            nor.EndEdit()
            spalmaNor.Data.TypedTables.NonOrdinato.Rows.Add(nor)
        Next
        Assert.True(spalmaNor.Update(BusinessLoadEnum.Standard, ""), Messaggio(spalmaNor))
        ' Only NonOrdinato is cleared and reloaded; the Budget rows stay in the plan untouched.
        dsPiano.TypedTables.NonOrdinato.Clear()
        Dim ricaricaNor As New LavoriFinanziarioBusiness(New LavoriFinanziarioReloadNonOrdinatoByIDProgettoDatasetParameter(dsPiano.TypedTables.Progetto.TypedRows(0).TypedItems.IDProgetto))
        ricaricaNor.Data = dsPiano
        Assert.True(ricaricaNor.Fill(BusinessLoadEnum.Standard, "", True, 0), Messaggio(ricaricaNor))

        ' There are 4 rows: the activity's March and April, and the phase's May and June. The
        ' phase's two add up to 500.
        Assert.Equal(4, dsPiano.TypedTables.NonOrdinato.Rows.Count)
        Assert.Equal(500.0, CDbl(dsPiano.TypedTables.NonOrdinato.Compute("SUM(Valore)", "IDSubitem2 = " & idS2)), 6)
        Assert.Equal(250.0, CDbl(dsPiano.TypedTables.NonOrdinato.Compute("SUM(Valore)", "Giorno = #06/01/2024#")), 6)
        ' The budget's two rows are still in the plan after the second reload.
        Assert.Equal(2, dsPiano.TypedTables.Budget.Rows.Count)
    End Sub

    ''' <summary>
    ''' ACWPWindow saves the month's OSM row (personnel, materials, machines, CU MOD) and, opened
    ''' again, updates the same row; OSMWindow reads it for that month and finds none for the next.
    ''' </summary>
    <Fact>
    Public Sub ActualCostOfAMonthIsSavedAndShownForThatMonthOnly()
        Archivio.Nuovo()
        Dim id As Integer = Archivio.NuovoProgetto("Uffici")
        Archivio.Scalare("UPDATE Progetto SET KCalcoloOreStandard = 2, ModCalcoloOreStandard = 40, CUModCalcoloOreStandard = 25 WHERE IDProgetto = " & id)
        Dim idS1 As Integer = Archivio.CaricaProgetto(id).Data.TypedTables.Subitem1.TypedRows(0).TypedItems.IDSubitem1
        Dim marzo As Date = #3/1/2024#

        ' The window is opened twice for March. The first pass adds the month's row and the second
        ' finds it and overwrites it, so only one row remains.
        For Each personale As Double In {5000.0, 5500.0}
            ' ACWPWindow_Loaded
            Dim acwpOSM As New OSMBusiness(New OSMLoadByIDSubitem1AndDataDatasetParameter(idS1, marzo))
            Dim acwpSIL As New SILBusiness(New SILLoadByIDSubitem1AndDataDatasetParameter(idS1, marzo))
            Assert.True(acwpOSM.Fill(), Messaggio(acwpOSM))
            Assert.True(acwpSIL.Fill(), Messaggio(acwpSIL))
            Dim cumod As Double = 0
            With acwpSIL.Data.TypedTables.Subitem1.TypedRows(0)
                ' If any of the activity's three coefficients is null, the project's CU MOD, here
                ' 25, is used. The template activity has none of its own.
                If .IsNull.KCalcoloOreStandard Or .IsNull.ModCalcoloOreStandard Or .IsNull.CUModCalcoloOreStandard Then
                    cumod = acwpSIL.Data.TypedTables.Progetto.TypedRows(0).TypedItems.CUModCalcoloOreStandard
                Else
                    cumod = .TypedItems.CUModCalcoloOreStandard
                End If
            End With
            ' A row is created only when the month has none, with zero amounts. It takes the CU
            ' MOD worked out above.
            If acwpOSM.Data.TypedTables.OSM.TypedRows.Count = 0 Then
                Dim rowOSM As OSMTypedRow = acwpOSM.Data.TypedTables.OSM.NewRow
                rowOSM.BeginEdit()
                rowOSM.TypedItems.IDSubitem1 = idS1
                rowOSM.SetNull.IDSubitem2()
                rowOSM.TypedItems.Data = marzo
                rowOSM.TypedItems.ACWPPersonale = 0
                rowOSM.TypedItems.ACWPMacchine = 0
                rowOSM.TypedItems.ACWPMateriali = 0
                rowOSM.TypedItems.CUMODCalcoloOreStandard = cumod
                rowOSM.EndEdit()
                acwpOSM.Data.TypedTables.OSM.Rows.Add(rowOSM)
            End If
            ' btnOK_Click, C. U. MOD left as shown.
            With acwpOSM.Data.TypedTables.OSM.TypedRows(0).TypedItems
                .ACWPPersonale = personale
                .ACWPMacchine = 1200
                .ACWPMateriali = 800
            End With
            ' Each pass saves the month's amounts; the second pass updates the same row with
            ' personnel at 5500.
            Assert.True(acwpOSM.Update(), Messaggio(acwpOSM))
        Next

        ' OSMWindow_Loaded for March: the saved row; hours = personnel / the project's CU MOD.
        Dim osm As New OSMBusiness(New OSMLoadByIDSubitem1AndDataDatasetParameter(idS1, marzo))
        Dim sil As New SILBusiness(New SILLoadByIDSubitem1AndDataDatasetParameter(idS1, marzo))
        Assert.True(osm.Fill(), Messaggio(osm))
        Assert.True(sil.Fill(), Messaggio(sil))
        Assert.Equal(1, osm.Data.TypedTables.OSM.TypedRows.Count)
        With osm.Data.TypedTables.OSM.TypedRows(0).TypedItems
            Assert.Equal(5500.0, .ACWPPersonale)
            Assert.Equal(1200.0, .ACWPMacchine)
            Assert.Equal(800.0, .ACWPMateriali)
            Assert.Equal(25.0, .CUMODCalcoloOreStandard)
            ' The hours are personnel divided by the project's CU MOD: 5500 / 25 = 220.
            Assert.Equal(220.0, .ACWPPersonale / sil.Data.TypedTables.Progetto.TypedRows(0).TypedItems.CUModCalcoloOreStandard)
        End With
        Assert.Equal("Attività", osm.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.Descrizione)

        ' OSMWindow_Loaded for April: no row for that month.
        Dim aprile As New OSMBusiness(New OSMLoadByIDSubitem1AndDataDatasetParameter(idS1, marzo.AddMonths(1)))
        Assert.True(aprile.Fill(), Messaggio(aprile))
        Assert.Equal(0, aprile.Data.TypedTables.OSM.TypedRows.Count)
    End Sub

End Class
