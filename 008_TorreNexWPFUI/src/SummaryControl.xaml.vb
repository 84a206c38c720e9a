' Shows a cost summary for one project. The Loaded handler loads the project's summary and detail
' rows through SummaryBusiness, binds the header, adds one RigaSummaryControl per detail row and
' fills three tiers of footer totals through CaricaTotali. The project ID passed to the
' constructor is the control's only input. The Loaded handler creates _sysSummary, and
' CaricaTotali reads from it, so it must run after that handler. The dialog buttons open editors
' for the same project and rerun the Loaded handler on success, which reloads every figure, while
' the print button scales the main panel to one printer page, prints it and restores its screen
' layout.
Imports TorreNex.Parameters
Imports TorreNex.Business
Imports TorreNex.Data
Imports System.Printing
Imports System.IO

''' <summary>
''' Keeps no totals between loads: every footer figure is recomputed from the DataTables held by
''' _sysSummary, so a change to a formula belongs in CaricaTotali, not in any stored field.
''' </summary>
Public Class SummaryControl
    ''' <summary>
    ''' Project key set once by the constructor; it selects the data in the Loaded handler and is
    ''' passed unchanged to every editor dialog the buttons open.
    ''' </summary>
    Private _IDProgetto As Integer
    ''' <summary>
    ''' Business object for the loaded project; it is Nothing until the Loaded handler first runs
    ''' and is replaced by a new instance on each reload, so CaricaTotali must not be called before
    ''' that handler has filled it.
    ''' </summary>
    Private _sysSummary As SummaryBusiness

    ''' <summary>
    ''' Only builds the XAML tree and records the project ID; no data is read here, so a control
    ''' that is created but never loaded shows no figures.
    ''' </summary>
    Public Sub New(IDProgetto As Integer)
        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent.
        _IDProgetto = IDProgetto
    End Sub

    ''' <summary>
    ''' Fills the footer text boxes with DataTable.Compute sums over ViewDettaglioSummary. Three
    ''' tiers share one set of formulas: the construction tier sums rows whose Ordine is 2 to 17,
    ''' the cost tier sums rows with Ordine 2 to 19, and the overall tier sums every row. Each value
    ''' goes through Format with "#,##0", so it is rounded to a whole number and grouped with the
    ''' current culture's thousands separator, e.g. 1234567.6 shows as 1,234,568 in an English
    ''' culture.
    ''' </summary>
    Private Sub CaricaTotali()
        ' With no detail rows every SUM would come back as DBNull, so the else branch writes zeros
        ' instead of computing anything.
        If _sysSummary.Data.TypedTables.ViewDettaglioSummary.Rows.Count > 0 Then
            ' ViewSummary must have a first row here. When ModificaMacroAttivita is True, the
            ' construction and cost tiers are skipped and keep whatever text they already had; the
            ' Loaded handler collapses cnvsFooter1 under the same condition.
            If _sysSummary.Data.TypedTables.ViewSummary.TypedRows(0).TypedItems.ModificaMacroAttivita = False Then
                ' The filter "(Ordine >= 2) AND (Ordine<= 17)" is inclusive at both ends: a row
                ' with Ordine 17 counts here, a row with 18 or 19 counts only in the cost tier
                ' below, and a row with Ordine 1 or 20 counts only in the overall totals. Column
                ' names come from TypedColumns, so the expression text follows the typed column
                ' names.
                txtCostiCostruzioneA.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Budget_A.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)"), "#,##0")
                txtCostiCostruzioneB.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordini_B.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)"), "#,##0")
                ' C is shown net: the SUM of Varianti_C minus the SUM of Scorpori_D over the same
                ' rows. Scorpori_D has no box of its own and only lowers C, H, L and M.
                txtCostiCostruzioneC.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Varianti_C.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)") - _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Scorpori_D.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)"), "#,##0")
                txtCostiCostruzioneD.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.CostiInterni_D1.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)"), "#,##0")
                txtCostiCostruzioneE.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.DaOrdinare_E.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)"), "#,##0")
                txtCostiCostruzioneF.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Imprevisti_F.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)"), "#,##0")
                ' H adds B, the net C, D1, E and F, which equals the sum of the B to F boxes as
                ' displayed. Example: B 100, Varianti 20, Scorpori 5, D1 10, E 30, F 5 gives 100 +
                ' 20 − 5 + 10 + 30 + 5 = 160.
                txtCostiCostruzioneH.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordini_B.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Varianti_C.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)") - _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Scorpori_D.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.CostiInterni_D1.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.DaOrdinare_E.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Imprevisti_F.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)"), "#,##0")
                txtCostiCostruzioneI.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.SALAttuale_I.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)"), "#,##0")
                txtCostiCostruzioneI2.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.BCWPPR_I.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)"), "#,##0")
                txtCostiCostruzioneL.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordini_B.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Varianti_C.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)") - _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Scorpori_D.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.CostiInterni_D1.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.DaOrdinare_E.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Imprevisti_F.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)") - _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.SALAttuale_I.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)"), "#,##0")
                ' M is A minus H, with the whole H expression in parentheses so that the
                ' Scorpori_D term is added back rather than subtracted a second time. With A 200
                ' and H 160, M is 40; a negative result shows H larger than A.
                txtCostiCostruzioneM.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Budget_A.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)") - (_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordini_B.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Varianti_C.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)") - _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Scorpori_D.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.CostiInterni_D1.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.DaOrdinare_E.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Imprevisti_F.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 17)")), "#,##0")

                ' The cost tier repeats the construction formulas with the upper bound raised to
                ' 19, so it also takes in rows with Ordine 18 and 19; both blocks must be kept in
                ' step when a formula changes.
                txtCostiA.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Budget_A.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)"), "#,##0")
                txtCostiB.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordini_B.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)"), "#,##0")
                txtCostiC.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Varianti_C.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)") - _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Scorpori_D.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)"), "#,##0")
                txtCostiD.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.CostiInterni_D1.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)"), "#,##0")
                txtCostiE.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.DaOrdinare_E.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)"), "#,##0")
                txtCostiF.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Imprevisti_F.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)"), "#,##0")
                txtCostiH.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordini_B.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Varianti_C.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)") - _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Scorpori_D.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.CostiInterni_D1.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.DaOrdinare_E.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Imprevisti_F.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)"), "#,##0")
                txtCostiI.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.SALAttuale_I.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)"), "#,##0")
                txtCostiI2.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.BCWPPR_I.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)"), "#,##0")
                txtCostiL.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordini_B.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Varianti_C.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)") - _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Scorpori_D.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.CostiInterni_D1.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.DaOrdinare_E.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Imprevisti_F.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)") - _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.SALAttuale_I.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)"), "#,##0")
                txtCostiM.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Budget_A.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)") - (_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordini_B.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Varianti_C.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)") - _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Scorpori_D.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.CostiInterni_D1.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.DaOrdinare_E.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Imprevisti_F.ColumnName & ")", "(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & " >= 2) AND (" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordine.ColumnName & "<= 19)")), "#,##0")
            End If

            ' The overall tier passes an empty filter, so Compute sums every row of
            ' ViewDettaglioSummary, including rows outside Ordine 2 to 19. These boxes are written
            ' whatever the value of ModificaMacroAttivita.
            txtTotaleCostiA.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Budget_A.ColumnName & ")", ""), "#,##0")
            txtTotaleCostiB.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordini_B.ColumnName & ")", ""), "#,##0")
            txtTotaleCostiC.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Varianti_C.ColumnName & ")", "") - _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Scorpori_D.ColumnName & ")", ""), "#,##0")
            txtTotaleCostiD.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.CostiInterni_D1.ColumnName & ")", ""), "#,##0")
            txtTotaleCostiE.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.DaOrdinare_E.ColumnName & ")", ""), "#,##0")
            txtTotaleCostiF.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Imprevisti_F.ColumnName & ")", ""), "#,##0")

            ' Overall H is built from six whole-table sums; L and M below rebuild the same
            ' expression instead of reading this box.
            txtTotaleCostiH.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordini_B.ColumnName & ")", "") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Varianti_C.ColumnName & ")", "") - _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Scorpori_D.ColumnName & ")", "") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.CostiInterni_D1.ColumnName & ")", "") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.DaOrdinare_E.ColumnName & ")", "") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Imprevisti_F.ColumnName & ")", ""), "#,##0")
            If Not IsDBNull(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.SALAttuale_I.ColumnName & ")", "")) Then
                txtTotaleCostiI.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.SALAttuale_I.ColumnName & ")", ""), "#,##0")
                txtTotaleCostiL.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordini_B.ColumnName & ")", "") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Varianti_C.ColumnName & ")", "") - _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Scorpori_D.ColumnName & ")", "") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.CostiInterni_D1.ColumnName & ")", "") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.DaOrdinare_E.ColumnName & ")", "") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Imprevisti_F.ColumnName & ")", "") - _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.SALAttuale_I.ColumnName & ")", ""), "#,##0")
            Else
                txtTotaleCostiI.Text = Format(0, "#,##0")
                txtTotaleCostiL.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordini_B.ColumnName & ")", "") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Varianti_C.ColumnName & ")", "") - _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Scorpori_D.ColumnName & ")", "") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.CostiInterni_D1.ColumnName & ")", "") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.DaOrdinare_E.ColumnName & ")", "") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Imprevisti_F.ColumnName & ")", ""), "#,##0")

            End If

            ' Same DBNull test for BCWPPR_I; since I2 feeds no other figure, only its own box
            ' depends on it.
            If Not IsDBNull(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.BCWPPR_I.ColumnName & ")", "")) Then
                txtTotaleCostiI2.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.BCWPPR_I.ColumnName & ")", ""), "#,##0")
            Else
                txtTotaleCostiI2.Text = 0.ToString("#,##0")
            End If
            ' Overall M keeps the same parentheses as the tiered M, so Scorpori_D is netted inside
            ' H before H is subtracted from the total budget.
            txtTotaleCostiM.Text = Format(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Budget_A.ColumnName & ")", "") - (_sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Ordini_B.ColumnName & ")", "") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Varianti_C.ColumnName & ")", "") - _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Scorpori_D.ColumnName & ")", "") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.CostiInterni_D1.ColumnName & ")", "") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.DaOrdinare_E.ColumnName & ")", "") + _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(" & _sysSummary.Data.TypedTables.ViewDettaglioSummary.TypedColumns.Imprevisti_F.ColumnName & ")", "")), "#,##0")

        Else

            ' No detail rows: the tiered boxes are zeroed only when ModificaMacroAttivita is
            ' False, which matches the branch above that computes them; otherwise they are left
            ' unchanged.
            If _sysSummary.Data.TypedTables.ViewSummary.TypedRows(0).TypedItems.ModificaMacroAttivita = False Then
                txtCostiCostruzioneA.Text = Format(0, "#,##0")
                txtCostiCostruzioneB.Text = Format(0, "#,##0")
                txtCostiCostruzioneC.Text = Format(0, "#,##0")
                txtCostiCostruzioneD.Text = Format(0, "#,##0")
                txtCostiCostruzioneE.Text = Format(0, "#,##0")
                txtCostiCostruzioneF.Text = Format(0, "#,##0")
                txtCostiCostruzioneH.Text = Format(0, "#,##0")
                txtCostiCostruzioneI.Text = Format(0, "#,##0")
                txtCostiCostruzioneI2.Text = Format(0, "#,##0")
                txtCostiCostruzioneL.Text = Format(0, "#,##0")
                txtCostiCostruzioneM.Text = Format(0, "#,##0")
                txtCostiA.Text = Format(0, "#,##0")
                txtCostiB.Text = Format(0, "#,##0")
                txtCostiC.Text = Format(0, "#,##0")
                txtCostiD.Text = Format(0, "#,##0")
                txtCostiE.Text = Format(0, "#,##0")
                txtCostiF.Text = Format(0, "#,##0")
                txtCostiH.Text = Format(0, "#,##0")
                txtCostiI.Text = Format(0, "#,##0")
                txtCostiI2.Text = Format(0, "#,##0")
                txtCostiL.Text = Format(0, "#,##0")
                txtCostiM.Text = Format(0, "#,##0")
            End If

            ' The overall boxes are zeroed in every case, so a reload that finds no detail rows
            ' does not leave totals from the previous load on screen.
            txtTotaleCostiA.Text = Format(0, "#,##0")
            txtTotaleCostiB.Text = Format(0, "#,##0")
            txtTotaleCostiC.Text = Format(0, "#,##0")
            txtTotaleCostiD.Text = Format(0, "#,##0")
            txtTotaleCostiE.Text = Format(0, "#,##0")
            txtTotaleCostiF.Text = Format(0, "#,##0")
            txtTotaleCostiH.Text = Format(0, "#,##0")
            txtTotaleCostiI.Text = Format(0, "#,##0")
            txtTotaleCostiI2.Text = Format(0, "#,##0")
            txtTotaleCostiL.Text = Format(0, "#,##0")
            txtTotaleCostiM.Text = Format(0, "#,##0")

        End If
    End Sub

    ''' <summary>
    ''' Loads and shows everything. It builds and fills a new SummaryBusiness for _IDProgetto,
    ''' derives PercentoE and productivity, binds the header, shows the logo and date, then rebuilds
    ''' the detail rows and calls CaricaTotali. The button handlers call it directly with Nothing
    ''' for both arguments to refresh, and neither argument is read. Any exception inside the Try
    ''' shows a message box and returns before the rows and totals are rebuilt, so the previous rows
    ''' stay on screen.
    ''' </summary>
    Private Sub SummaryControl_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Try

            ' Fill is called on a newly built object each time, so a reload does not reuse rows
            ' loaded by an earlier call.
            _sysSummary = New SummaryBusiness(New SummaryLoadByIDProgettoDatasetParameter(_IDProgetto))
            _sysSummary.Fill()
            Dim TotaleBudget As Object
            ' Total budget over all detail rows, the same figure as the overall A box. The column
            ' name is written literally here while CaricaTotali takes it from TypedColumns, so a
            ' rename of that column must be made in both places.
            TotaleBudget = _sysSummary.Data.TypedTables.ViewDettaglioSummary.Compute("SUM(Budget_A)", "")
            ' PercentoE is computed here. Its column is made writable only for the assignment
            ' below and set back to read-only straight after it.
            _sysSummary.Data.TypedTables.ViewSummary.Columns("PercentoE").ReadOnly = False
            ' OrElse stops at the first true test, so the comparison with 0 is reached only once
            ' the sum is known to be neither DBNull nor Nothing. A missing or zero budget, or a
            ' null BCWP, stores DBNull instead of dividing.
            If IsDBNull(TotaleBudget) OrElse IsNothing(TotaleBudget) OrElse TotaleBudget = 0 OrElse IsDBNull(_sysSummary.Data.TypedTables.ViewSummary.Rows(0)("BCWP")) Then
                _sysSummary.Data.TypedTables.ViewSummary.Rows(0)("PercentoE") = DBNull.Value
            Else
                ' The stored value is a ratio, not a percentage: a BCWP of 50,000 over a total
                ' budget of 200,000 stores 0.25.
                _sysSummary.Data.TypedTables.ViewSummary.Rows(0)("PercentoE") = _sysSummary.Data.TypedTables.ViewSummary.Rows(0)("BCWP") / TotaleBudget
            End If
            _sysSummary.Data.TypedTables.ViewSummary.Columns("PercentoE").ReadOnly = True
            ' The header binds to the whole ViewSummary table. DataContext is set after PercentoE
            ' is written above, so the bound controls get the computed value.
            cnvsHeader.DataContext = _sysSummary.Data.TypedTables.ViewSummary
            ' The Logo column holds image bytes; a null logo leaves imgLogo showing whatever it
            ' had before.
            If Not IsDBNull(_sysSummary.Data.TypedTables.ViewSummary.Rows(0)("Logo")) Then
                Dim frmByteArray As Byte() = CType(_sysSummary.Data.TypedTables.ViewSummary.Rows(0)("Logo"), Byte())
                Dim bitmapImage As New System.Windows.Media.Imaging.BitmapImage()
                Dim msPic As New MemoryStream(frmByteArray)

                ' StreamSource can be set only between BeginInit and EndInit; EndInit starts
                ' loading the image from the memory stream.
                bitmapImage.BeginInit()
                bitmapImage.StreamSource = msPic
                bitmapImage.EndInit()

                imgLogo.Source = bitmapImage
            End If
            ' A missing date shows "Non definita". A present date is written day/month/year, and
            ' the "/" in the pattern takes the current culture's date separator.
            If _sysSummary.Data.TypedTables.ViewSummary.TypedRows(0).IsNull.DataControllo Then
                lblDataControllo.Content = "Non definita"
            Else
                lblDataControllo.Content = _sysSummary.Data.TypedTables.ViewSummary.TypedRows(0).TypedItems.DataControllo.ToString("dd/MM/yyyy")
            End If
            'CalcoloOreCommessa
            Dim Produttività As Double = 0
            ' Productivity stays 0 when there is no summary row or when any divisor is zero, and
            ' TextBox14 then shows 0.00.
            If _sysSummary.Data.TypedTables.ViewSummary.Rows.Count > 0 Then
                Dim BCWP As Double = 0
                Dim KCalcoloOreStandard As Double = 0
                Dim ModCalcoloOreStandard As Double = 0
                Dim CUModCalcoloOreStandard As Double = 0
                Dim OSB As Double = 0
                ' Each input is read only when it is not null and otherwise stays 0, so DBNull
                ' never reaches the arithmetic below.
                Dim CalcoloOreCommessa As ViewSummaryTypedRow = _sysSummary.Data.TypedTables.ViewSummary.TypedRows(0)
                If Not CalcoloOreCommessa.IsNull.BCWP Then BCWP = CalcoloOreCommessa.TypedItems.BCWP
                If Not CalcoloOreCommessa.IsNull.KCalcoloOreStandard Then KCalcoloOreStandard = CalcoloOreCommessa.TypedItems.KCalcoloOreStandard
                If Not CalcoloOreCommessa.IsNull.ModCalcoloOreStandard Then ModCalcoloOreStandard = CalcoloOreCommessa.TypedItems.ModCalcoloOreStandard
                If Not CalcoloOreCommessa.IsNull.CUModCalcoloOreStandard Then CUModCalcoloOreStandard = CalcoloOreCommessa.TypedItems.CUModCalcoloOreStandard
                If Not CalcoloOreCommessa.IsNull.OSB Then OSB = CalcoloOreCommessa.TypedItems.OSB
                ' K, CUModCalcoloOreStandard and OSB are divisors and must all be non-zero.
                ' ModCalcoloOreStandard only multiplies, so a null or zero value just makes the
                ' result 0.
                If KCalcoloOreStandard <> 0 AndAlso CUModCalcoloOreStandard <> 0 AndAlso OSB <> 0 Then
                    ' Evaluated left to right as ((BCWP / K) × (Mod / 100)) / CUMod / OSB.
                    ' Example: BCWP 100,000, K 2, Mod 50, CUMod 25 and OSB 10 give 50,000 × 0.5 =
                    ' 25,000, then 1,000, then 100.
                    Produttività = BCWP / KCalcoloOreStandard * (ModCalcoloOreStandard / 100) / CUModCalcoloOreStandard / OSB
                End If
            End If
            ' Two decimals with grouping, e.g. 1234.5 shows as 1,234.50 in an English culture.
            TextBox14.Text = Produttività.ToString("#,##0.00")
        Catch ex As Exception
            ' Any exception raised while loading, computing, binding or decoding the logo ends
            ' here. The message shows the exception text and source, and Return skips the row and
            ' total rebuild below.
            System.Windows.MessageBox.Show("Errore durante il caricamento dati dal database:" & vbCr & ex.Message & vbCr & ex.Source & vbCr, "Errore", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Error)
            Return
        End Try
        ' Removing from the last index down keeps the remaining indices valid while the collection
        ' shrinks. Every child is cast to RigaSummaryControl, so the panel must hold no other kind
        ' of element.
        For i As Integer = stckpnlRighe.Children.Count - 1 To 0 Step -1
            Dim UC As RigaSummaryControl = CType(stckpnlRighe.Children(i), RigaSummaryControl)
            stckpnlRighe.Children.Remove(UC)
            UC = Nothing
        Next
        ' Adds one RigaSummaryControl per detail row, in the table's row order, and hands each
        ' control its typed row.
        For i As Integer = 0 To _sysSummary.Data.TypedTables.ViewDettaglioSummary.Rows.Count - 1
            Dim UC As New RigaSummaryControl(CType(_sysSummary.Data.TypedTables.ViewDettaglioSummary.Rows(i), ViewDettaglioSummaryTypedRow))
            stckpnlRighe.Children.Add(UC)
        Next
        ' The panel height is set explicitly at 21 units per detail row, e.g. 12 rows give a
        ' height of 252.
        stckpnlRighe.Height = 21 * _sysSummary.Data.TypedTables.ViewDettaglioSummary.Rows.Count

        ' IIf returns Object, which is converted late to Visibility. cnvsFooter1 is collapsed when
        ' ModificaMacroAttivita is True, the same case in which CaricaTotali leaves the tiered
        ' totals untouched.
        cnvsFooter1.Visibility = IIf(_sysSummary.Data.TypedTables.ViewSummary.TypedRows(0).TypedItems.ModificaMacroAttivita, Visibility.Collapsed, Visibility.Visible)
        ' Totals come last because CaricaTotali reads the tables of the _sysSummary filled above.
        CaricaTotali()


    End Sub

    ''' <summary>
    ''' Opens the header editor for this project. The WPF ShowDialog returns a nullable Boolean;
    ''' only True reloads the summary, while False or Nothing leave the screen as it is.
    ''' </summary>
    Private Sub btnIntestazione_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Dim intestazione As New IntestazioneWindow(_IDProgetto)

        If intestazione.ShowDialog Then SummaryControl_Loaded(Nothing, Nothing)
    End Sub


    ''' <summary>
    ''' The budget editor is a Windows Forms form, so only DialogResult.OK reloads the summary. The
    ''' form is disposed explicitly because a form shown with ShowDialog is not disposed when it
    ''' closes.
    ''' </summary>
    Private Sub btnBudget_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Dim budget As New BudgetMacroForm(_IDProgetto)

        If budget.ShowDialog = System.Windows.Forms.DialogResult.OK Then SummaryControl_Loaded(Nothing, Nothing)
        budget.Dispose()
        budget = Nothing
    End Sub

    ''' <summary>
    ''' Same pattern as btnBudget_Click, with NonOrdinatoMacroForm: reload on OK, then dispose.
    ''' </summary>
    Private Sub btnNonOrdinato_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Dim NonOrdinato As New NonOrdinatoMacroForm(_IDProgetto)

        If NonOrdinato.ShowDialog = System.Windows.Forms.DialogResult.OK Then SummaryControl_Loaded(Nothing, Nothing)
        NonOrdinato.Dispose()
        NonOrdinato = Nothing
    End Sub

    ''' <summary>
    ''' Same pattern as btnBudget_Click, with OrdinatoMacroForm.
    ''' </summary>
    Private Sub btnOrdinato_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Dim Ordinato As New OrdinatoMacroForm(_IDProgetto)

        If Ordinato.ShowDialog = System.Windows.Forms.DialogResult.OK Then SummaryControl_Loaded(Nothing, Nothing)
        Ordinato.Dispose()
        Ordinato = Nothing
    End Sub

    ''' <summary>
    ''' Same pattern as btnBudget_Click, with ImprevistiMacroForm.
    ''' </summary>
    Private Sub btnImprevisti_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Dim Imprevisti As New ImprevistiMacroForm(_IDProgetto)

        If Imprevisti.ShowDialog = System.Windows.Forms.DialogResult.OK Then SummaryControl_Loaded(Nothing, Nothing)
        Imprevisti.Dispose()
        Imprevisti = Nothing

    End Sub

    ''' <summary>
    ''' WPF window like the header editor: only a True dialog result reloads the summary.
    ''' </summary>
    Private Sub btnElencoOrdini_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Dim ElencoOrdini As New ElencoOrdiniWindow(_IDProgetto)

        If ElencoOrdini.ShowDialog Then SummaryControl_Loaded(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Same as btnElencoOrdini_Click, with ElencoCertificatiWindow.
    ''' </summary>
    Private Sub btnCP_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Dim ElencoCertificati As New ElencoCertificatiWindow(_IDProgetto)

        If ElencoCertificati.ShowDialog Then SummaryControl_Loaded(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Prints stkpnlMain on one page of the chosen printer, then restores its screen layout.
    ''' Nothing happens if the dialog is cancelled, since GetValueOrDefault(False) turns a Nothing
    ''' result into False.
    ''' </summary>
    Private Sub btnStampa_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Dim PD As New System.Windows.Controls.PrintDialog()
        If PD.ShowDialog().GetValueOrDefault(False) Then
            ' The capabilities for the chosen ticket give the imageable area: its extent limits
            ' the scale and its origin offsets the arrange. Example: an area 720 wide and 1000
            ' high with a panel 1200 by 1000 gives min(0.6, 1.0) = 0.6, so the width sets the
            ' scale and part of the height stays unused.
            Dim capabilities As PrintCapabilities = PD.PrintQueue.GetPrintCapabilities(PD.PrintTicket)

            'Get the scale of the print wrt screen of WPF visual
            Dim scale As Double = Math.Min(capabilities.PageImageableArea.ExtentWidth / stkpnlMain.ActualWidth, capabilities.PageImageableArea.ExtentHeight / stkpnlMain.ActualHeight)

            'Transform the Visual to scale
            stkpnlMain.LayoutTransform = New System.Windows.Media.ScaleTransform(scale, scale)

            'Get the size of the printer page
            Dim sz As New System.Windows.Size(capabilities.PageImageableArea.ExtentWidth, capabilities.PageImageableArea.ExtentHeight)

            'Update the layout of the visual to the printer page size.
            stkpnlMain.Measure(sz)
            ' Arranging at the imageable origin keeps the output inside the printable area.
            ' PrintVisual prints the panel as it is arranged at that moment, so both Measure and
            ' Arrange must come before it.
            stkpnlMain.Arrange(New System.Windows.Rect(New System.Windows.Point(capabilities.PageImageableArea.OriginWidth, capabilities.PageImageableArea.OriginHeight), sz))
            'Now print the visual to printer to fit on the one page.
            PD.PrintVisual(stkpnlMain, "Stampa")
            ' The panel goes back to its own scale and place on screen.
            stkpnlMain.LayoutTransform = Nothing
            ' Clearing the transform does not re-lay out the panel by itself; invalidating the
            ' parent's measure makes the layout run again at screen size. The cast requires the
            ' panel's parent to be a UIElement.
            CType(stkpnlMain.Parent, System.Windows.UIElement).InvalidateMeasure()

            Dim bmpCopy As New System.Windows.Media.Imaging.RenderTargetBitmap(CInt(stkpnlMain.ActualWidth), CInt(stkpnlMain.ActualHeight), 96, 96, System.Windows.Media.PixelFormats.Pbgra32)

        End If

    End Sub

End Class
