Imports Framework.Business
Imports TorreNex.Business
Imports TorreNex.Data
Imports TorreNex.Parameters
Imports Xunit

''' <summary>
''' The jobs behind the plan's SIL cells, the orders, the payment certificates and the Gantt:
''' each test makes the screens' calls in their order on a fresh archive and reads back what
''' the screen shows after a reload.
''' </summary>
Public Class OrdiniTests

    ''' <summary>
    ''' Supplier written into every order header by NuovoOrdine; NuovoCertificato checks that it is
    ''' the project's first supplier and loads the macro orders by this name, so the two must match.
    ''' </summary>
    Private Const FORNITORE As String = "Edil Rossi"
    ''' <summary>
    ''' First day of March 2024: the spread steps start here and add whole months, the SIL and
    ''' credit screens are opened for this month, and the credit row is dated with it.
    ''' </summary>
    Private Shared ReadOnly MARZO As Date = #3/1/2024#

#Region "Flussi delle videate"

    ''' <summary>
    ''' Gives the assertion a failure text: empty when the business object recorded no exception,
    ''' otherwise the database error's message.
    ''' </summary>
    Private Shared Function Messaggio(ByVal ex As Exception) As String
        Return If(ex Is Nothing, "", ex.Message)
    End Function

    ''' <summary>
    ''' The template's only activity (Subitem1), as the order and plan screens pick it.
    ''' </summary>
    Private Shared Function Attivita(ByVal IDProgetto As Integer) As Subitem1TypedRow
        ' Reloads the project from the archive on every call, so the row returned belongs to a
        ' fresh data set; any edits a test holds elsewhere are not visible through it.
        Return Archivio.CaricaProgetto(IDProgetto).Data.TypedTables.Subitem1.TypedRows(0)
    End Function

    ''' <summary>
    ''' ElencoOrdiniWindow.btnNuovo_Click → OrdineWindow(-1, IDProgetto): header row, two lines
    ''' through AttivitaOrdineWindow on copies of the data set (the first spread over four months
    ''' by SpalmaturaOrdineWindow, the second with one PassoAvanzamentoWindow step), then OK.
    ''' Returns the new IDMacroOrdine.
    ''' </summary>
    Private Shared Function NuovoOrdine(ByVal IDProgetto As Integer) As Integer
        ' Fill must succeed before any row is added, since it builds the empty tables the header
        ' and lines go into.
        Dim sysOrdine As New OrdineBusiness(New OrdineLoadNuovoDatasetParameter(IDProgetto))
        Assert.True(sysOrdine.Fill())
        ' The row gets neutral defaults before Rows.Add, as the screen creates it; the bound
        ' fields below then overwrite them.
        Dim drMacroOrdine As MacroOrdineTypedRow = sysOrdine.Data.TypedTables.MacroOrdine.NewRow
        drMacroOrdine.TypedItems.IDProgetto = IDProgetto
        drMacroOrdine.TypedItems.DataOrdine = Now
        drMacroOrdine.TypedItems.MesiPagamento = 0
        drMacroOrdine.TypedItems.Acconto = 0
        drMacroOrdine.TypedItems.Garanzia = 0
        drMacroOrdine.TypedItems.RapportoSALSIL = 1
        sysOrdine.Data.TypedTables.MacroOrdine.Rows.Add(drMacroOrdine)
        ' An extra Double column on the in-memory Ordine table only. Because the later copies are
        ' taken from this data set, the column travels with each copy.
        sysOrdine.Data.TypedTables.Ordine.Columns.Add("Totale", System.Type.GetType("System.Double"))
        ' The header's bound fields.
        drMacroOrdine.TypedItems.NumeroOrdine = "12/A"
        drMacroOrdine.TypedItems.DataOrdine = #2/20/2024#
        drMacroOrdine.TypedItems.Fornitore = FORNITORE
        drMacroOrdine.TypedItems.Descrizione = "Opere di fondazione"
        ' Acconto is an amount and Garanzia a percentage. NuovaMisura withholds SAL × 1550 /
        ' Totale for the advance (10% with a Totale of 15500) and SAL × 5 / 100 for the guarantee.
        ' RapportoSALSIL scales SIL production into SAL.
        drMacroOrdine.TypedItems.MesiPagamento = 2
        drMacroOrdine.TypedItems.Acconto = 1550
        drMacroOrdine.TypedItems.Garanzia = 5
        drMacroOrdine.TypedItems.RapportoSALSIL = 0.9

        ' Each line is added on a copy and the returned set replaces Data, as the dialog hands its
        ' copy back on OK. Scavi: 10000 + 1000 variant − 500 cut-out, 2 months late, critical, 25%
        ' a month for 4 months, giving four steps of 2500. Getti: 5000 with percentage 0, giving
        ' one step of 5000.
        sysOrdine.Data = NuovaRigaOrdine(sysOrdine.Data.Copy(), "Scavi", 10000, 1000, 500, 2, True, 25, 4)
        sysOrdine.Data = NuovaRigaOrdine(sysOrdine.Data.Copy(), "Getti", 5000, 0, 0, 0, False, 0, 0)

        ' The ID is read after Update, so it is the value the save left in row 0.
        Assert.True(sysOrdine.Update(), Messaggio(sysOrdine.DBException))
        Return sysOrdine.Data.TypedTables.MacroOrdine.TypedRows(0).TypedItems.IDMacroOrdine
    End Function

    ''' <summary>
    ''' AttivitaOrdineWindow(copy, -1): a new line on the template's activity. With a percentage
    ''' it is spread (btnSpalma_Click), otherwise it gets one step (btnNuovo_Click). Returns the
    ''' data set that OK hands back.
    ''' </summary>
    Private Shared Function NuovaRigaOrdine(ByVal dsOrdine As OrdineDataSet, ByVal descrizione As String, ByVal valore As Double, ByVal variante As Double, ByVal scorporo As Double, ByVal mesiRitardo As Integer, ByVal critica As Boolean, ByVal percentuale As Double, ByVal mesi As Integer) As OrdineDataSet
        ' A separate load of the project supplies the Item and Subitem1 rows the line's activity
        ' combo offers.
        Dim sysProgetto As New ProgettoBusiness(New ProgettoLoadByIDProgettoDatasetParameter(dsOrdine.TypedTables.Progetto.TypedRows(0).TypedItems.IDProgetto))
        Assert.True(sysProgetto.Fill(BusinessLoadEnum.Normal, "", True, 0))
        ' The row is added with null links and zero values first, as the screen does; the bound
        ' fields are set afterwards.
        Dim dr As OrdineTypedRow = dsOrdine.TypedTables.Ordine.NewRow
        dr.TypedItems.IDMacroOrdine = dsOrdine.TypedTables.MacroOrdine.TypedRows(0).TypedItems.IDMacroOrdine
        dr.SetNull.IDItem()
        dr.SetNull.IDSubitem1()
        dr.SetNull.IDSubitem2()
        dr.TypedItems.MesiRitardo = 0
        dr.TypedItems.Critica = False
        dr.TypedItems.ValoreOrdine = 0
        dr.TypedItems.ValoreVariante = 0
        dr.TypedItems.ValoreScorporo = 0
        dsOrdine.TypedTables.Ordine.Rows.Add(dr)
        ' The key is read once the row is in the table. The steps added below refer to the line
        ' only through this value, so it has to be taken after Rows.Add.
        Dim IDOrdine As Integer = dr.TypedItems.IDOrdine
        ' Bound fields.
        dr.TypedItems.Descrizione = descrizione
        dr.TypedItems.MesiRitardo = mesiRitardo
        dr.TypedItems.Critica = critica
        dr.TypedItems.ValoreOrdine = valore
        dr.TypedItems.ValoreVariante = variante
        dr.TypedItems.ValoreScorporo = scorporo
        ' SalvaValoriCombo: the activity has one sub-activity, so its combo sets no IDSubitem2.
        Dim item As ItemTypedRow = sysProgetto.Data.TypedTables.Item.TypedRows(0)
        ' The first Subitem1 row under the first Item. Both the line's IDs and its display
        ' descriptions come from this pair.
        Dim sub1 As Subitem1TypedRow = sysProgetto.Data.TypedTables.Subitem1.Select("IDItem = " & item.TypedItems.IDItem)(0)
        dr.TypedItems.IDItem = item.TypedItems.IDItem
        dr.TypedItems.DescrizioneItem = item.TypedItems.Descrizione
        dr.TypedItems.IDSubitem1 = sub1.TypedItems.IDSubitem1
        dr.TypedItems.DescrizioneSubitem1 = sub1.TypedItems.Descrizione
        ' A positive percentage chooses the spread dialog; zero or less gives the single-step
        ' dialog.
        If percentuale > 0 Then
            ' SpalmaturaOrdineWindow on a copy: the line's steps are replaced by one per month.
            Dim dsSpalma As OrdineDataSet = dsOrdine.Copy()
            ' The spread first clears the line's existing steps in the copy. A new line has none
            ' yet, but the same path replaces an earlier spread.
            For Each passo As DataRow In dsSpalma.TypedTables.AvanzamentoOrdine.Select("IDOrdine = " & IDOrdine)
                passo.Delete()
            Next
            ' Example: mesi = 4 gives Fase 1 to Fase 4, dated 1 March, 1 April, 1 May and 1 June
            ' 2024. mesi = 0 adds no step at all.
            For iRiga As Integer = 0 To mesi - 1
                Dim fase As AvanzamentoOrdineTypedRow = dsSpalma.TypedTables.AvanzamentoOrdine.NewRow
                fase.BeginEdit()
                fase.TypedItems.IDOrdine = IDOrdine
                fase.TypedItems.Descrizione = "Fase " & (iRiga + 1)
                fase.TypedItems.Data = MARZO.AddMonths(iRiga)
                ' Every month gets the same share: 10000 / 100 × 25 = 2500. The steps add up to
                ' the full value only when percentuale × mesi = 100, as with 25 × 4.
                fase.TypedItems.Valore = valore / 100 * percentuale
                fase.EndEdit()
                dsSpalma.TypedTables.AvanzamentoOrdine.Rows.Add(fase)
            Next
            ' The caller receives the copy holding the new steps in place of the set it passed in.
            dsOrdine = dsSpalma
        Else
            ' The single step carries the line's whole value on 1 May 2024, so the line's
            ' Distribuito equals its ValoreOrdine (5000 for Getti).
            Dim passo As AvanzamentoOrdineTypedRow = dsOrdine.TypedTables.AvanzamentoOrdine.NewRow
            passo.BeginEdit()
            passo.TypedItems.IDOrdine = IDOrdine
            passo.TypedItems.Descrizione = "Consegna getti"
            passo.TypedItems.Data = #5/1/2024#
            passo.TypedItems.Valore = valore
            passo.EndEdit()
            dsOrdine.TypedTables.AvanzamentoOrdine.Rows.Add(passo)
        End If
        Return dsOrdine
    End Function

    ''' <summary>
    ''' SILWindow_Loaded for an activity without sub-activities: the month's SIL rows plus a row
    ''' at 0 for each order line that has none.
    ''' </summary>
    Private Shared Function ApriSIL(ByVal IDSubitem1 As Integer, ByVal Data As Date) As SILBusiness
        ' Loads the month's SIL rows for the sub-activity together with the order lines that fall
        ' on it. The asserts pin the case of a single Item and a single Subitem1.
        Dim sysSIL As New SILBusiness(New SILLoadByIDSubitem1AndDataDatasetParameter(IDSubitem1, Data))
        Assert.True(sysSIL.Fill(BusinessLoadEnum.Normal, "", True, 0), Messaggio(sysSIL.DBException))
        Assert.Equal(1, sysSIL.Data.TypedTables.Item.Rows.Count)
        Assert.Equal(1, sysSIL.Data.TypedTables.Subitem1.Rows.Count)
        For Each rigaOrdine As OrdineTypedRow In sysSIL.Data.TypedTables.Ordine.Rows
            ' A line that already has a SIL row for the month gets no new one. Reopening a saved
            ' month therefore adds nothing, while a month never saved gets one Added row at 0 per
            ' line.
            If sysSIL.Data.TypedTables.SIL.Select("IDOrdine = " & rigaOrdine.TypedItems.IDOrdine).Length = 0 Then
                Dim nuovaRigaSIL As SILTypedRow = sysSIL.Data.TypedTables.SIL.NewRow
                nuovaRigaSIL.BeginEdit()
                nuovaRigaSIL.TypedItems.IDSubitem1 = IDSubitem1
                nuovaRigaSIL.SetNull.IDSubitem2()
                nuovaRigaSIL.TypedItems.Data = Data
                nuovaRigaSIL.TypedItems.Valore = 0
                nuovaRigaSIL.TypedItems.IDOrdine = rigaOrdine.TypedItems.IDOrdine
                ' Order number, date and supplier are copied from the line only for display in the
                ' grid.
                nuovaRigaSIL.TypedItems.NumeroOrdine = rigaOrdine.TypedItems.NumeroOrdine
                nuovaRigaSIL.TypedItems.DataOrdine = rigaOrdine.TypedItems.DataOrdine
                nuovaRigaSIL.TypedItems.Fornitore = rigaOrdine.TypedItems.Fornitore
                nuovaRigaSIL.EndEdit()
                sysSIL.Data.TypedTables.SIL.Rows.Add(nuovaRigaSIL)
            End If
        Next
        Return sysSIL
    End Function

    ''' <summary>
    ''' SILWindow.btnOK_Click: the typed values, one per order line in the SIL rows' order.
    ''' </summary>
    Private Shared Sub SalvaSIL(ByVal sysSIL As SILBusiness, ByVal ParamArray valori() As Double)
        ' valori(i) goes to the i-th SIL row, located again by its IDSIL. valori must not be
        ' longer than the row list; rows beyond it keep their value. In the tests, 3000 goes to
        ' the first row and 1000 to the second.
        For i As Integer = 0 To valori.Length - 1
            CType(sysSIL.Data.TypedTables.SIL.Select("IDSIL = " & sysSIL.Data.TypedTables.SIL.TypedRows(i).TypedItems.IDSIL)(0), SILTypedRow).TypedItems.Valore = valori(i)
        Next
        Assert.True(sysSIL.Update(), Messaggio(sysSIL.DBException))
    End Sub

    ''' <summary>
    ''' SILWindow: an order line's value turns read-only when a certificate from the first day of
    ''' the SIL month on measures it.
    ''' </summary>
    Private Shared Function SILBloccato(ByVal IDOrdine As Integer, ByVal Data As Date) As Boolean
        ' The cut-off is the first day of the SIL month. For 30 April the cut-off is 1 April, so a
        ' certificate dated 15 April locks the line; for 1 May it does not.
        Dim sysMisurato As New MisuratoBusiness(New MisuratoLoadByIDOrdineDopoDataDatasetParameter(IDOrdine, DateSerial(Year(Data), Month(Data), 1)))
        Assert.True(sysMisurato.Fill(BusinessLoadEnum.Normal, "", True, 0), Messaggio(sysMisurato.DBException))
        ' Any measured row from the cut-off on counts, whatever its amount.
        Return sysMisurato.Data.TypedTables.Misurato.TypedRows.Count > 0
    End Function

    ''' <summary>
    ''' ElencoCertificatiWindow.btnNuovo_Click: NuovoCertificatoWindow (supplier, its macro
    ''' order, first paper code through PrimoCodiceCPWindow), then CertificatoWindow for a new
    ''' certificate with one SalMisuraWindow line per given order line, a penalty and OK.
    ''' Returns the new IDCertificato.
    ''' </summary>
    Private Shared Function NuovoCertificato(ByVal IDProgetto As Integer, ByVal Data As Date, ByVal penale As Double, ByVal ParamArray ordiniMisurati() As Integer) As Integer
        ' The supplier list must show FORNITORE first; the macro order is then the first one
        ' loaded for that supplier and project.
        Dim sysFornitore As New FornitoreBusiness(New FornitoreLoadByIDProgettoDatasetParameter(IDProgetto))
        Assert.True(sysFornitore.Fill(), Messaggio(sysFornitore.DBException))
        Assert.Equal(FORNITORE, sysFornitore.Data.TypedTables.ViewFornitori.TypedRows(0).TypedItems.Fornitore)
        Dim sysOrdine As New OrdineBusiness(New OrdineLoadByFornitoreAndIDProgettoDatasetParameter(IDProgetto, FORNITORE))
        Assert.True(sysOrdine.Fill(), Messaggio(sysOrdine.DBException))
        Dim IDMacroOrdine As Integer = sysOrdine.Data.TypedTables.MacroOrdine.TypedRows(0).TypedItems.IDMacroOrdine
        Dim sysCertificato As New CertificatoBusiness(New CertificatoLoadByIDMacroOrdineDatasetParameter(IDMacroOrdine))
        Assert.True(sysCertificato.Fill(), Messaggio(sysCertificato.DBException))
        ' The macro order must have no certificate yet, so the path is always the
        ' first-certificate one.
        Assert.Equal(0, sysCertificato.Data.TypedTables.Certificato.TypedRows.Count)
        ' The paper code typed for the first certificate; the test that closes the certificate
        ' expects the next code to be this plus one.
        Dim Codice As Integer = 7

        ' CertificatoWindow_Loaded: no previous certificate, so both previous amounts are 0.
        Dim sysCertPrec As New CertificatoBusiness(New CertificatoLoadByIDMacroOrdineDatasetParameter(IDMacroOrdine))
        Assert.True(sysCertPrec.Fill())
        ' The data set for a new certificate of this macro order. NuovaMisura later reads the
        ' order lines, their SIL rows and the macro order from it.
        Dim sysNuovo As New CertificatoBusiness(New CertificatoLoadNuovoDatasetParameter(IDMacroOrdine))
        Assert.True(sysNuovo.Fill(), Messaggio(sysNuovo.DBException))
        ' Previous penalty and previous total start at 0 because no earlier certificate exists.
        ' The row has to be added before the loop, since NuovaMisura reads its ID and date.
        Dim NewCert As CertificatoTypedRow = sysNuovo.Data.TypedTables.Certificato.NewRow()
        NewCert.BeginEdit()
        NewCert.TypedItems.IDMacroOrdine = IDMacroOrdine
        NewCert.TypedItems.Codice = Codice
        NewCert.TypedItems.Data = Data
        NewCert.TypedItems.Chiuso = False
        NewCert.TypedItems.SvincoloGaranzia = False
        NewCert.TypedItems.PenalePrecedente = 0
        NewCert.TypedItems.PenaleAttuale = 0.0
        NewCert.TypedItems.Detrazioni = 0.0
        NewCert.TypedItems.NoteDetrazioni = ""
        NewCert.TypedItems.TotalePrecedente = 0
        NewCert.EndEdit()
        sysNuovo.Data.TypedTables.Certificato.Rows.Add(NewCert)

        ' One measured row per given line, each added on a copy that replaces Data. The order of
        ' ordiniMisurati becomes the order of the Misurato rows.
        For Each IDOrdine As Integer In ordiniMisurati
            sysNuovo.Data = NuovaMisura(sysNuovo.Data.Copy(), IDOrdine)
        Next

        ' txtPenale_LostFocus, then OK.
        With sysNuovo.Data.TypedTables.Certificato.TypedRows(0)
            ' The penalty is written once as the field loses focus and again inside the edit that
            ' OK performs. Whatever is set here is subtracted from the certificate's total.
            .TypedItems.PenaleAttuale = penale
            .BeginEdit()
            .TypedItems.PenaleAttuale = penale
            .TypedItems.Detrazioni = 0
            .TypedItems.NoteDetrazioni = ""
            .EndEdit()
        End With
        Assert.True(sysNuovo.Update(), Messaggio(sysNuovo.DBException))
        ' Read after Update, so it is the ID the save left in the row.
        Return sysNuovo.Data.TypedTables.Certificato.TypedRows(0).TypedItems.IDCertificato
    End Function

    ''' <summary>
    ''' SalMisuraWindow(copy, -1): a new measured line; btnAttivita_Click picks the order line and
    ''' computes SAL from its SIL production up to the certificate's month (CalcolaSALdaSIL), the
    ''' advance and guarantee withholdings; OK copies the order's values.
    ''' </summary>
    Private Shared Function NuovaMisura(ByVal ds As CertificatoDataSet, ByVal IDOrdine As Integer) As CertificatoDataSet
        ' The row starts with null order and previous values and zero amounts, as the window opens
        ' it; picking the line fills it.
        Dim mis As MisuratoTypedRow = ds.TypedTables.Misurato.NewRow()
        mis.TypedItems.IDCertificato = ds.TypedTables.Certificato.TypedRows(0).TypedItems.IDCertificato
        mis.SetNull.IDOrdine()
        mis.SetNull.SALPrecedente()
        mis.SetNull.RitAccPrecedente()
        mis.TypedItems.SALAttuale = 0
        mis.TypedItems.RitGaranzia = 0
        mis.TypedItems.RitAccAttuale = 0
        mis.TypedItems.Deprezzamento = 0
        ds.TypedTables.Misurato.Rows.Add(mis)

        ' The line has to be present in the certificate data set's own Ordine table;
        ' Select(...)(0) fails otherwise.
        Dim ordine As OrdineTypedRow = ds.TypedTables.Ordine.Select("IDOrdine = " & IDOrdine)(0)
        mis.TypedItems.IDOrdine = ordine.TypedItems.IDOrdine
        ' A null SAL or Acconto on the line counts as 0 previous.
        mis.TypedItems.SALPrecedente = If(ordine.IsNull.SAL, 0, ordine.TypedItems.SAL)
        mis.TypedItems.RitAccPrecedente = If(ordine.IsNull.Acconto, 0, ordine.TypedItems.Acconto)
        Dim dataCP As Date = ds.TypedTables.Certificato.TypedRows(0).TypedItems.Data
        ' Ceiling for the line: ValoreOrdine + ValoreVariante − ValoreScorporo. Scavi gives 10000
        ' + 1000 − 500 = 10500; Getti gives 5000.
        Dim tetto As Double = ordine.TypedItems.ValoreOrdine + ordine.TypedItems.ValoreVariante - ordine.TypedItems.ValoreScorporo
        Dim produzione As Double = 0
        ' The SIL rows are sorted by date and summed while their date is before the first day of
        ' the month after the certificate's. A certificate of 15 April sums everything dated
        ' before 1 May, and the first row on or after it ends the loop.
        For Each sil As SILTypedRow In ds.TypedTables.SIL.Select("IDOrdine = " & IDOrdine, "Data")
            If sil.TypedItems.Data < DateSerial(dataCP.Year, dataCP.Month, 1).AddMonths(1) Then
                produzione += sil.TypedItems.Valore
            Else
                Exit For
            End If
        Next
        Dim macro As MacroOrdineTypedRow = ds.TypedTables.MacroOrdine.TypedRows(0)
        ' Production below the ceiling is scaled by the ratio of the line's own macro order: 3000
        ' × 0.9 = 2700 and 1000 × 0.9 = 900. Production at or above the ceiling is kept as it is.
        If produzione < tetto Then produzione *= CType(ds.TypedTables.MacroOrdine.Select("IDMacroOrdine = " & ordine.TypedItems.IDMacroOrdine)(0), MacroOrdineTypedRow).TypedItems.RapportoSALSIL
        mis.TypedItems.SALAttuale = produzione
        ' Advance withheld = SAL × Acconto / Totale of the first macro order row: 2700 × 1550 /
        ' 15500 = 270 and 900 → 90, 360 in all. A zero or null Totale makes this unusable.
        mis.TypedItems.RitAccAttuale = mis.TypedItems.SALAttuale * macro.TypedItems.Acconto / macro.TypedItems.Totale
        ' Guarantee = SAL / 100 × Garanzia: 2700 → 135 and 900 → 45, 180 in all.
        mis.TypedItems.RitGaranzia = mis.TypedItems.SALAttuale / 100 * macro.TypedItems.Garanzia

        ' The measure has to raise the line's SAL. A line with no SIL production before the
        ' cut-off gives 0 and fails here.
        Assert.True(mis.TypedItems.SALAttuale > mis.TypedItems.SALPrecedente)
        ' The order's descriptions and values are copied only for display in the certificate grid.
        mis.TypedItems.DescrizioneItem = ordine.TypedItems.DescrizioneItem
        mis.TypedItems.DescrizioneSubitem1 = ordine.TypedItems.DescrizioneSubitem1
        mis.TypedItems.ValoreOrdine = ordine.TypedItems.ValoreOrdine
        mis.TypedItems.ValoreVariante = ordine.TypedItems.ValoreVariante
        mis.TypedItems.ValoreScorporo = ordine.TypedItems.ValoreScorporo
        Return ds
    End Function

#End Region

    <Fact>
    Public Sub SilRowsPerOrderAndCreditAreSavedForTheirMonthAndCertificatesLockTheMeasuredOrder()
        ' Every test starts on a new archive, so counts over whole tables cover only what that
        ' test saved.
        Archivio.Nuovo()
        Dim id As Integer = Archivio.NuovoProgetto("Villette")
        NuovoOrdine(id)
        Dim IDSubitem1 As Integer = Attivita(id).TypedItems.IDSubitem1

        ' SILWindow for March: one row per order line, both new.
        Dim sysSIL As SILBusiness = ApriSIL(IDSubitem1, MARZO)
        ' Two order lines give two SIL rows, both Added at 0.
        Assert.Equal(2, sysSIL.Data.TypedTables.SIL.Rows.Count)
        Assert.Equal(FORNITORE, sysSIL.Data.TypedTables.SIL.TypedRows(0).TypedItems.Fornitore)
        Assert.False(SILBloccato(sysSIL.Data.TypedTables.SIL.TypedRows(0).TypedItems.IDOrdine, MARZO))
        SalvaSIL(sysSIL, 3000, 1000)
        ' 3000 + 1000 = 4000. The filter keeps the sum to rows tied to an order line.
        Assert.Equal(4000.0, CDbl(sysSIL.Data.TypedTables.SIL.Compute("SUM(Valore)", "IDOrdine IS NOT NULL")))

        ' Reopened, March shows the saved values and April only new rows at 0.
        Dim silMarzo As SILBusiness = ApriSIL(IDSubitem1, MARZO)
        ' After the save both March rows come back Unchanged, so ApriSIL added none.
        Assert.Equal(2, silMarzo.Data.TypedTables.SIL.Select("", "", DataViewRowState.Unchanged).Length)
        Assert.Equal(4000.0, CDbl(silMarzo.Data.TypedTables.SIL.Compute("SUM(Valore)", "IDOrdine IS NOT NULL")))
        Assert.Equal("12/A", silMarzo.Data.TypedTables.SIL.TypedRows(0).TypedItems.NumeroOrdine)
        ' April has no saved rows, so both lines get fresh Added rows and the month sums to 0.
        Dim silAprile As SILBusiness = ApriSIL(IDSubitem1, MARZO.AddMonths(1))
        Assert.Equal(2, silAprile.Data.TypedTables.SIL.Select("", "", DataViewRowState.Added).Length)
        Assert.Equal(0.0, CDbl(silAprile.Data.TypedTables.SIL.Compute("SUM(Valore)", "")))

        ' SILCreditoWindow for March: a row at 0, then the typed value; reloaded for March only.
        Dim sysCredito As New SILCreditoBusiness(New SILCreditoLoadByIDSubitem1AndDataDatasetParameter(IDSubitem1, MARZO))
        Assert.True(sysCredito.Fill(), Messaggio(sysCredito.DBException))
        Assert.Equal(1, sysCredito.Data.TypedTables.Subitem1.Rows.Count)
        Assert.Equal(0, sysCredito.Data.TypedTables.SILCredito.Rows.Count)
        ' A credit row is built at 0 as the window opens, and the typed value is set after
        ' Rows.Add, as the grid edit would.
        Dim credito As SILCreditoTypedRow = sysCredito.Data.TypedTables.SILCredito.NewRow
        credito.BeginEdit()
        credito.TypedItems.IDSubitem1 = IDSubitem1
        credito.SetNull.IDSubitem2()
        credito.TypedItems.Data = MARZO
        credito.TypedItems.Valore = 0
        credito.EndEdit()
        sysCredito.Data.TypedTables.SILCredito.Rows.Add(credito)
        sysCredito.Data.TypedTables.SILCredito.TypedRows(0).TypedItems.Valore = 1234.5
        Assert.True(sysCredito.Update(), Messaggio(sysCredito.DBException))
        Dim creditoMarzo As New SILCreditoBusiness(New SILCreditoLoadByIDSubitem1AndDataDatasetParameter(IDSubitem1, MARZO))
        Assert.True(creditoMarzo.Fill())
        Assert.Equal(1234.5, creditoMarzo.Data.TypedTables.SILCredito.TypedRows(0).TypedItems.Valore)
        ' The credit row is dated March, so an April load finds nothing.
        Dim creditoAprile As New SILCreditoBusiness(New SILCreditoLoadByIDSubitem1AndDataDatasetParameter(IDSubitem1, MARZO.AddMonths(1)))
        Assert.True(creditoAprile.Fill())
        Assert.Equal(0, creditoAprile.Data.TypedTables.SILCredito.Rows.Count)

        ' A certificate of 15 April measures the first line: its March and April SIL values lock,
        ' May's do not; the second line stays free.
        Dim primaRiga As Integer = silMarzo.Data.TypedTables.SIL.TypedRows(0).TypedItems.IDOrdine
        Dim secondaRiga As Integer = silMarzo.Data.TypedTables.SIL.TypedRows(1).TypedItems.IDOrdine
        NuovoCertificato(id, #4/15/2024#, 0, primaRiga)
        ' Cut-offs of 1 March and 1 April both precede the certificate's 15 April; 1 May comes
        ' after it. secondaRiga was not measured, so it stays free.
        Assert.True(SILBloccato(primaRiga, MARZO))
        Assert.True(SILBloccato(primaRiga, #4/30/2024#))
        Assert.False(SILBloccato(primaRiga, #5/1/2024#))
        Assert.False(SILBloccato(secondaRiga, MARZO))
    End Sub

    <Fact>
    Public Sub NewOrderWithTwoLinesAndStepsIsListedWithTotalsAndDeletedWithItsLines()
        Archivio.Nuovo()
        Dim id As Integer = Archivio.NuovoProgetto("Capannone")
        Dim IDMacroOrdine As Integer = NuovoOrdine(id)

        ' OrdineWindow(IDMacroOrdine, -1): header, both lines with their activity and spread.
        Dim sysOrdine As New OrdineBusiness(New OrdineLoadByIdMacroOrdineDatasetParameter(IDMacroOrdine))
        Assert.True(sysOrdine.Fill(), Messaggio(sysOrdine.DBException))
        Assert.Equal("12/A", sysOrdine.Data.TypedTables.MacroOrdine.TypedRows(0).TypedItems.NumeroOrdine)
        Assert.Equal(#2/20/2024#, sysOrdine.Data.TypedTables.MacroOrdine.TypedRows(0).TypedItems.DataOrdine)
        Assert.Equal(0.9, sysOrdine.Data.TypedTables.MacroOrdine.TypedRows(0).TypedItems.RapportoSALSIL)
        Assert.Equal(0, sysOrdine.Data.TypedTables.Certificato.Rows.Count)
        Dim scavi As OrdineTypedRow = sysOrdine.Data.TypedTables.Ordine.Select("Descrizione = 'Scavi'")(0)
        Dim sub1 As Subitem1TypedRow = Attivita(id)
        Assert.Equal(sub1.TypedItems.IDSubitem1, scavi.TypedItems.IDSubitem1)
        Assert.Equal(sub1.TypedItems.Descrizione, scavi.TypedItems.DescrizioneSubitem1)
        Assert.True(scavi.IsNull.IDSubitem2)
        ' Four spread steps of 2500 make 10000.
        Assert.Equal(10000.0, scavi.TypedItems.Distribuito)
        ' The steps are sorted by date, so the fourth is the last month of the spread.
        Dim fasi() As DataRow = sysOrdine.Data.TypedTables.AvanzamentoOrdine.Select("IDOrdine = " & scavi.TypedItems.IDOrdine, "Data")
        Assert.Equal(4, fasi.Length)
        Assert.Equal("Fase 4", CType(fasi(3), AvanzamentoOrdineTypedRow).TypedItems.Descrizione)
        Assert.Equal(#6/1/2024#, CType(fasi(3), AvanzamentoOrdineTypedRow).TypedItems.Data)
        Assert.Equal(5000.0, CType(sysOrdine.Data.TypedTables.Ordine.Select("Descrizione = 'Getti'")(0), OrdineTypedRow).TypedItems.Distribuito)

        ' ElencoOrdiniWindow: the macro order with its lines' totals (CaricaOrdini).
        Dim elenco As New OrdineBusiness(New OrdineLoadByIDProgettoDatasetParameter(id))
        Assert.True(elenco.Fill(), Messaggio(elenco.DBException))
        Assert.Equal("Capannone", elenco.Data.TypedTables.Progetto.TypedRows(0).TypedItems.Progetto)
        Dim filtro As String = "IDMacroOrdine = " & IDMacroOrdine
        Dim righe As OrdineTable = elenco.Data.TypedTables.Ordine
        ' The listing's sums run over the two lines of this macro order: 10000 + 5000, one variant
        ' of 1000, one cut-out of 500. MAX(Critica) is true because Scavi is critical.
        Assert.Equal(15000.0, CDbl(righe.Compute("SUM(ValoreOrdine)", filtro)))
        Assert.Equal(1000.0, CDbl(righe.Compute("SUM(ValoreVariante)", filtro)))
        Assert.Equal(500.0, CDbl(righe.Compute("SUM(ValoreScorporo)", filtro)))
        Assert.Equal(2, CInt(righe.Compute("MAX(MesiRitardo)", filtro)))
        Assert.True(CBool(righe.Compute("MAX(Critica)", filtro)))
        ' Header total 15000 + 1000 − 500 = 15500, the same Totale that divides the advance in
        ' NuovaMisura.
        Assert.Equal(15500.0, elenco.Data.TypedTables.MacroOrdine.TypedRows(0).TypedItems.Totale)

        ' btnElimina_Click: the macro order goes, and its lines and steps with it.
        elenco.Data.TypedTables.MacroOrdine.Select(filtro)(0).Delete()
        Assert.True(elenco.Update(), Messaggio(elenco.DBException))
        Assert.Equal(0, elenco.Data.TypedTables.MacroOrdine.Rows.Count)
        Assert.Equal(0, CInt(Archivio.Scalare("SELECT COUNT(*) FROM Ordine")))
        Assert.Equal(0, CInt(Archivio.Scalare("SELECT COUNT(*) FROM AvanzamentoOrdine")))
    End Sub

    <Fact>
    Public Sub FirstCertificateIsListedWithTotalsThenClosedAndDeleted()
        Archivio.Nuovo()
        Dim id As Integer = Archivio.NuovoProgetto("Scuola media")
        NuovoOrdine(id)
        ' March SIL of 3000 and 1000 on the two lines, then one certificate of 15 April measuring
        ' both, with a penalty of 100.
        Dim sysSIL As SILBusiness = ApriSIL(Attivita(id).TypedItems.IDSubitem1, MARZO)
        SalvaSIL(sysSIL, 3000, 1000)
        Dim IDCertificato As Integer = NuovoCertificato(id, #4/15/2024#, 100, sysSIL.Data.TypedTables.SIL.TypedRows(0).TypedItems.IDOrdine, sysSIL.Data.TypedTables.SIL.TypedRows(1).TypedItems.IDOrdine)

        ' ElencoCertificatiWindow: SAL 2700 + 900 (March SIL at 0.9), guarantee 5%, advance
        ' 1550/15500 of SAL, penalty 100.
        Dim elenco As New CertificatoBusiness(New CertificatoLoadByIDProgettoDatasetParameter(id))
        Assert.True(elenco.Fill(), Messaggio(elenco.DBException))
        Assert.Equal("Scuola media", elenco.Data.TypedTables.Progetto.TypedRows(0).TypedItems.Progetto)
        Dim cp As CertificatoTypedRow = elenco.Data.TypedTables.Certificato.TypedRows(0)
        Assert.Equal(IDCertificato, cp.TypedItems.IDCertificato)
        Assert.Equal(FORNITORE, cp.TypedItems.Fornitore)
        Assert.Equal(7, cp.TypedItems.Codice)
        Assert.Equal(#4/15/2024#, cp.TypedItems.Data)
        ' An open certificate is listed as "No"; after closing it reads "Sì".
        Assert.Equal("No", cp.TypedItems.strChiuso)
        ' SAL 2700 + 900 = 3600. Totals 3600 − 180 guarantee − 360 advance − 100 penalty = 2960.
        ' With no previous certificate, the current and overall totals match.
        Assert.Equal(3600.0, cp.TypedItems.SAL, 6)
        Assert.Equal(3600 - 180 - 360 - 100, cp.TypedItems.TotaleAttuale, 6)
        Assert.Equal(3600 - 180 - 360 - 100, cp.TypedItems.TotaleCertificato, 6)

        ' CertificatoWindow(-1, False, Nothing, 0, IDCertificato): the measured lines, then Completa.
        Dim sysCertificato As New CertificatoBusiness(New CertificatoLoadByIDCertificatoDatasetParameter(IDCertificato))
        Assert.True(sysCertificato.Fill(), Messaggio(sysCertificato.DBException))
        Dim IDMacroOrdine As Integer = sysCertificato.Data.TypedTables.MacroOrdine.TypedRows(0).TypedItems.IDMacroOrdine
        ' It is the macro order's latest certificate, so the window is not read-only.
        Dim sysCertPrec As New CertificatoBusiness(New CertificatoLoadByIDMacroOrdineDatasetParameter(IDMacroOrdine))
        Assert.True(sysCertPrec.Fill())
        ' The newest certificate by ID is this one, which is the condition for the window to allow
        ' editing.
        Assert.Equal(IDCertificato, CType(sysCertPrec.Data.TypedTables.Certificato.Select("", "IDCertificato DESC")(0), CertificatoTypedRow).TypedItems.IDCertificato)
        Assert.Equal(2, sysCertificato.Data.TypedTables.Misurato.Rows.Count)
        ' The larger measured line holds 2700, the 3000 of March scaled by 0.9.
        Assert.Equal(2700.0, CType(sysCertificato.Data.TypedTables.Misurato.Select("", "SALAttuale DESC")(0), MisuratoTypedRow).TypedItems.SALAttuale, 6)
        Assert.Equal(100.0, sysCertificato.Data.TypedTables.Certificato.TypedRows(0).TypedItems.PenaleAttuale)
        With sysCertificato.Data.TypedTables.Certificato.TypedRows(0)
            ' Closing is set before the edit that OK performs, and the penalty is rewritten with
            ' its saved value.
            .TypedItems.Chiuso = True
            .BeginEdit()
            .TypedItems.PenaleAttuale = 100
            .TypedItems.Detrazioni = 0
            .TypedItems.NoteDetrazioni = ""
            .EndEdit()
        End With
        Assert.True(sysCertificato.Update(), Messaggio(sysCertificato.DBException))

        ' NuovoCertificatoWindow now finds no open certificate and the next paper code is 8.
        Dim precedenti As New CertificatoBusiness(New CertificatoLoadByIDMacroOrdineDatasetParameter(IDMacroOrdine))
        Assert.True(precedenti.Fill())
        Assert.Equal(0, precedenti.Data.TypedTables.Certificato.Select("Chiuso = False").Length)
        ' The highest saved code is 7, so the next one offered is 8.
        Assert.Equal(8, CInt(precedenti.Data.TypedTables.Certificato.Compute("MAX(Codice)", "")) + 1)

        ' ElencoCertificatiWindow.btnElimina_Click: reloaded list, delete, Update.
        elenco.Data.Clear()
        Assert.True(elenco.Fill())
        Assert.Equal("Sì", elenco.Data.TypedTables.Certificato.TypedRows(0).TypedItems.strChiuso)
        elenco.Data.TypedTables.Certificato.Select("IDCertificato = " & IDCertificato)(0).Delete()
        Assert.True(elenco.Update(), Messaggio(elenco.DBException))
        ' Deleting the certificate also removes its measured rows from the archive.
        Assert.Equal(0, CInt(Archivio.Scalare("SELECT COUNT(*) FROM Certificato")))
        Assert.Equal(0, CInt(Archivio.Scalare("SELECT COUNT(*) FROM Misurato")))
    End Sub

    <Fact>
    Public Sub GanttTaskDatesColoursNotesDependencyAndHolidaysAreSavedAndReloaded()
        Archivio.Nuovo()
        Dim id As Integer = Archivio.NuovoProgetto("Palazzina")
        ' GanttLavoriControl.CaricamentoAttività
        Dim sysProgetto As ProgettoBusiness = Archivio.CaricaProgetto(id)
        Dim item As ItemTypedRow = sysProgetto.Data.TypedTables.Item.TypedRows(0)
        Dim fase As Subitem2TypedRow = sysProgetto.Data.TypedTables.Subitem2.TypedRows(0)

        ' TaskWindow OK on the sub-activity's task, with a PredecessoreWindow link from the macro
        ' activity (finish-to-start, 2 days), then SalvaTasksSuDatabase.
        sysProgetto.Data.TypedTables.Predecessore.Columns.Add(New DataColumn("Found", System.Type.GetType("System.Boolean")))
        fase.TypedItems.DataInizio = #4/2/2024#
        ' The end carries 23:59:59 to cover the last day. Durata 9 matches the weekdays from
        ' Tuesday 2 to Friday 12 April.
        fase.TypedItems.DataFine = New Date(2024, 4, 12, 23, 59, 59)
        fase.TypedItems.Durata = 9
        ' Colour components are read back as bytes, so they must stay between 0 and 255.
        fase.TypedItems.ColoreBarreR = 200
        fase.TypedItems.ColoreBarreG = 30
        fase.TypedItems.ColoreBarreB = 60
        fase.TypedItems.Notes = "Getto fondazioni"
        Dim legame As PredecessoreTypedRow = sysProgetto.Data.TypedTables.Predecessore.NewRow
        legame.BeginEdit()
        legame.TypedItems.IDSubitem2 = fase.TypedItems.IDSubitem2
        ' The predecessor is the Item. IDSubitem1Predecessore is never set, and the reload checks
        ' that it stays null.
        legame.TypedItems.IDItemPredecessore = item.TypedItems.IDItem
        legame.TypedItems.Ritardo = 2
        legame.TypedItems.Relazione = 0
        legame.Item("Found") = True
        legame.EndEdit()
        sysProgetto.Data.TypedTables.Predecessore.Rows.Add(legame)
        sysProgetto.Data.TypedTables.Predecessore.Columns.Remove("Found")
        Assert.True(sysProgetto.Update(), Messaggio(sysProgetto.DBException))

        ' CalendarioWindow on the same data: 25 April marked; ModificaFestiviWindow saves, then
        ' adds the weekends of 1-14 April; 7 April unmarked again; OK.
        Dim IDProgetto As Integer = sysProgetto.Data.TypedTables.Progetto.TypedRows(0).TypedItems.IDProgetto
        Dim festivo As FestivoTypedRow = sysProgetto.Data.TypedTables.Festivo.NewRow()
        festivo.TypedItems.Data = #4/25/2024#
        festivo.TypedItems.IDProgetto = IDProgetto
        sysProgetto.Data.TypedTables.Festivo.Rows.Add(festivo)
        ' 25 April is saved first on its own, as ModificaFestiviWindow does before adding
        ' weekends.
        Assert.True(sysProgetto.Update(BusinessLoadEnum.None, ""), Messaggio(sysProgetto.DBException))
        ' Days 1 to 14 April; the weekends among them are 6, 7, 13 and 14.
        For i As Integer = 0 To 13
            Dim giorno As Date = #4/1/2024#.AddDays(i)
            If giorno.DayOfWeek = DayOfWeek.Saturday OrElse giorno.DayOfWeek = DayOfWeek.Sunday Then
                ' The date goes into the filter as a #MM/dd/yyyy# literal. Only current rows are
                ' checked, so a day already marked is not added twice.
                If sysProgetto.Data.TypedTables.Festivo.Select("Data=#" & giorno.ToString("MM/dd/yyyy") & "#", "", DataViewRowState.CurrentRows).Length = 0 Then
                    Dim nuovo As FestivoTypedRow = sysProgetto.Data.TypedTables.Festivo.NewRow
                    nuovo.TypedItems.IDProgetto = IDProgetto
                    nuovo.TypedItems.Data = giorno
                    sysProgetto.Data.TypedTables.Festivo.Rows.Add(nuovo)
                End If
            End If
        Next
        ' 7 April is unmarked before the final save, so only 6, 13 and 14 April join 25 April.
        sysProgetto.Data.TypedTables.Festivo.Select("Data=#04/07/2024#")(0).Delete()
        Assert.True(sysProgetto.Update(), Messaggio(sysProgetto.DBException))

        ' Reloaded as the Gantt does.
        Dim ricaricato As ProgettoDataSet = Archivio.CaricaProgetto(id).Data
        ' The task is found again by its key in the reloaded set, not by position.
        Dim faseLetta As Subitem2TypedRow = ricaricato.TypedTables.Subitem2.FindByIDSubitem2(fase.TypedItems.IDSubitem2)
        Assert.Equal(#4/2/2024#, faseLetta.TypedItems.DataInizio)
        Assert.Equal(New Date(2024, 4, 12, 23, 59, 59), faseLetta.TypedItems.DataFine)
        Assert.Equal(9, faseLetta.TypedItems.Durata)
        Assert.Equal(CByte(200), faseLetta.TypedItems.ColoreBarreR)
        Assert.Equal(CByte(60), faseLetta.TypedItems.ColoreBarreB)
        Assert.Equal("Getto fondazioni", faseLetta.TypedItems.Notes)
        Dim legami() As DataRow = ricaricato.TypedTables.Predecessore.Select("IDSubitem2 = " & fase.TypedItems.IDSubitem2)
        Assert.Single(legami)
        Dim legameLetto As PredecessoreTypedRow = CType(legami(0), PredecessoreTypedRow)
        Assert.Equal(item.TypedItems.IDItem, legameLetto.TypedItems.IDItemPredecessore)
        Assert.True(legameLetto.IsNull.IDSubitem1Predecessore)
        Assert.Equal(2, legameLetto.TypedItems.Ritardo)
        Assert.Equal(0, legameLetto.TypedItems.Relazione)
        Dim giorni As New List(Of Date)
        ' Sorted by date, so the expected array lists 6, 13, 14 and 25 April in that order.
        For Each f As FestivoTypedRow In ricaricato.TypedTables.Festivo.Select("", "Data")
            giorni.Add(f.TypedItems.Data)
        Next
        Assert.Equal(New Date() {#4/6/2024#, #4/13/2024#, #4/14/2024#, #4/25/2024#}, giorni.ToArray())
    End Sub

    <Fact>
    Public Sub MissingProjectLoadsEmptyAndAnOrderForItFailsWithDBException()
        Archivio.Nuovo()
        ' GanttLavoriControl.CaricamentoAttività on a project that is not there: Fill succeeds
        ' with no Progetto row, which is what the control checks before building tasks.
        Dim assente As New ProgettoBusiness(New ProgettoLoadByIDProgettoDatasetParameter(999))
        ' Loading a missing project is not an error: Fill reports success, records no exception
        ' and returns no Progetto row.
        Assert.True(assente.Fill())
        Assert.Null(assente.DBException)
        Assert.Equal(0, assente.Data.TypedTables.Progetto.Rows.Count)

        ' OrdineWindow(-1, 999): the header row names a project the archive lacks, so OK's
        ' Update fails on the foreign key and the screen shows DBException.
        Dim sysOrdine As New OrdineBusiness(New OrdineLoadNuovoDatasetParameter(999))
        Assert.True(sysOrdine.Fill())
        Assert.Equal(0, sysOrdine.Data.TypedTables.Progetto.Rows.Count)
        Dim drMacroOrdine As MacroOrdineTypedRow = sysOrdine.Data.TypedTables.MacroOrdine.NewRow
        drMacroOrdine.TypedItems.IDProgetto = 999
        drMacroOrdine.TypedItems.DataOrdine = #2/20/2024#
        drMacroOrdine.TypedItems.MesiPagamento = 0
        drMacroOrdine.TypedItems.Acconto = 0
        drMacroOrdine.TypedItems.Garanzia = 0
        drMacroOrdine.TypedItems.RapportoSALSIL = 1
        drMacroOrdine.TypedItems.NumeroOrdine = "1"
        drMacroOrdine.TypedItems.Fornitore = FORNITORE
        sysOrdine.Data.TypedTables.MacroOrdine.Rows.Add(drMacroOrdine)
        ' The save fails and records the exception, and the count shows no header row reached the
        ' archive.
        Assert.False(sysOrdine.Update())
        Assert.NotNull(sysOrdine.DBException)
        Assert.Equal(0, CInt(Archivio.Scalare("SELECT COUNT(*) FROM MacroOrdine")))
    End Sub

End Class
