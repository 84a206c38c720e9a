' Draws cost and performance charts on the Grafico chart control for a project held in a
' LavoriFinanziarioDataSet, and builds the same monthly figures as a text table. Setting
' Datasource runs Databind, which picks a default chart from IsPianoFinanziario and calls
' CreaGrafico. Each chart button stores its choice in _TipoChart and calls CreaGrafico again,
' which clears the chart and dispatches to one Crea builder. The builders and CreaDataTableExcel
' step month by month from the first day of the InizioLavori month up to, but not including,
' Consegna. For each month they match Budget, SIL and OSM rows dated exactly on that month start
' and add them to running totals; CPI and SPI are ratios of those totals.
Imports System.Windows.Controls
Imports System.Windows.Media
Imports Swordfish.WPF.Charts
Imports TorreNex.Data

Partial Public Class GraficoWindow

    ''' <summary>
    ''' Dataset every chart and the export read from; the date properties and builders assume it has
    ''' been set.
    ''' </summary>
    Private _Data As LavoriFinanziarioDataSet
    ''' <summary>
    ''' Chooses which button panel is shown and whether Databind starts on the EcoFin chart or the
    ''' AnalisiCosti chart.
    ''' </summary>
    Private _IsPianoFinanziario As Boolean = False
    ''' <summary>
    ''' The chart CreaGrafico builds next; it is written by the button handlers and by Databind and
    ''' read only by CreaGrafico.
    ''' </summary>
    Private _TipoChart As ChartEnum

    ''' <summary>
    ''' Each chart button follows the same two steps: record the choice, then rebuild, so the choice
    ''' also survives a later rebuild.
    ''' </summary>
    Private Sub btnAnalisiCosti_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btnAnalisiCosti.Click
        _TipoChart = ChartEnum.AnalisiCosti
        CreaGrafico()
    End Sub

    Private Sub btnProduzioneMensile_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btnProduzioneMensile.Click
        _TipoChart = ChartEnum.ProduzioneMensile
        CreaGrafico()
    End Sub

    Private Sub btnPerformanceIndex_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btnPerformanceIndex.Click
        _TipoChart = ChartEnum.PerfomanceIndex
        CreaGrafico()
    End Sub

    Private Sub btnEcoFin_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btnEcoFin.Click
        _TipoChart = ChartEnum.EcoFin
        CreaGrafico()
    End Sub

    Private Sub btnCashFlowP_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btnCashFlowP.Click
        _TipoChart = ChartEnum.CashFlowP
        CreaGrafico()
    End Sub

    Private Sub btnCashFlowE_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btnCashFlowE.Click
        _TipoChart = ChartEnum.CashFlowE
        CreaGrafico()
    End Sub

    ''' <summary>
    ''' One handler serves both print buttons and prints only the Grafico visual, not the whole
    ''' window; cancelling the dialog prints nothing.
    ''' </summary>
    Private Sub btnStampa_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btnStampa.Click, btnStampa2.Click
        Dim dlgStampa As New PrintDialog()
        If dlgStampa.ShowDialog() Then
            dlgStampa.PrintVisual(Grafico, "Grafico")
        End If
    End Sub

    ''' <summary>
    ''' Assigning a dataset immediately redraws through Databind, so IsPianoFinanziario should be
    ''' set first if the default chart must follow it.
    ''' </summary>
    Public Property Datasource() As LavoriFinanziarioDataSet
        Get
            Return _Data
        End Get
        Set(value As LavoriFinanziarioDataSet)
            _Data = value
            Databind()
        End Set
    End Property

    ''' <summary>
    ''' Besides storing the flag, switches which of the two button panels is visible; exactly one of
    ''' pnlFinanziario and pnlLavori is Visible after each assignment.
    ''' </summary>
    Public Property IsPianoFinanziario() As Boolean
        Get
            Return _IsPianoFinanziario
        End Get
        Set(value As Boolean)
            _IsPianoFinanziario = value
            ' IIf returns Object, so the result is cast back to Visibility before assignment.
            pnlFinanziario.Visibility = CType(IIf(value, System.Windows.Visibility.Visible, System.Windows.Visibility.Collapsed), System.Windows.Visibility)
            pnlLavori.Visibility = CType(IIf(Not value, System.Windows.Visibility.Visible, System.Windows.Visibility.Collapsed), System.Windows.Visibility)
        End Set
    End Property

    ''' <summary>
    ''' Start date of the project, read from the first Progetto row; when the table is empty or
    ''' InizioLavori is null it is the default Date value.
    ''' </summary>
    Private ReadOnly Property DataInizio() As Date
        Get
            ' The row count is tested first and AndAlso short-circuits, so TypedRows(0) is never
            ' touched on an empty table.
            If Datasource.TypedTables.Progetto.Rows.Count > 0 AndAlso Not _Data.TypedTables.Progetto.TypedRows(0).IsNull.InizioLavori Then
                Return _Data.TypedTables.Progetto.TypedRows(0).TypedItems.InizioLavori
            Else
                Return New Date
            End If
        End Get
    End Property

    ''' <summary>
    ''' End date of the month loops, from Consegna on the first Progetto row, with the default Date
    ''' value on an empty table or null column; in that case no month is earlier than it and every
    ''' loop runs zero times.
    ''' </summary>
    Private ReadOnly Property DataFine() As Date
        Get
            If Datasource.TypedTables.Progetto.Rows.Count > 0 AndAlso Not _Data.TypedTables.Progetto.TypedRows(0).IsNull.Consegna Then
                Return _Data.TypedTables.Progetto.TypedRows(0).TypedItems.Consegna
            Else
                Return New Date
            End If
        End Get
    End Property

    ''' <summary>
    ''' Date of the cyan control line in the charts, from DataControllo on the first Progetto row,
    ''' or the default Date value when it is missing.
    ''' </summary>
    Private ReadOnly Property DataControllo() As Date
        Get
            If Datasource.TypedTables.Progetto.Rows.Count > 0 AndAlso Not _Data.TypedTables.Progetto.TypedRows(0).IsNull.DataControllo Then
                Return _Data.TypedTables.Progetto.TypedRows(0).TypedItems.DataControllo
            Else
                Return New Date
            End If
        End Get
    End Property

    ''' <summary>
    ''' Does nothing while the dataset is Nothing; otherwise it resets the chart choice to the
    ''' default for the current mode and redraws.
    ''' </summary>
    Private Sub Databind()
        If Datasource IsNot Nothing Then
            ' The default depends on the flag at the moment Datasource is assigned; changing
            ' IsPianoFinanziario afterwards does not rebuild the chart.
            If IsPianoFinanziario Then
                _TipoChart = ChartEnum.EcoFin
            Else
                _TipoChart = ChartEnum.AnalisiCosti
            End If
            CreaGrafico()
        End If
    End Sub

    ''' <summary>
    ''' Returns five rows (BCWS, BCWP, ACWP, CPI, SPI) with one column per month plus the Indice
    ''' label column. Each cell holds a cumulative value already formatted as text.
    ''' </summary>
    Public Function CreaDataTableExcel() As System.Data.DataTable
        Dim dt As New System.Data.DataTable
        ' Every column is String because the cells receive preformatted numbers, not raw decimals.
        dt.Columns.Add("Indice", System.Type.GetType("System.String"))

        ' Moves back to day 1 of the start month: a start on day 17 gives AddDays(-16), landing on
        ' day 1 of the same month.
        Dim DataInizioMese As Date = DataInizio.AddDays(0 - DataInizio.Day + 1)
        Dim DataCorrente As Date = DataInizioMese

        ' maxCorr counts months; every month date is recomputed as
        ' DataInizioMese.AddMonths(maxCorr), so each stays on day 1.
        Dim maxCorr As Integer = 0
        ' The test is strict: with a start in month M and an end in the middle of month M+2 there
        ' are three columns (M, M+1, M+2), but an end on day 1 of M+2 gives only two.
        While DataCorrente < DataFine
            ' Column names use dd/MM/yyyy, and every later row writes its cells with the same
            ' format string, so the keys must stay identical.
            dt.Columns.Add(String.Format("{0:dd/MM/yyyy}", DataCorrente), System.Type.GetType("System.String"))
            maxCorr = maxCorr + 1
            DataCorrente = DataInizioMese.AddMonths(maxCorr)
        End While

        ' BCWS row: running total of Budget.Valore up to each month.
        Dim r1 As System.Data.DataRow = dt.NewRow
        r1("Indice") = "BCWS"
        Dim BCWS As Decimal = 0
        DataCorrente = DataInizioMese

        maxCorr = 0
        While DataCorrente < DataFine
            ' The filter is an equality on the date, so only Budget rows whose Giorno is exactly
            ' the first of the month are counted. The DataTable expression syntax expects the
            ' #MM/dd/yyyy# form inside the hashes.
            Dim filtro As String = "Giorno=#" & String.Format("{0:MM/dd/yyyy}", DataCorrente) & "#"
            ' Compute returns DBNull when no row matches, which the next line turns into 0 so the
            ' running total carries over unchanged.
            Dim x As Object = Datasource.TypedTables.Budget.Compute("sum(Valore)", filtro)
            BCWS = BCWS + IIf(IsDBNull(x), 0, x)

            ' Example: monthly budgets of 1000, 0 and 500 give the cells 1,000, 1,000 and 1,500;
            ' the #,##0 format drops decimals.
            r1(String.Format("{0:dd/MM/yyyy}", DataCorrente)) = BCWS.ToString("#,##0")

            maxCorr = maxCorr + 1
            DataCorrente = DataInizioMese.AddMonths(maxCorr)
        End While
        dt.Rows.Add(r1)

        ' BCWP row: running total of ValoreSil from ViewSpalmaturaSILInterno, matched on the Data
        ' column rather than Giorno.
        Dim r2 As System.Data.DataRow = dt.NewRow
        r2("Indice") = "BCWP"
        DataCorrente = DataInizioMese

        maxCorr = 0
        Dim BCWP As Decimal = 0
        While DataCorrente < DataFine
            Dim filtro As String = "Data=#" & String.Format("{0:MM/dd/yyyy}", DataCorrente) & "#"
            Dim x As Object = Datasource.TypedTables.ViewSpalmaturaSILInterno.Compute("sum(ValoreSil)", filtro)
            BCWP = BCWP + IIf(IsDBNull(x), 0, x)

            r2(String.Format("{0:dd/MM/yyyy}", DataCorrente)) = BCWP.ToString("#,##0")

            maxCorr = maxCorr + 1
            DataCorrente = DataInizioMese.AddMonths(maxCorr)
        End While
        dt.Rows.Add(r2)

        ' ACWP row: running actual cost built from external SIL and OSM entries for each line of
        ' ViewListTotali.
        Dim r3 As System.Data.DataRow = dt.NewRow
        r3("Indice") = "ACWP"
        DataCorrente = DataInizioMese
        maxCorr = 0

        ' x2 is declared outside the month loop and never reset, so each cell is cumulative from
        ' the first month.
        Dim x2 As Decimal = 0
        ' Unlike the date properties, this requires at least one Progetto row; Rows(0) on an empty
        ' table throws.
        Dim MyProgetto As ProgettoTypedRow = Datasource.TypedTables.Progetto.Rows(0)
        Dim KOreStandardLavoro As Double = MyProgetto.TypedItems.KCalcoloOreStandard
        Dim MODOreStandardLavoro As Double = MyProgetto.TypedItems.ModCalcoloOreStandard
        Dim CuOreStandardLavoro As Double = MyProgetto.TypedItems.CUModCalcoloOreStandard

        While DataCorrente < DataFine
            Dim ModPercentualeConsiderata As Double
            Dim CUMOD As Double
            Dim KoreStandard As Double
            ' All ViewListTotali rows are scanned again for every month, so the cost grows with
            ' months times rows, and each pass runs several Select calls.
            For Each r As ViewListTotaliTypedRow In Datasource.TypedTables.ViewListTotali.Rows
                KoreStandard = KOreStandardLavoro
                ModPercentualeConsiderata = MODOreStandardLavoro
                CUMOD = CuOreStandardLavoro
                Dim filtro2 As String = ""
                ' Rows with IDSubitem1 not greater than 0 leave filtro2 empty and contribute
                ' nothing to the month.
                If r.TypedItems.IDSubitem1 > 0 Then
                    If r.TypedItems.IdSubItem2 > 0 Then
                        ' Select(...)(0) needs a matching Subitem2 row; if none exists, indexing
                        ' the empty result throws.
                        Dim mySubitem2 As Subitem2TypedRow = Datasource.TypedTables.Subitem2.Select("IDSubitem2=" & r.TypedItems.IdSubItem2)(0)
                        If Not mySubitem2.IsNull.KCalcoloOreStandard Then KoreStandard = mySubitem2.TypedItems.KCalcoloOreStandard
                        If Not mySubitem2.IsNull.ModCalcoloOreStandard Then ModPercentualeConsiderata = mySubitem2.TypedItems.ModCalcoloOreStandard
                        If Not mySubitem2.IsNull.CUModCalcoloOreStandard Then CUMOD = mySubitem2.TypedItems.CUModCalcoloOreStandard
                        ' When a second-level id exists the match is on IDSubitem2 alone plus the
                        ' month date.
                        filtro2 = "IDSubitem2=" & r.TypedItems.IdSubItem2 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", DataCorrente) & "#"
                    Else
                        Dim mySubitem1 As Subitem1TypedRow = Datasource.TypedTables.Subitem1.Select("IDSubitem1=" & r.TypedItems.IDSubitem1)(0)
                        If Not mySubitem1.IsNull.KCalcoloOreStandard Then KoreStandard = mySubitem1.TypedItems.KCalcoloOreStandard
                        If Not mySubitem1.IsNull.ModCalcoloOreStandard Then ModPercentualeConsiderata = mySubitem1.TypedItems.ModCalcoloOreStandard
                        If Not mySubitem1.IsNull.CUModCalcoloOreStandard Then CUMOD = mySubitem1.TypedItems.CUModCalcoloOreStandard
                        ' Without a second-level id only rows with a null IDSubitem2 match, so a
                        ' first-level total does not also pick up the rows of its sub-items.
                        filtro2 = "IDSubitem1=" & r.TypedItems.IDSubitem1 & " AND IDSubitem2 IS NULL AND Data=#" & String.Format("{0:MM/dd/yyyy}", DataCorrente) & "#"
                    End If
                End If
                ' Only the first matching external SIL row is added; any further row for the same
                ' item and month is ignored.
                If filtro2 <> "" AndAlso Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(filtro2).Count > 0 Then
                    x2 += CType(Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(filtro2)(0), ViewSpalmaturaSILSoloEsternoTypedRow).TypedItems.ValoreSIL
                End If
                ' From the first matching OSM row the personnel, machine and material costs are
                ' all added to the running total.
                If filtro2 <> "" AndAlso Datasource.TypedTables.OSM.Select(filtro2).Count > 0 Then
                    x2 += CType(Datasource.TypedTables.OSM.Select(filtro2)(0), OSMTypedRow).TypedItems.ACWPPersonale
                    x2 += CType(Datasource.TypedTables.OSM.Select(filtro2)(0), OSMTypedRow).TypedItems.ACWPMacchine()
                    x2 += CType(Datasource.TypedTables.OSM.Select(filtro2)(0), OSMTypedRow).TypedItems.ACWPMateriali()
                End If

            Next

            ' The cell holds the total after every ViewListTotali row for this month has been
            ' added.
            r3(String.Format("{0:dd/MM/yyyy}", DataCorrente)) = x2.ToString("#,##0")

            maxCorr = maxCorr + 1
            DataCorrente = DataInizioMese.AddMonths(maxCorr)
        End While
        dt.Rows.Add(r3)


        ' CPI row: cumulative internal SIL divided by cumulative actual cost, built with the same
        ' per-item matching as the ACWP row.
        Dim r4 As System.Data.DataRow = dt.NewRow
        r4("Indice") = "CPI"
        ' The Progetto row is read again with its own variables, so this block does not depend on
        ' values from the ACWP block.
        Dim MyProgetto2 As ProgettoTypedRow = Datasource.TypedTables.Progetto.Rows(0)
        Dim KOreStandardLavoro2 As Double = MyProgetto2.TypedItems.KCalcoloOreStandard
        Dim MODOreStandardLavoro2 As Double = MyProgetto2.TypedItems.ModCalcoloOreStandard
        Dim CuOreStandardLavoro2 As Double = MyProgetto2.TypedItems.CUModCalcoloOreStandard

        DataCorrente = DataInizioMese
        maxCorr = 0
        ' CPIB and cpid start at 0 once and grow across months, which makes each cell a to-date
        ' ratio rather than a monthly one.
        Dim CPIB As Decimal = 0
        Dim CPI As Decimal = 0
        Dim cpid As Decimal = 0
        While DataCorrente < DataFine
            Dim ACWPH As Double = 0
            Dim ModPercentualeConsiderata As Double
            Dim CUMOD As Double
            Dim KoreStandard As Double
            Dim filtro As String = ""
            filtro = "Data=#" & String.Format("{0:MM/dd/yyyy}", DataCorrente) & "#"
            ' Sums every internal SIL row dated on this month start, the same total that BCWP
            ' accumulates.
            For Each r As ViewSpalmaturaSILInternoTypedRow In Datasource.TypedTables.ViewSpalmaturaSILInterno.Select(filtro)
                CPIB = CPIB + r.TypedItems.ValoreSIL
            Next
            ' ACWPH starts at 0 for each month and collects only this month's cost, which is then
            ' added into cpid.
            For Each r As ViewListTotaliTypedRow In Datasource.TypedTables.ViewListTotali.Rows
                KoreStandard = KOreStandardLavoro2
                ModPercentualeConsiderata = MODOreStandardLavoro2
                CUMOD = CuOreStandardLavoro2
                Dim filtro2 As String = ""
                If r.TypedItems.IDSubitem1 > 0 Then
                    If r.TypedItems.IdSubItem2 > 0 Then
                        Dim mySubitem2 As Subitem2TypedRow = Datasource.TypedTables.Subitem2.Select("IDSubitem2=" & r.TypedItems.IdSubItem2)(0)
                        If Not mySubitem2.IsNull.KCalcoloOreStandard Then KoreStandard = mySubitem2.TypedItems.KCalcoloOreStandard
                        If Not mySubitem2.IsNull.ModCalcoloOreStandard Then ModPercentualeConsiderata = mySubitem2.TypedItems.ModCalcoloOreStandard
                        If Not mySubitem2.IsNull.CUModCalcoloOreStandard Then CUMOD = mySubitem2.TypedItems.CUModCalcoloOreStandard
                        filtro2 = "IDSubitem2=" & r.TypedItems.IdSubItem2 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", DataCorrente) & "#"
                    Else
                        Dim mySubitem1 As Subitem1TypedRow = Datasource.TypedTables.Subitem1.Select("IDSubitem1=" & r.TypedItems.IDSubitem1)(0)
                        If Not mySubitem1.IsNull.KCalcoloOreStandard Then KoreStandard = mySubitem1.TypedItems.KCalcoloOreStandard
                        If Not mySubitem1.IsNull.ModCalcoloOreStandard Then ModPercentualeConsiderata = mySubitem1.TypedItems.ModCalcoloOreStandard
                        If Not mySubitem1.IsNull.CUModCalcoloOreStandard Then CUMOD = mySubitem1.TypedItems.CUModCalcoloOreStandard
                        filtro2 = "IDSubitem1=" & r.TypedItems.IDSubitem1 & " AND IDSubitem2 IS NULL AND Data=#" & String.Format("{0:MM/dd/yyyy}", DataCorrente) & "#"
                    End If
                End If
                If filtro2 <> "" AndAlso Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(filtro2).Count > 0 Then
                    ACWPH = ACWPH + CType(Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(filtro2)(0), ViewSpalmaturaSILSoloEsternoTypedRow).TypedItems.ValoreSIL
                End If
                If filtro2 <> "" AndAlso Datasource.TypedTables.OSM.Select(filtro2).Count > 0 Then
                    ACWPH = ACWPH + CType(Datasource.TypedTables.OSM.Select(filtro2)(0), OSMTypedRow).TypedItems.ACWPPersonale
                    ACWPH = ACWPH + CType(Datasource.TypedTables.OSM.Select(filtro2)(0), OSMTypedRow).TypedItems.ACWPMacchine
                    ACWPH = ACWPH + CType(Datasource.TypedTables.OSM.Select(filtro2)(0), OSMTypedRow).TypedItems.ACWPMateriali()
                End If

            Next
            ' cpid accumulates actual cost and CPIB the internal SIL value, and neither is
            ' reset between months, so the index is cumulative: 120 of SIL against 100 of
            ' actual cost gives 1.2.
            cpid = cpid + ACWPH
            Dim varCPI As Object
            If cpid = 0 Then
                varCPI = 0
            Else
                varCPI = CPIB / cpid
            End If

            ' The quotient is Decimal, so the IIf yields it unchanged and the Object is converted
            ' back to Decimal.
            CPI = IIf(IsDBNull(varCPI), 0, varCPI)

            ' #,##0.## keeps up to two decimals: 1.2 prints as 1.2 and 1.234 prints as 1.23.
            r4(String.Format("{0:dd/MM/yyyy}", DataCorrente)) = CPI.ToString("#,##0.##")

            maxCorr = maxCorr + 1
            DataCorrente = DataInizioMese.AddMonths(maxCorr)
        End While
        dt.Rows.Add(r4)

        ' SPI row: cumulative internal SIL over cumulative Budget, both summed row by row rather
        ' than with Compute.
        Dim r5 As System.Data.DataRow = dt.NewRow
        r5("Indice") = "SPI"

        DataCorrente = DataInizioMese
        maxCorr = 0
        Dim BCWPCumulato As Decimal = 0
        Dim BCWSCumulato As Decimal = 0
        Dim SPI As Decimal = 0


        While DataCorrente < DataFine
            Dim filtro As String = ""
            filtro = "Data=#" & String.Format("{0:MM/dd/yyyy}", DataCorrente) & "#"
            For Each r As ViewSpalmaturaSILInternoTypedRow In Datasource.TypedTables.ViewSpalmaturaSILInterno.Select(filtro)
                BCWPCumulato = BCWPCumulato + r.TypedItems.ValoreSIL
            Next
            filtro = "Giorno=#" & String.Format("{0:MM/dd/yyyy}", DataCorrente) & "#"
            ' The Budget filter uses Giorno, matching the BCWS row, while the SIL filter above
            ' uses Data.
            For Each r As BudgetTypedRow In Datasource.TypedTables.Budget.Select(filtro)
                BCWSCumulato = BCWSCumulato + r.TypedItems.Valore
            Next
            Dim varSPI As Object
            ' BCWPCumulato is the cumulative internal SIL and BCWSCumulato the cumulative Budget;
            ' the cell shows BCWPCumulato divided by BCWSCumulato, for example 120 over 150 gives
            ' 0.8. While no Budget has been spread the cell is 0 rather than a division by
            ' zero.
            If BCWSCumulato = 0 Then
                varSPI = 0
            Else
                varSPI = BCWPCumulato / BCWSCumulato
            End If

            SPI = IIf(IsDBNull(varSPI), 0, varSPI)

            ' Same two-decimal format as the CPI row, so both index rows read alike.
            r5(String.Format("{0:dd/MM/yyyy}", DataCorrente)) = SPI.ToString("#,##0.##")

            maxCorr = maxCorr + 1
            DataCorrente = DataInizioMese.AddMonths(maxCorr)
        End While
        dt.Rows.Add(r5)
        ' Rows are added in the order BCWS, BCWP, ACWP, CPI, SPI, and that order is the order a
        ' reader of the table sees.
        Return dt
    End Function


    ''' <summary>
    ''' Multiplies by K, by 100 and by CuMod, then divides by ModPer, which reverses
    ''' CalcoloOSMDaSIL. Example: OSM 2, K 1.5, CuMod 30, ModPer 50 gives 2*1.5*100*30/50 = 180.
    ''' </summary>
    Private Function CalcoloACWP(ByVal OSM As Double, ByVal K As Double, ByVal ModPer As Double, ByVal CuMod As Double) As Double
        Return OSM * K * 100 * CuMod / ModPer
    End Function

    ''' <summary>
    ''' Clears the chart, sets its title and calls the one builder chosen by _TipoChart; a value
    ''' matching no Case leaves the chart empty with its previous title.
    ''' </summary>
    Private Sub CreaGrafico()
        ' The builders only add primitives, so this clear is what stops a new chart from piling
        ' onto the previous one.
        Me.Grafico.Primitives.Clear()
        Select Case _TipoChart
            Case ChartEnum.AnalisiCosti
                Me.Grafico.Title = "Varianze"
                CreaAnalisiCosti()
            Case ChartEnum.PerfomanceIndex
                Me.Grafico.Title = "Performance Index"
                CreaPerformanceIndex()
            Case ChartEnum.ProduzioneMensile
                Me.Grafico.Title = "Produzione Mensile"
                CreaProduzioneMensile()
            Case ChartEnum.EcoFin
                Me.Grafico.Title = "Eco / Fin"
                CreaFinProgress()
            Case ChartEnum.CashFlowE
                Me.Grafico.Title = "Cash Flow E"
                CreaCashFlowE()
            Case ChartEnum.CashFlowP
                Me.Grafico.Title = "Cash Flow P"
                CreaCashFlowP()
        End Select
    End Sub

    ''' <summary>
    ''' Plots the running BCWS, BCWP and ACWP totals against a month index and adds a vertical line
    ''' at DataControllo. The x value 0 is the start month.
    ''' </summary>
    Public Sub CreaAnalisiCosti()
        Dim ymax As Double = 0
        ' Same day-1 alignment as in CreaDataTableExcel, so the point at x = n is the month n
        ' months after the start month.
        Dim DataInizioTmp As Date = DataInizio.AddDays(0 - DataInizio.Day + 1)

        'Preparo la serie BCWS
        Dim BCWSSerie As New Swordfish.WPF.Charts.ChartPrimitive()
        With BCWSSerie
            .Color = Colors.Red
            .ShowInLegend = True
            .Label = "BCWS"
            Dim DataCorrente As Date = DataInizioTmp
            Dim BCWS As Decimal = 0
            Dim maxCorr As Integer = 0
            ' The three series use the same loop bounds, so they all have the same number of
            ' points and share the x values.
            While DataCorrente < DataFine
                Dim filtro As String = "Giorno=#" & String.Format("{0:MM/dd/yyyy}", DataCorrente) & "#"
                Dim x As Object = Datasource.TypedTables.Budget.Compute("sum(Valore)", filtro)
                BCWS = BCWS + IIf(IsDBNull(x), 0, x)
                ' ymax follows the running totals so the control line later reaches the top of
                ' the tallest series.
                If BCWS > ymax Then ymax = BCWS
                ' x is the month index and y is the running budget to date, so the red line never
                ' falls as long as budgets are non-negative.
                .AddPoint(maxCorr, BCWS)

                maxCorr = maxCorr + 1
                DataCorrente = DataInizioTmp.AddMonths(maxCorr)
            End While
        End With

        Me.Grafico.Primitives.Add(BCWSSerie)

        'Preparo la serie BCWP
        Dim BCWPSerie As New Swordfish.WPF.Charts.ChartPrimitive()
        With BCWPSerie
            .Color = Colors.Green
            .ShowInLegend = True
            .Label = "BCWP"
            Dim DataCorrente As Date = DataInizioTmp
            Dim BCWP As Decimal = 0
            Dim maxCorr As Integer = 0
            While DataCorrente < DataFine
                Dim filtro As String = "Data=#" & String.Format("{0:MM/dd/yyyy}", DataCorrente) & "#"
                ' Compute yields DBNull for a month with no internal SIL, which adds 0 and repeats
                ' the previous height.
                Dim x As Object = Datasource.TypedTables.ViewSpalmaturaSILInterno.Compute("sum(ValoreSil)", filtro)
                BCWP = BCWP + IIf(IsDBNull(x), 0, x)
                If BCWP > ymax Then ymax = BCWP
                .AddPoint(maxCorr, BCWP)

                maxCorr = maxCorr + 1
                DataCorrente = DataInizioTmp.AddMonths(maxCorr)
            End While
        End With

        Me.Grafico.Primitives.Add(BCWPSerie)

        'Preparo la serie ACWP
        Dim ACWPSerie As New Swordfish.WPF.Charts.ChartPrimitive()
        With ACWPSerie
            .Color = Colors.Blue
            .ShowInLegend = True
            .Label = "ACWP"
            Dim DataCorrente As Date = DataInizioTmp
            Dim ACWPB As Decimal = 0
            Dim maxCorr As Integer = 0
            ' Needs a Progetto row just like the export, because Rows(0) is read without a count
            ' check.
            Dim MyProgetto As ProgettoTypedRow = Datasource.TypedTables.Progetto.Rows(0)
            Dim KOreStandardLavoro As Double = MyProgetto.TypedItems.KCalcoloOreStandard
            Dim MODOreStandardLavoro As Double = MyProgetto.TypedItems.ModCalcoloOreStandard
            Dim CuOreStandardLavoro As Double = MyProgetto.TypedItems.CUModCalcoloOreStandard
            While DataCorrente < DataFine
                Dim ModPercentualeConsiderata As Double

                Dim CUMOD As Double
                Dim KoreStandard As Double
                ' Same item matching as the ACWP export row: first external SIL row plus the first
                ' OSM row's three cost parts for each item and month.
                For Each r As ViewListTotaliTypedRow In Datasource.TypedTables.ViewListTotali.Rows
                    KoreStandard = KOreStandardLavoro
                    ModPercentualeConsiderata = MODOreStandardLavoro
                    CUMOD = CuOreStandardLavoro
                    Dim filtro2 As String = ""
                    If r.TypedItems.IDSubitem1 > 0 Then
                        If r.TypedItems.IdSubItem2 > 0 Then
                            Dim mySubitem2 As Subitem2TypedRow = Datasource.TypedTables.Subitem2.Select("IDSubitem2=" & r.TypedItems.IdSubItem2)(0)
                            If Not mySubitem2.IsNull.KCalcoloOreStandard Then KoreStandard = mySubitem2.TypedItems.KCalcoloOreStandard
                            If Not mySubitem2.IsNull.ModCalcoloOreStandard Then ModPercentualeConsiderata = mySubitem2.TypedItems.ModCalcoloOreStandard
                            If Not mySubitem2.IsNull.CUModCalcoloOreStandard Then CUMOD = mySubitem2.TypedItems.CUModCalcoloOreStandard
                            filtro2 = "IDSubitem2=" & r.TypedItems.IdSubItem2 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", DataCorrente) & "#"
                        Else
                            Dim mySubitem1 As Subitem1TypedRow = Datasource.TypedTables.Subitem1.Select("IDSubitem1=" & r.TypedItems.IDSubitem1)(0)
                            If Not mySubitem1.IsNull.KCalcoloOreStandard Then KoreStandard = mySubitem1.TypedItems.KCalcoloOreStandard
                            If Not mySubitem1.IsNull.ModCalcoloOreStandard Then ModPercentualeConsiderata = mySubitem1.TypedItems.ModCalcoloOreStandard
                            If Not mySubitem1.IsNull.CUModCalcoloOreStandard Then CUMOD = mySubitem1.TypedItems.CUModCalcoloOreStandard
                            filtro2 = "IDSubitem1=" & r.TypedItems.IDSubitem1 & " AND IDSubitem2 IS NULL AND Data=#" & String.Format("{0:MM/dd/yyyy}", DataCorrente) & "#"
                        End If
                    End If
                    If filtro2 <> "" AndAlso Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(filtro2).Count > 0 Then
                        ACWPB = ACWPB + CType(Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(filtro2)(0), ViewSpalmaturaSILSoloEsternoTypedRow).TypedItems.ValoreSIL
                    End If
                    If filtro2 <> "" AndAlso Datasource.TypedTables.OSM.Select(filtro2).Count > 0 Then
                        ACWPB = ACWPB + CType(Datasource.TypedTables.OSM.Select(filtro2)(0), OSMTypedRow).TypedItems.ACWPPersonale
                        ACWPB = ACWPB + CType(Datasource.TypedTables.OSM.Select(filtro2)(0), OSMTypedRow).TypedItems.ACWPMacchine()
                        ACWPB = ACWPB + CType(Datasource.TypedTables.OSM.Select(filtro2)(0), OSMTypedRow).TypedItems.ACWPMateriali()

                    End If

                Next
                ' ACWPB is never reset, so the blue series is cumulative like the other two.
                .AddPoint(maxCorr, ACWPB)
                If ACWPB > ymax Then ymax = ACWPB

                maxCorr = maxCorr + 1
                DataCorrente = DataInizioTmp.AddMonths(maxCorr)
            End While
        End With

        Me.Grafico.Primitives.Add(ACWPSerie)
        ' Redraws once with the three series, then again after the control line is added below.
        Me.Grafico.RedrawPlotLines()

        ' Built after the three series because ymax, the height of this line, is the largest
        ' cumulative value among them; the line runs from 0 up to that height.
        Dim DataControllLine As New Swordfish.WPF.Charts.ChartPrimitive()
        With DataControllLine
            .Color = Colors.Cyan
            .ShowInLegend = True
            .Label = "DataControllo"
            ' Days are turned into months by dividing by 30: a control date 75 days after the
            ' start month gives x = 2.5, midway through month index 2.
            .AddPoint(DataControllo.Subtract(DataInizioTmp).TotalDays / 30, 0)
            .AddPoint(DataControllo.Subtract(DataInizioTmp).TotalDays / 30, ymax)
        End With
        Me.Grafico.Primitives.Add(DataControllLine)
        Me.Grafico.RedrawPlotLines()
    End Sub

    ''' <summary>
    ''' Adds the first external SIL value for the filter, converted through CalcoloOSMDaSIL, to the
    ''' first OSM row's ACWPPersonale divided by that row's CUMODCalcoloOreStandard.
    ''' </summary>
    Private Function CalcoloValoreOSM(ByVal Filtro As String, ByVal K As Double, ByVal MODPer As Double, ByVal CUMOD As Double) As Double

        Dim Sil As Double = 0
        ' With no matching external row Sil stays 0, so that part contributes nothing.
        If Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(Filtro).Count > 0 Then
            Sil = CType(Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(Filtro)(0), ViewSpalmaturaSILSoloEsternoTypedRow).TypedItems.ValoreSIL
        End If


        Dim Osm As Double = 0
        ' Skips the conversion when K or CUMOD is 0, since both are divisors inside
        ' CalcoloOSMDaSIL; ModPer only multiplies there, so it is not checked.
        If Not (K = 0 Or CUMOD = 0) Then
            Osm = CalcoloOSMDaSIL(Sil, K, MODPer, CUMOD)
        End If

        Dim Personale As Double = 0
        If Datasource.TypedTables.OSM.Select(Filtro).Count > 0 Then
            ' The OSM row is selected twice with the same filter; both reads refer to its first
            ' match.
            Personale = CType(Datasource.TypedTables.OSM.Select(Filtro)(0), OSMTypedRow).TypedItems.ACWPPersonale() / CType(Datasource.TypedTables.OSM.Select(Filtro)(0), OSMTypedRow).TypedItems.CUMODCalcoloOreStandard
        End If

        ' Either part may be 0 when its row or conversion is skipped, so the result is never
        ' blank.
        Return Personale + Osm
    End Function

    ''' <summary>
    ''' Divides by K, scales by ModPer percent and divides by CuMod: SIL 180, K 1.5, ModPer 50,
    ''' CuMod 30 gives 180/1.5 = 120, then 60, then 2.
    ''' </summary>
    Private Function CalcoloOSMDaSIL(ByVal SIL As Double, ByVal K As Double, ByVal ModPer As Double, ByVal CuMod As Double) As Double
        Return SIL / K * (ModPer / 100) * (1 / CuMod)
    End Function

    ''' <summary>
    ''' Same formula as CalcoloOSMDaSIL, so both give equal results for equal inputs.
    ''' </summary>
    Private Function CalcoloOSM(ByVal SIL As Double, ByVal K As Double, ByVal ModPer As Double, ByVal CuMod As Double) As Double
        Return SIL / K * (ModPer / 100) * (1 / CuMod)
    End Function

    ''' <summary>
    ''' Plots the running BCWS total per month in the same way as CreaAnalisiCosti, then adds an
    ''' ACWP primitive with only its colour, label and legend flag set.
    ''' </summary>
    Public Sub CreaProduzioneMensile()
        Dim BCWSSerie As New Swordfish.WPF.Charts.ChartPrimitive()
        With BCWSSerie
            .Color = Colors.Red
            .ShowInLegend = True
            .Label = "BCWS"
            Dim DataInizioMese As Date = DataInizio.AddDays(0 - DataInizio.Day + 1)
            Dim DataCorrente As Date = DataInizioMese
            Dim BCWS As Decimal = 0
            Dim maxCorr As Integer = 0
            While DataCorrente < DataFine
                Dim filtro As String = "Giorno=#" & String.Format("{0:MM/dd/yyyy}", DataCorrente) & "#"
                Dim x As Object = Datasource.TypedTables.Budget.Compute("sum(Valore)", filtro)
                BCWS = BCWS + IIf(IsDBNull(x), 0, x)
                ' Unlike CreaAnalisiCosti, no ymax is tracked here, because this chart draws no
                ' control line.
                .AddPoint(maxCorr, BCWS)

                maxCorr = maxCorr + 1
                DataCorrente = DataInizioMese.AddMonths(maxCorr)
            End While
        End With

        Me.Grafico.Primitives.Add(BCWSSerie)

        Dim ACWPSerie As New Swordfish.WPF.Charts.ChartPrimitive()
        With ACWPSerie
            .Color = Colors.Blue
            .ShowInLegend = True
            .Label = "ACWP"
        End With

        Me.Grafico.Primitives.Add(ACWPSerie)
        Me.Grafico.RedrawPlotLines()
    End Sub

    ''' <summary>
    ''' Plots cumulative CPI and SPI per month, then the control-date line, with all values taken as
    ''' ratios of running totals.
    ''' </summary>
    Public Sub CreaPerformanceIndex()
        Dim ymax As Double = 0
        Dim DataInizioTmp As Date = DataInizio.AddDays(0 - DataInizio.Day + 1)

        ' The project-level values are read once, outside both series, and are the starting point
        ' for every item in the loop.
        Dim MyProgetto As ProgettoTypedRow = Datasource.TypedTables.Progetto.Rows(0)
        Dim KOreStandardLavoro As Double = MyProgetto.TypedItems.KCalcoloOreStandard
        Dim MODOreStandardLavoro As Double = MyProgetto.TypedItems.ModCalcoloOreStandard
        Dim CuOreStandardLavoro As Double = MyProgetto.TypedItems.CUModCalcoloOreStandard

        Dim CPISerie As New Swordfish.WPF.Charts.ChartPrimitive()
        With CPISerie
            .Color = Colors.Red
            .ShowInLegend = True
            .Label = "CPI"
            Dim DataCorrente As Date = DataInizioTmp
            Dim CPID As Decimal = 0
            Dim maxCorr As Integer = 0
            Dim CPI2 As Decimal = 0
            Dim CPIB As Decimal = 0

            ' CPIB and CPID persist across iterations, so each point is the to-date ratio; a month
            ' with no cost yet gives 0 rather than a division by zero.
            While DataCorrente < DataFine
                Dim filtro As String = ""
                filtro = "Data=#" & String.Format("{0:MM/dd/yyyy}", DataCorrente) & "#"
                For Each r As ViewSpalmaturaSILInternoTypedRow In Datasource.TypedTables.ViewSpalmaturaSILInterno.Select(filtro)
                    CPIB += r.TypedItems.ValoreSIL
                Next
                Dim ACWPH As Double = 0
                Dim ModPercentualeConsiderata As Double
                Dim CUMOD As Double
                Dim KoreStandard As Double
                For Each r As ViewListTotaliTypedRow In Datasource.TypedTables.ViewListTotali.Rows
                    KoreStandard = KOreStandardLavoro
                    ModPercentualeConsiderata = MODOreStandardLavoro
                    CUMOD = CuOreStandardLavoro
                    Dim filtro2 As String = ""
                    If r.TypedItems.IDSubitem1 > 0 Then
                        If r.TypedItems.IdSubItem2 > 0 Then
                            Dim mySubitem2 As Subitem2TypedRow = Datasource.TypedTables.Subitem2.Select("IDSubitem2=" & r.TypedItems.IdSubItem2)(0)
                            If Not mySubitem2.IsNull.KCalcoloOreStandard Then KoreStandard = mySubitem2.TypedItems.KCalcoloOreStandard
                            If Not mySubitem2.IsNull.ModCalcoloOreStandard Then ModPercentualeConsiderata = mySubitem2.TypedItems.ModCalcoloOreStandard
                            If Not mySubitem2.IsNull.CUModCalcoloOreStandard Then CUMOD = mySubitem2.TypedItems.CUModCalcoloOreStandard
                            filtro2 = "IDSubitem2=" & r.TypedItems.IdSubItem2 & " AND Data=#" & String.Format("{0:MM/dd/yyyy}", DataCorrente) & "#"
                        Else
                            Dim mySubitem1 As Subitem1TypedRow = Datasource.TypedTables.Subitem1.Select("IDSubitem1=" & r.TypedItems.IDSubitem1)(0)
                            If Not mySubitem1.IsNull.KCalcoloOreStandard Then KoreStandard = mySubitem1.TypedItems.KCalcoloOreStandard
                            If Not mySubitem1.IsNull.ModCalcoloOreStandard Then ModPercentualeConsiderata = mySubitem1.TypedItems.ModCalcoloOreStandard
                            If Not mySubitem1.IsNull.CUModCalcoloOreStandard Then CUMOD = mySubitem1.TypedItems.CUModCalcoloOreStandard
                            filtro2 = "IDSubitem1=" & r.TypedItems.IDSubitem1 & " AND IDSubitem2 IS NULL AND Data=#" & String.Format("{0:MM/dd/yyyy}", DataCorrente) & "#"
                        End If
                    End If
                    If filtro2 <> "" AndAlso Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(filtro2).Count > 0 Then
                        ACWPH = ACWPH + CType(Datasource.TypedTables.ViewSpalmaturaSILSoloEsterno.Select(filtro2)(0), ViewSpalmaturaSILSoloEsternoTypedRow).TypedItems.ValoreSIL
                    End If
                    If filtro2 <> "" AndAlso Datasource.TypedTables.OSM.Select(filtro2).Count > 0 Then
                        ACWPH = ACWPH + CType(Datasource.TypedTables.OSM.Select(filtro2)(0), OSMTypedRow).TypedItems.ACWPPersonale
                        ACWPH = ACWPH + CType(Datasource.TypedTables.OSM.Select(filtro2)(0), OSMTypedRow).TypedItems.ACWPMacchine
                        ACWPH = ACWPH + CType(Datasource.TypedTables.OSM.Select(filtro2)(0), OSMTypedRow).TypedItems.ACWPMateriali

                    End If

                Next

                ' CPID is the running actual cost; until it becomes non-zero the CPI point is
                ' plotted at 0.
                CPID += ACWPH
                Dim CPI As Object
                If CPID = 0 Then
                    CPI = 0
                Else
                    CPI = CPIB / CPID
                End If

                ' CPI holds either Integer 0 or a Decimal quotient, and either one is converted to
                ' Decimal here.
                CPI2 = IIf(IsDBNull(CPI), 0, CPI)
                .AddPoint(maxCorr, CPI2)
                If CPI2 > ymax Then ymax = CPI2

                maxCorr = maxCorr + 1
                DataCorrente = DataInizioTmp.AddMonths(maxCorr)
            End While
        End With

        Me.Grafico.Primitives.Add(CPISerie)

        ' SPI is plotted on the same month axis as CPI, and ymax keeps the larger value of the two
        ' series.
        Dim SPISerie As New Swordfish.WPF.Charts.ChartPrimitive()
        With SPISerie
            .Color = Colors.Blue
            .ShowInLegend = True
            .Label = "SPI"
            Dim DataCorrente As Date = DataInizioTmp
            Dim SPI2 As Decimal = 0
            Dim maxCorr As Integer = 0
            Dim BCWPCumulato As Decimal = 0
            Dim BCWSCumulato As Decimal = 0
            While DataCorrente < DataFine

                Dim filtro As String = ""
                filtro = "Data=#" & String.Format("{0:MM/dd/yyyy}", DataCorrente) & "#"
                For Each r As ViewSpalmaturaSILInternoTypedRow In Datasource.TypedTables.ViewSpalmaturaSILInterno.Select(filtro)
                    BCWPCumulato = BCWPCumulato + r.TypedItems.ValoreSIL
                Next
                filtro = "Giorno=#" & String.Format("{0:MM/dd/yyyy}", DataCorrente) & "#"
                For Each r As BudgetTypedRow In Datasource.TypedTables.Budget.Select(filtro)
                    BCWSCumulato = BCWSCumulato + r.TypedItems.Valore
                Next
                Dim SPI As Object
                ' Plots the cumulative internal SIL over the cumulative Budget, 0 until some
                ' Budget has been spread, as in the SPI export row.
                If BCWSCumulato = 0 Then
                    SPI = 0
                Else
                    SPI = BCWPCumulato / BCWSCumulato
                End If

                SPI2 = IIf(IsDBNull(SPI), 0, SPI)
                ' A value of 1 means the internal SIL to date equals the budget to date; for
                ' example 150 over 150.
                .AddPoint(maxCorr, SPI2)

                If SPI2 > ymax Then ymax = SPI2

                maxCorr = maxCorr + 1
                DataCorrente = DataInizioTmp.AddMonths(maxCorr)
            End While
        End With
        Me.Grafico.Primitives.Add(SPISerie)

        Dim DataControllLine As New Swordfish.WPF.Charts.ChartPrimitive()
        With DataControllLine
            .Color = Colors.Cyan
            .ShowInLegend = True
            .Label = "DataControllo"
            .AddPoint(DataControllo.Subtract(DataInizioTmp).TotalDays / 30, 0)
            ' Here ymax is the largest CPI or SPI value, so the line is scaled to the indices
            ' rather than to money.
            .AddPoint(DataControllo.Subtract(DataInizioTmp).TotalDays / 30, ymax)
        End With
        Me.Grafico.Primitives.Add(DataControllLine)
        Me.Grafico.RedrawPlotLines()
    End Sub

    ''' <summary>
    ''' Adds two labelled primitives to the already cleared chart and redraws; they are added
    ''' without ShowInLegend.
    ''' </summary>
    Public Sub CreaFinProgress()
        Dim EconoSerie As New Swordfish.WPF.Charts.ChartPrimitive()
        With EconoSerie
            .Color = Colors.Red
            .Label = "Eco Progress"
        End With
        Me.Grafico.Primitives.Add(EconoSerie)

        Dim FinPSerie As New Swordfish.WPF.Charts.ChartPrimitive()
        With FinPSerie
            .Color = Colors.Blue
            .Label = "Fin Progress"
        End With
        Me.Grafico.Primitives.Add(FinPSerie)
        Me.Grafico.RedrawPlotLines()
    End Sub

    ''' <summary>
    ''' Adds three labelled primitives in order, blue, red and green, to the already cleared chart,
    ''' then redraws.
    ''' </summary>
    Public Sub CreaCashFlowP()
        Dim CFPSerie As New Swordfish.WPF.Charts.ChartPrimitive()
        With CFPSerie
            .Color = Colors.Blue
            .Label = "Fin Progress"
        End With
        Me.Grafico.Primitives.Add(CFPSerie)

        Dim RCPSerie As New Swordfish.WPF.Charts.ChartPrimitive()
        With RCPSerie
            .Color = Colors.Red
            .Label = "Ric/P"
        End With
        Me.Grafico.Primitives.Add(RCPSerie)

        Dim CFPSerie2 As New Swordfish.WPF.Charts.ChartPrimitive()
        With CFPSerie2
            .Color = Colors.Green
            .Label = "Cash Flow P"
        End With
        Me.Grafico.Primitives.Add(CFPSerie2)
        Me.Grafico.RedrawPlotLines()
    End Sub

    ''' <summary>
    ''' Same layout as CreaCashFlowP, with the labels Ric/E and Cash Flow E in place of the P
    ''' labels.
    ''' </summary>
    Public Sub CreaCashFlowE()
        Dim CFPSerie As New Swordfish.WPF.Charts.ChartPrimitive()
        With CFPSerie
            .Color = Colors.Blue
            .Label = "Fin Progress"
        End With
        Me.Grafico.Primitives.Add(CFPSerie)

        Dim RCPSerie As New Swordfish.WPF.Charts.ChartPrimitive()
        With RCPSerie
            .Color = Colors.Red
            .Label = "Ric/E"
        End With
        Me.Grafico.Primitives.Add(RCPSerie)

        Dim CFPSerie2 As New Swordfish.WPF.Charts.ChartPrimitive()
        With CFPSerie2
            .Color = Colors.Green
            .Label = "Cash Flow E"
        End With
        Me.Grafico.Primitives.Add(CFPSerie2)
        Me.Grafico.RedrawPlotLines()
    End Sub

End Class
