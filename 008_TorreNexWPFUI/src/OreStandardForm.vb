' Shows and edits the standard-hours parameters (K, MOD, CUMOD, gross profit percentage and
' indirect cost percentage) for one Subitem1 row of a ProgettoDataSet, or for one Subitem2 row
' when a Subitem2 ID is given. The constructor resolves the parent Subitem1 and Item IDs, and Load
' positions the form and calls CaricaDati. CaricaDati fills the boxes either from the row's own
' values (custom mode) or from the first Progetto row (standard mode), then calls RicalcolaForm to
' derive Costo and OS. The two radio buttons rewrite the row in the dataset straight away and
' reload, and the _Loading flag stops the reload's own radio changes from re-entering those
' handlers. OK closes with Abort in standard mode or with OK for valid custom values, and the
' read-only properties expose the five box values as Double.
Imports System.ComponentModel

Public Class OreStandardForm
    Private _Top As Integer
    Private _Left As Integer
    ''' <summary>
    ''' Held by reference: the radio handlers write straight into the rows of this dataset, and
    ''' CaricaDati reads them back from it.
    ''' </summary>
    Private _dsProgetto As Data.ProgettoDataSet
    ''' <summary>
    ''' Resolved in the constructor and used only by CaricaDati to show the Item description.
    ''' </summary>
    Private _IDItem As Integer
    Private _IDSubitem1 As Integer
    ''' <summary>
    ''' Zero means the form works on the Subitem1 row; any other value selects the Subitem2 row, and
    ''' every data branch in the form tests this.
    ''' </summary>
    Private _IDSubitem2 As Integer  ' Codici dell'attivita'
    ''' <summary>
    ''' True while CaricaDati fills the controls, so the CheckedChanged handlers ignore the radio
    ''' changes that CaricaDati makes itself.
    ''' </summary>
    Private _Loading As Boolean = False

    ''' <summary>
    ''' Top and Left are only stored here and are applied on Load. At least one of the two IDs must
    ''' match a row, because the first element of each Select result is read without a check.
    ''' </summary>
    Public Sub New(ByVal Top As Integer, ByVal Left As Integer, ByVal dsProgetto As Data.ProgettoDataSet, Optional ByVal IDSubitem1 As Integer = 0, Optional ByVal IDSubitem2 As Integer = 0)
        InitializeComponent()

        _Top = Top
        _Left = Left
        _dsProgetto = dsProgetto
        _IDSubitem2 = IDSubitem2
        ' A zero IDSubitem1 means only the Subitem2 ID is known, so the parent Subitem1 ID is read
        ' from that Subitem2 row.
        If IDSubitem1 = 0 Then
            ' Identificazione IDSubitem1 e IDItem dell'attività
            _IDSubitem1 = CType(dsProgetto.TypedTables.Subitem2.Select(dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Data.Subitem2TypedRow).TypedItems.IDSubitem1
        Else
            _IDSubitem1 = IDSubitem1
        End If
        ' IDItem comes from the Subitem1 row on both paths, e.g. Subitem2 7 leads to its Subitem1
        ' 3, and then to that row's IDItem.
        _IDItem = CType(dsProgetto.TypedTables.Subitem1.Select(dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Data.Subitem1TypedRow).TypedItems.IDItem
    End Sub

    Private Sub ModificaImprevistoForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Top = _Top
        Me.Left = _Left

        ' Caricamento form
        Call CaricaDati()
    End Sub

    ''' <summary>
    ''' Any change to K, MOD or CUMOD recomputes Costo and OS. This also fires when CaricaDati or
    ''' the percentage handler writes these boxes in code.
    ''' </summary>
    Private Sub txtK_txtMOD_txtCUMod_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtK.TextChanged, txtMOD.TextChanged, txtCUMOD.TextChanged
        Call RicalcolaForm()
    End Sub

    ''' <summary>
    ''' The Validating handlers cancel, keeping focus in the box, only when the text is non-blank
    ''' and not numeric. A blank box passes here but is still rejected by btnOK_Click, because
    ''' IsNumeric of an empty string is False.
    ''' </summary>
    Private Sub txtK_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtK.Validating
        e.Cancel = Not ((txtK.Text.Trim = "") OrElse IsNumeric(txtK.Text))
    End Sub

    Private Sub txtMOD_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMOD.Validating
        ' MOD must also lie in 0 to 100 inclusive, so 100 passes and 100.5 keeps focus. AndAlso
        ' makes the CDbl calls run only after IsNumeric has succeeded.
        e.Cancel = Not ((txtMOD.Text.Trim = "") OrElse (IsNumeric(txtMOD.Text) AndAlso (CDbl(txtMOD.Text) <= 100 And CDbl(txtMOD.Text) >= 0)))
    End Sub

    Private Sub txtCUMOD_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCUMOD.Validating
        e.Cancel = Not ((txtCUMOD.Text.Trim = "") OrElse IsNumeric(txtCUMOD.Text))
    End Sub

    Private Sub txtUtileLordoPercentuale_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtUtileLordoPercentuale.Validating
        e.Cancel = Not ((txtUtileLordoPercentuale.Text.Trim = "") OrElse IsNumeric(txtUtileLordoPercentuale.Text))
    End Sub

    Private Sub txtCostiIndirettiPercentuale_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCostiIndirettiPercentuale.Validating
        e.Cancel = Not ((txtCostiIndirettiPercentuale.Text.Trim = "") OrElse IsNumeric(txtCostiIndirettiPercentuale.Text))
    End Sub

    ''' <summary>
    ''' Standard mode closes with Abort rather than OK, so DialogResult tells the two outcomes
    ''' apart. In that mode the boxes hold the project's values, not the row's.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        If rdoStandard.Checked Then
            Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            Me.Close()
        ElseIf IsNumeric(txtK.Text) AndAlso IsNumeric(txtMOD.Text) AndAlso (CDbl(txtMOD.Text) <= 100 And CDbl(txtMOD.Text) >= 0) AndAlso IsNumeric(txtCUMOD.Text) AndAlso IsNumeric(txtUtileLordoPercentuale.Text) AndAlso IsNumeric(txtCostiIndirettiPercentuale.Text) Then

            ' Ok
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            ' Custom values that fail the check keep the dialog open. K, CUMOD and both percentages
            ' must be numeric and MOD within 0 to 100.
            Beep()
        End If

    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click

        ' Closing with Cancel does not undo anything the radio handlers have already written into
        ' the dataset rows.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        ' Esci senza salvare
        Me.Close()

    End Sub

    ''' <summary>
    ''' Switching to standard sets all five parameters of the target row to null. CaricaDati then
    ''' finds K null and shows the Progetto defaults read-only.
    ''' </summary>
    Private Sub rdoStandard_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoStandard.CheckedChanged
        ' CheckedChanged also fires on the radio that is being unchecked, and when CaricaDati sets
        ' Checked. Both cases return early so that the row is not rewritten.
        If Not rdoStandard.Checked Or _Loading Then Return
        ' Modifica interfaccia
        If _IDSubitem2 = 0 Then
            Dim SubItem1Dr As Data.Subitem1TypedRow = CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Data.Subitem1TypedRow)
            ' Dati standard
            SubItem1Dr.SetNull.KCalcoloOreStandard()
            SubItem1Dr.SetNull.ModCalcoloOreStandard()
            SubItem1Dr.SetNull.CUModCalcoloOreStandard()
            SubItem1Dr.SetNull.PercentualeUtileLordo()
            SubItem1Dr.SetNull.PercentualeCostiIndiretti()
        Else
            Dim SubItem2Dr As Data.Subitem2TypedRow = CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Data.Subitem2TypedRow)
            ' Dati standard
            SubItem2Dr.SetNull.KCalcoloOreStandard()
            SubItem2Dr.SetNull.ModCalcoloOreStandard()
            SubItem2Dr.SetNull.CUModCalcoloOreStandard()
            SubItem2Dr.SetNull.PercentualeUtileLordo()
            SubItem2Dr.SetNull.PercentualeCostiIndiretti()
        End If
        ' Reloading rebuilds the controls for the mode that the row now implies, instead of
        ' changing them here.
        Call CaricaDati()
        ' Interfaccia configurata
    End Sub

    ''' <summary>
    ''' Switching to custom seeds the row with the current project values, so the user starts
    ''' editing from the defaults.
    ''' </summary>
    Private Sub rdoCustom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoCustom.CheckedChanged
        If Not rdoCustom.Checked Or _Loading Then Return
        ' Modifica interfaccia
        ' Elaborazione dati
        Dim K As Double = 0, [MOD] As Double = 0, CUMOD As Double = 0
        Dim utile As Double = 0
        Dim indiretti As Double = 0
        ' TypedRows(0) of Progetto is read as the project row. A null project value leaves its
        ' local variable at 0, e.g. a null project MOD writes 0 to the row.
        If Not _dsProgetto.TypedTables.Progetto.TypedRows(0).IsNull.KCalcoloOreStandard Then K = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.KCalcoloOreStandard
        If Not _dsProgetto.TypedTables.Progetto.TypedRows(0).IsNull.ModCalcoloOreStandard Then [MOD] = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.ModCalcoloOreStandard
        If Not _dsProgetto.TypedTables.Progetto.TypedRows(0).IsNull.CUModCalcoloOreStandard Then CUMOD = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.CUModCalcoloOreStandard
        If Not _dsProgetto.TypedTables.Progetto.TypedRows(0).IsNull.PercentualeUtileLordo Then utile = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.PercentualeUtileLordo
        If Not _dsProgetto.TypedTables.Progetto.TypedRows(0).IsNull.PercentualeCostiIndiretti Then indiretti = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.PercentualeCostiIndiretti
        ' Applicazione dati
        If _IDSubitem2 = 0 Then
            ' K, MOD and CUMOD all receive non-null values here, which is what makes the following
            ' CaricaDati choose custom mode.
            Dim SubItem1Dr As Data.Subitem1TypedRow = CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Data.Subitem1TypedRow)
            ' Salvataggio dati
            SubItem1Dr.TypedItems.KCalcoloOreStandard = K
            SubItem1Dr.TypedItems.ModCalcoloOreStandard = [MOD]
            SubItem1Dr.TypedItems.CUModCalcoloOreStandard = CUMOD
            SubItem1Dr.TypedItems.PercentualeUtileLordo = utile
            SubItem1Dr.TypedItems.PercentualeCostiIndiretti = indiretti
        Else
            Dim SubItem2Dr As Data.Subitem2TypedRow = CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Data.Subitem2TypedRow)
            ' Salvataggio dati
            SubItem2Dr.TypedItems.KCalcoloOreStandard = K
            SubItem2Dr.TypedItems.ModCalcoloOreStandard = [MOD]
            SubItem2Dr.TypedItems.CUModCalcoloOreStandard = CUMOD
            SubItem2Dr.TypedItems.PercentualeUtileLordo = utile
            SubItem2Dr.TypedItems.PercentualeCostiIndiretti = indiretti
        End If
        ' Caricamento dati forzato
        Call CaricaDati()
        ' Interfaccia configurata
    End Sub

    ''' <summary>
    ''' Fills every box from the dataset. The percentage boxes are written after txtK, so their
    ''' TextChanged handler overwrites txtK with 1 + (sum of the percentages)/100, and the K shown
    ''' at the end comes from the percentages, not from the stored K.
    ''' </summary>
    Private Sub CaricaDati()
        ' Kept set for the whole load, so that setting rdoStandard or rdoCustom.Checked below does
        ' not run their handlers and rewrite the row.
        _Loading = True
        ' Caricamento dati attivita
        Dim ItemDr As Data.ItemTypedRow = CType(_dsProgetto.TypedTables.Item.Select(_dsProgetto.TypedTables.Item.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(0), Data.ItemTypedRow)
        ' Macroattività (descrizione dell'Item)
        If Not ItemDr.IsNull.Descrizione Then
            txtMacroAttivita.Text = ItemDr.TypedItems.Descrizione
        Else
            txtMacroAttivita.Clear()
        End If
        ' The Subitem1 branch takes the description and Budget from that row. The Subitem2 branch
        ' takes the description from the parent Subitem1 and the sub-activity text, Budget and
        ' parameters from the Subitem2 row.
        If _IDSubitem2 = 0 Then
            ' Caricamento di uno Subitem1 -> attivita'
            Dim SubItem1Dr As Data.Subitem1TypedRow = CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Data.Subitem1TypedRow)
            ' Descrizione attivita'
            If Not SubItem1Dr.IsNull.Descrizione Then
                txtAttivita.Text = SubItem1Dr.TypedItems.Descrizione
            Else
                txtAttivita.Clear()
            End If
            ' Budget attivita'
            If Not SubItem1Dr.IsNull.CostoPrevisto Then
                txtBudget.Text = SubItem1Dr.TypedItems.CostoPrevisto.ToString("#,##0.00")
            Else
                txtBudget.Clear()
            End If
            ' Standard mode is chosen when any one of K, MOD or CUMOD is null; the two percentages
            ' play no part in the choice. So K and MOD set with CUMOD null still shows the project
            ' values.
            If SubItem1Dr.IsNull.KCalcoloOreStandard Or SubItem1Dr.IsNull.ModCalcoloOreStandard Or SubItem1Dr.IsNull.CUModCalcoloOreStandard Then
                ' Abilitato uso impostazione standard progetto, qui e' gestita la grafica
                rdoStandard.Checked = True
                ' Read-only boxes with the Control background mark values that come from the
                ' project and cannot be edited here.
                txtK.ReadOnly = True
                txtMOD.ReadOnly = True
                txtCUMOD.ReadOnly = True
                txtUtileLordoPercentuale.ReadOnly = True
                txtCostiIndirettiPercentuale.ReadOnly = True
                txtK.BackColor = SystemColors.Control
                txtMOD.BackColor = SystemColors.Control
                txtCUMOD.BackColor = SystemColors.Control
                txtUtileLordoPercentuale.BackColor = SystemColors.Control
                txtCostiIndirettiPercentuale.BackColor = SystemColors.Control
                ' Mostro i dati del progetto
                ' Coefficente K
                If Not _dsProgetto.TypedTables.Progetto.TypedRows(0).IsNull.KCalcoloOreStandard Then
                    txtK.Text = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.KCalcoloOreStandard.ToString("#,##0.00")
                Else
                    txtK.Clear()
                End If
                ' MOD%
                If Not _dsProgetto.TypedTables.Progetto.TypedRows(0).IsNull.ModCalcoloOreStandard Then
                    txtMOD.Text = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.ModCalcoloOreStandard.ToString("#,##0.00")
                Else
                    txtMOD.Clear()
                End If
                ' Costo Unitario MOD%
                If Not _dsProgetto.TypedTables.Progetto.TypedRows(0).IsNull.CUModCalcoloOreStandard Then
                    txtCUMOD.Text = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.CUModCalcoloOreStandard.ToString("#,##0.00")
                Else
                    txtCUMOD.Clear()
                End If
                ' % utile lordo
                If Not _dsProgetto.TypedTables.Progetto.TypedRows(0).IsNull.PercentualeUtileLordo Then
                    txtUtileLordoPercentuale.Text = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.PercentualeUtileLordo.ToString("#,##0.00")
                Else
                    txtUtileLordoPercentuale.Clear()
                End If
                ' % costi indiretti
                If Not _dsProgetto.TypedTables.Progetto.TypedRows(0).IsNull.PercentualeCostiIndiretti Then
                    txtCostiIndirettiPercentuale.Text = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.PercentualeCostiIndiretti.ToString("#,##0.00")
                Else
                    txtCostiIndirettiPercentuale.Clear()
                End If
            Else
                ' In custom mode the boxes become editable and get the 255,255,192 background, and
                ' any null value on the row clears its box.
                rdoCustom.Checked = True
                txtK.ReadOnly = False
                txtMOD.ReadOnly = False
                txtCUMOD.ReadOnly = False
                txtUtileLordoPercentuale.ReadOnly = False
                txtCostiIndirettiPercentuale.ReadOnly = False
                txtK.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                txtMOD.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                txtCUMOD.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                txtUtileLordoPercentuale.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                txtCostiIndirettiPercentuale.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                ' Coefficente K
                If Not SubItem1Dr.IsNull.KCalcoloOreStandard Then
                    txtK.Text = SubItem1Dr.TypedItems.KCalcoloOreStandard.ToString("#,##0.00")
                Else
                    txtK.Clear()
                End If
                ' MOD%
                If Not SubItem1Dr.IsNull.ModCalcoloOreStandard Then
                    txtMOD.Text = SubItem1Dr.TypedItems.ModCalcoloOreStandard.ToString("#,##0.00")
                Else
                    txtMOD.Clear()
                End If
                ' Costo Unitario MOD%
                If Not SubItem1Dr.IsNull.CUModCalcoloOreStandard Then
                    txtCUMOD.Text = SubItem1Dr.TypedItems.CUModCalcoloOreStandard.ToString("#,##0.00")
                Else
                    txtCUMOD.Clear()
                End If
                ' % utile lordo
                If Not SubItem1Dr.IsNull.PercentualeUtileLordo Then
                    txtUtileLordoPercentuale.Text = SubItem1Dr.TypedItems.PercentualeUtileLordo.ToString("#,##0.00")
                Else
                    txtUtileLordoPercentuale.Clear()
                End If
                ' % costi indiretti
                If Not SubItem1Dr.IsNull.PercentualeCostiIndiretti Then
                    txtCostiIndirettiPercentuale.Text = SubItem1Dr.TypedItems.PercentualeCostiIndiretti.ToString("#,##0.00")
                Else
                    txtCostiIndirettiPercentuale.Clear()
                End If
            End If
        Else
            ' Caricamento di un subItm2 -> sub-attivita'
            Dim Subitem1Dr As Data.Subitem1TypedRow = CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Data.Subitem1TypedRow)
            ' Descrizione attivita'
            If Not Subitem1Dr.IsNull.Descrizione Then
                txtAttivita.Text = Subitem1Dr.TypedItems.Descrizione
            Else
                txtAttivita.Clear()
            End If
            ' The budget and parameters come from the Subitem2 row, while txtAttivita above still
            ' shows the parent Subitem1 description.
            Dim SubItem2Dr As Data.Subitem2TypedRow = CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Data.Subitem2TypedRow)
            ' descrizione sub-attivita'
            If Not SubItem2Dr.IsNull.Descrizione Then
                txtSubAttivita.Text = SubItem2Dr.TypedItems.Descrizione
            Else
                txtSubAttivita.Clear()
            End If
            ' Budget attivita'
            If Not SubItem2Dr.IsNull.CostoPrevisto Then
                txtBudget.Text = SubItem2Dr.TypedItems.CostoPrevisto.ToString("#,##0.00")
            Else
                txtBudget.Clear()
            End If
            ' The same rule as for Subitem1 applies: a null K, MOD or CUMOD on the Subitem2 row
            ' selects the project values.
            If SubItem2Dr.IsNull.KCalcoloOreStandard Or SubItem2Dr.IsNull.ModCalcoloOreStandard Or SubItem2Dr.IsNull.CUModCalcoloOreStandard Then
                ' Abilitato uso standard progetto
                rdoStandard.Checked = True
                txtK.ReadOnly = True
                txtMOD.ReadOnly = True
                txtCUMOD.ReadOnly = True
                txtUtileLordoPercentuale.ReadOnly = True
                txtCostiIndirettiPercentuale.ReadOnly = True
                txtK.BackColor = SystemColors.Control
                txtMOD.BackColor = SystemColors.Control
                txtCUMOD.BackColor = SystemColors.Control
                txtUtileLordoPercentuale.BackColor = SystemColors.Control
                txtCostiIndirettiPercentuale.BackColor = SystemColors.Control
                ' Mostra progetto
                ' Coefficente K
                If Not _dsProgetto.TypedTables.Progetto.TypedRows(0).IsNull.KCalcoloOreStandard Then
                    txtK.Text = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.KCalcoloOreStandard.ToString("#,##0.00")
                Else
                    txtK.Clear()
                End If
                ' MOD%
                If Not _dsProgetto.TypedTables.Progetto.TypedRows(0).IsNull.ModCalcoloOreStandard Then
                    txtMOD.Text = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.ModCalcoloOreStandard.ToString("#,##0.00")
                Else
                    txtMOD.Clear()
                End If
                ' Costo Unitario MOD%
                If Not _dsProgetto.TypedTables.Progetto.TypedRows(0).IsNull.CUModCalcoloOreStandard Then
                    txtCUMOD.Text = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.CUModCalcoloOreStandard.ToString("#,##0.00")
                Else
                    txtCUMOD.Clear()
                End If
                ' % utile lordo
                If Not _dsProgetto.TypedTables.Progetto.TypedRows(0).IsNull.PercentualeUtileLordo Then
                    txtUtileLordoPercentuale.Text = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.PercentualeUtileLordo.ToString("#,##0.00")
                Else
                    txtUtileLordoPercentuale.Clear()
                End If
                ' % costi indiretti
                If Not _dsProgetto.TypedTables.Progetto.TypedRows(0).IsNull.PercentualeCostiIndiretti Then
                    txtCostiIndirettiPercentuale.Text = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.PercentualeCostiIndiretti.ToString("#,##0.00")
                Else
                    txtCostiIndirettiPercentuale.Clear()
                End If
            Else
                rdoCustom.Checked = True
                txtK.ReadOnly = False
                txtMOD.ReadOnly = False
                txtCUMOD.ReadOnly = False
                txtUtileLordoPercentuale.ReadOnly = False
                txtCostiIndirettiPercentuale.ReadOnly = False
                txtK.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                txtMOD.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                txtCUMOD.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                txtUtileLordoPercentuale.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                txtCostiIndirettiPercentuale.BackColor = Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
                ' Coefficente K
                If Not SubItem2Dr.IsNull.KCalcoloOreStandard Then
                    txtK.Text = SubItem2Dr.TypedItems.KCalcoloOreStandard.ToString("#,##0.00")
                Else
                    txtK.Clear()
                End If
                ' MOD%
                If Not SubItem2Dr.IsNull.ModCalcoloOreStandard Then
                    txtMOD.Text = SubItem2Dr.TypedItems.ModCalcoloOreStandard.ToString("#,##0.00")
                Else
                    txtMOD.Clear()
                End If
                ' Costo Unitario MOD%
                If Not SubItem2Dr.IsNull.CUModCalcoloOreStandard Then
                    txtCUMOD.Text = SubItem2Dr.TypedItems.CUModCalcoloOreStandard.ToString("#,##0.00")
                Else
                    txtCUMOD.Clear()
                End If
                ' % utile lordo
                If Not SubItem2Dr.IsNull.PercentualeUtileLordo Then
                    txtUtileLordoPercentuale.Text = SubItem2Dr.TypedItems.PercentualeUtileLordo.ToString("#,##0.00")
                Else
                    txtUtileLordoPercentuale.Clear()
                End If
                ' % costi indiretti
                If Not SubItem2Dr.IsNull.PercentualeCostiIndiretti Then
                    txtCostiIndirettiPercentuale.Text = SubItem2Dr.TypedItems.PercentualeCostiIndiretti.ToString("#,##0.00")
                Else
                    txtCostiIndirettiPercentuale.Clear()
                End If
            End If
        End If

        ' Esecuzione ricalcolo
        Call RicalcolaForm()
        _Loading = False
    End Sub

    ''' <summary>
    ''' Derives the two result boxes from the others. Each step runs only when its inputs are
    ''' numeric, and otherwise leaves the previous result in place.
    ''' </summary>
    Private Sub RicalcolaForm()
        ' Ricalcola i valori
        ' Costo
        If IsNumeric(txtK.Text) AndAlso IsNumeric(txtBudget.Text) Then
            ' Costo = Budget / K, e.g. a budget of 10,000.00 with K 1.25 gives 8,000.00.
            txtCosto.Text = (CType(txtBudget.Text, Double) / CType(txtK.Text, Double)).ToString("#,##0.00")
        End If
        ' Quantità a preventivo (OS)
        If IsNumeric(txtCosto.Text) AndAlso IsNumeric(txtMOD.Text) AndAlso IsNumeric(txtCUMOD.Text) Then
            ' OS = Costo / 100 × MOD / CUMOD, e.g. 8,000.00 / 100 × 40 / 25 = 128.00. It reads
            ' txtCosto, so it has to run after the Costo step.
            txtOS.Text = ((CType(txtCosto.Text, Double) / 100 * CType(txtMOD.Text, Double) / CType(txtCUMOD.Text, Double))).ToString("#,##0.00")
        End If
    End Sub

    ''' <summary>
    ''' The properties convert the box text with CType, which throws on blank or non-numeric text.
    ''' After OK in custom mode, all five boxes have passed the IsNumeric check.
    ''' </summary>
    Public ReadOnly Property KCalcoloOreStandard() As Double
        Get
            Return CType(txtK.Text, Double)
        End Get
    End Property

    Public ReadOnly Property ModCalcoloOreStandard() As Double
        Get
            Return CType(txtMOD.Text, Double)
        End Get
    End Property

    Public ReadOnly Property CUModCalcoloOreStandard() As Double
        Get
            Return CType(txtCUMOD.Text, Double)
        End Get
    End Property

    Public ReadOnly Property PercentualeUtileLordo() As Double
        Get
            Return CType(txtUtileLordoPercentuale.Text, Double)
        End Get
    End Property

    Public ReadOnly Property PercentualeCostiIndiretti() As Double
        Get
            Return CType(txtCostiIndirettiPercentuale.Text, Double)
        End Get
    End Property

    ''' <summary>
    ''' K is derived from the two percentages, so a change to either one rewrites txtK. The
    ''' TextChanged of txtK then recomputes once before the explicit call below.
    ''' </summary>
    Private Sub txtUtileLordoPercentuale_txtCostiIndirettiPercentuale_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUtileLordoPercentuale.TextChanged, txtCostiIndirettiPercentuale.TextChanged
        Dim perc As Double = 0
        ' A blank or non-numeric percentage counts as 0, so with both boxes blank K becomes 1.00.
        If IsNumeric(txtUtileLordoPercentuale.Text.Trim) Then
            perc += CType(txtUtileLordoPercentuale.Text.Trim, Double)
        End If
        If IsNumeric(txtCostiIndirettiPercentuale.Text.Trim) Then
            perc += CType(txtCostiIndirettiPercentuale.Text.Trim, Double)
        End If
        ' e.g. 10 and 15 give 1 + 25/100 = 1.25.
        perc = 1 + (perc / 100)
        txtK.Text = perc.ToString("#,##0.00")
        Call RicalcolaForm()
    End Sub
End Class
