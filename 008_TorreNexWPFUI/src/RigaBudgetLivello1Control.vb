''' <summary>
''' Shows and edits one first-level budget row of a shared project dataset: the Subitem1 record
''' whose IDSubitem1 matches _IDSubitem1, with its order, codes, description, budget and standard
''' hours. PopolaCampi fills the fields on Load and whenever dsProgetto is reassigned. If Subitem2
''' detail rows exist, the budget is their computed total and read-only, and lblDettaglio shows
''' "Dettagli"; otherwise the budget textbox is bound to the row's own CostoPrevisto. The
''' lblDettaglio text then acts as a mode flag: clicking it opens the detail dialog only in the
''' first case, and double-clicking the hours opens the coefficient dialog only in the second.
''' Accepted edits raise Changed, and every lookup assumes one matching Subitem1 row and a Progetto
''' row at index 0.
''' </summary>
Public Class RigaBudgetLivello1Control
    ''' <summary>
    ''' Holds the caller's dataset instance itself, not a copy, so edits made here to the Subitem1
    ''' row are visible to whoever passed it in.
    ''' </summary>
    Private _dsProgetto As TorreNex.Data.ProgettoDataSet
    ''' <summary>
    ''' Key used in every Select filter below; a missing Subitem1 row with this ID makes each (0)
    ''' index throw.
    ''' </summary>
    Private _IDSubitem1 As Integer
    Private _IsReadOnly As Boolean = False 'Se una riga di dettaglio è aperta allora non è modificabile direttamente ma solo aprendo la finestra specifica

    ''' <summary>
    ''' Carries either this control's own dataset or, after the detail dialog, the dialog's edited
    ''' copy, so handlers should use the argument rather than assume it is the control's dataset.
    ''' </summary>
    Public Event Changed(ByRef sender As RigaBudgetLivello1Control, ByRef dsProgetto As TorreNex.Data.ProgettoDataSet)

    Public Sub New(ByRef dsProgetto As TorreNex.Data.ProgettoDataSet, ByVal IDSubitem1 As Integer, ByVal IsReadOnly As Boolean)
        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        _dsProgetto = dsProgetto
        _IDSubitem1 = IDSubitem1
        _IsReadOnly = IsReadOnly
    End Sub

    Private Function CalcolaTotale() As Double
        'CalcolaTotale - calcola la somma dei costi previsti dei dettagli (Subitem2) della riga (Subitem1), se la riga non ha figli allora riporta il costo previsto (se l'input è manuale)
        Dim Totale As Double = 0
        ' The filter is built as a DataTable expression like "IDSubitem1 = 42"; detail rows with a
        ' null CostoPrevisto add nothing.
        For Each dettaglio As Data.Subitem2TypedRow In _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)
            If Not dettaglio.IsNull.CostoPrevisto Then Totale += dettaglio.TypedItems.CostoPrevisto
        Next
        ' The parent row's own CostoPrevisto is also added when it is not null, e.g. details 300
        ' and 200 plus parent 50 give 550.
        If Not CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Data.Subitem1TypedRow).IsNull.CostoPrevisto Then Totale += (CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Data.Subitem1TypedRow)).TypedItems.CostoPrevisto
        Return Totale
    End Function

    ''' <summary>
    ''' Returns text rather than a number so the "Non calcolabile" case can be shown directly in
    ''' txtOreStandard; each row's three factors fall back to the Progetto row when the row leaves
    ''' them null.
    ''' </summary>
    Private Function CalcolaTotaleOreStandard() As String
        Dim Totale As Double = 0

        Dim CostoUMO, KFatt, KUtile As Double

        ' Walks the matching detail rows by index from last to first; the order does not affect
        ' the sum.
        For i As Integer = _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1).Length - 1 To 0 Step -1
            With CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(i), Data.Subitem2TypedRow)
                If Not .IsNull.CostoPrevisto Then
                    If .IsNull.KCalcoloOreStandard Then
                        KFatt = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.KCalcoloOreStandard
                    Else
                        KFatt = .TypedItems.KCalcoloOreStandard
                    End If
                    If .IsNull.ModCalcoloOreStandard Then
                        KUtile = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.ModCalcoloOreStandard
                    Else
                        KUtile = .TypedItems.ModCalcoloOreStandard
                    End If
                    If .IsNull.CUModCalcoloOreStandard Then
                        CostoUMO = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.CUModCalcoloOreStandard
                    Else
                        CostoUMO = .TypedItems.CUModCalcoloOreStandard
                    End If

                    ' Any counted row with a zero divisor stops the whole total, even if the other
                    ' rows are valid; a zero KUtile is allowed and just contributes 0 hours.
                    If KFatt = 0 Or CostoUMO = 0 Then Return "Non calcolabile"
                    ' Example: cost 6000, KFatt 1.5, KUtile 40, CostoUMO 20 gives 6000 / 1.5 =
                    ' 4000, times 0.4 = 1600, divided by 20 = 80 hours.
                    Totale += .TypedItems.CostoPrevisto / KFatt * (KUtile / 100) / CostoUMO
                End If
            End With
        Next

        ' The parent row is counted with the same fallback rules as its details, so hours follow
        ' the same parent-plus-details sum as CalcolaTotale.
        Dim rigaS1 As Data.Subitem1TypedRow = CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Data.Subitem1TypedRow)
        If Not rigaS1.IsNull.CostoPrevisto Then
            If rigaS1.IsNull.KCalcoloOreStandard Then
                KFatt = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.KCalcoloOreStandard
            Else
                KFatt = rigaS1.TypedItems.KCalcoloOreStandard
            End If
            If rigaS1.IsNull.ModCalcoloOreStandard Then
                KUtile = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.ModCalcoloOreStandard
            Else
                KUtile = rigaS1.TypedItems.ModCalcoloOreStandard
            End If
            If rigaS1.IsNull.CUModCalcoloOreStandard Then
                CostoUMO = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.CUModCalcoloOreStandard
            Else
                CostoUMO = rigaS1.TypedItems.CUModCalcoloOreStandard
            End If

            If KFatt = 0 Or CostoUMO = 0 Then Return "Non calcolabile"
            ' This equals the formula in the loop: Costo / K / 100 * Mod / CU = Costo / K *
            ' (Mod / 100) / CU. Example:
            ' 10000 / 2 / 100 * 50 / 25 = 100 hours.
            Totale += rigaS1.TypedItems.CostoPrevisto / KFatt / 100 * KUtile / CostoUMO
        End If

        ' Formats with thousands grouping and no decimals in the current culture, so 1234.6
        ' becomes "1,235" under an English culture.
        Return Totale.ToString("#,##0")
    End Function

    ''' <summary>
    ''' Refreshes every field from the dataset; safe to call repeatedly because the budget binding
    ''' is cleared before being set again.
    ''' </summary>
    Private Sub PopolaCampi()
        txtOrdine.Text = CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Data.Subitem1TypedRow).TypedItems.Ordine
        txtCodice.Text = CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Data.Subitem1TypedRow).TypedItems.Codice
        If Not CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Data.Subitem1TypedRow).IsNull.CodiceCliente Then
            txtCodiceCliente.Text = CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Data.Subitem1TypedRow).TypedItems.CodiceCliente
        Else
            txtCodiceCliente.Text = String.Empty
        End If
        txtDescrizione.Text = CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Data.Subitem1TypedRow).TypedItems.Descrizione
        ' Without this, a second call would try to add a second binding for Text, which WinForms
        ' rejects.
        txtBudget.DataBindings.Clear()
        ' IIf evaluates both colors, then the chosen one is cast back to Color; silver marks the
        ' budget as not directly editable.
        txtBudget.BackColor = CType(IIf(_IsReadOnly, Color.Silver, SystemColors.Window), Color)
        pnlBudget.BackColor = CType(IIf(_IsReadOnly, Color.Silver, SystemColors.Window), Color)
        ' Having any Subitem2 row decides the mode: a computed, read-only total or a bound,
        ' editable cost.
        If _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1).Length <> 0 Then
            txtBudget.Text = CalcolaTotale.ToString("#,##0.00")
            txtBudget.ReadOnly = True
            lblDettaglio.Text = "Dettagli"
            ' The double-click hint is removed here because the double-click handler does nothing
            ' while details exist.
            ToolTip1.SetToolTip(txtOreStandard, "")
            txtOreStandard.Text = CalcolaTotaleOreStandard()
        Else
            ' Binds to the array returned by Select, so the textbox follows the row's
            ' CostoPrevisto; a null shows as 0, and typed values are written back when the textbox
            ' validates.
            txtBudget.DataBindings.Add("Text", _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1), "TypedItems.CostoPrevisto", True, DataSourceUpdateMode.OnValidation, 0, "#,##0.00")
            ' Even without details, the budget stays read-only if the row was opened as read-only.
            txtBudget.ReadOnly = _IsReadOnly
            lblDettaglio.Text = ""
            ToolTip1.SetToolTip(txtOreStandard, "Doppio click per visualizzare i coefficienti di calcolo delle ore standard")

            Dim rigaS1 As Data.Subitem1TypedRow = CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Data.Subitem1TypedRow)
            If Not rigaS1.IsNull.CostoPrevisto Then
                Dim CostoUMO, KFatt, KUtile As Double
                If rigaS1.IsNull.KCalcoloOreStandard Then
                    KFatt = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.KCalcoloOreStandard
                Else
                    KFatt = rigaS1.TypedItems.KCalcoloOreStandard
                End If
                If rigaS1.IsNull.ModCalcoloOreStandard Then
                    KUtile = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.ModCalcoloOreStandard
                Else
                    KUtile = rigaS1.TypedItems.ModCalcoloOreStandard
                End If
                If rigaS1.IsNull.CUModCalcoloOreStandard Then
                    CostoUMO = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.CUModCalcoloOreStandard
                Else
                    CostoUMO = rigaS1.TypedItems.CUModCalcoloOreStandard
                End If

                ' Same guard as in CalcolaTotaleOreStandard, but the message is written straight
                ' into the textbox.
                If KFatt = 0 Or CostoUMO = 0 Then
                    txtOreStandard.Text = "Non calcolabile"
                Else
                    ' Same single-row formula as the parent part of CalcolaTotaleOreStandard,
                    ' shown without decimals.
                    txtOreStandard.Text = (rigaS1.TypedItems.CostoPrevisto / KFatt / 100 * KUtile / CostoUMO).ToString("#,##0")
                End If
            Else
                ' A row with no budget shows 0 hours rather than a fallback-based figure.
                txtOreStandard.Text = (0).ToString("#,##0")
            End If
        End If
    End Sub

    Private Sub RigaBudgetLivello1Control_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopolaCampi()
    End Sub

    Private Sub lblDettaglio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDettaglio.Click
        ' A non-empty label means the row has details, which are edited only through the level-2
        ' dialog.
        If lblDettaglio.Text <> "" Then
            txtBudget.Focus()
            ' The dialog works on a copy, so cancelling leaves this control's dataset untouched.
            Dim formB2 As New BudgetLivello2Form(_dsProgetto.Copy, txtDescrizione.Text, _IDSubitem1)
            If formB2.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' Only the copy carries the accepted edits; this control keeps its old dataset
                ' until the host assigns a new one through dsProgetto.
                RaiseEvent Changed(Me, formB2.dsProgetto)
            End If
            formB2.Dispose()
        End If
    End Sub

    Private Sub txtBudget_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBudget.Validated
        If Not _IsReadOnly Then
            With CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Data.Subitem1TypedRow).TypedItems
                ' With OnValidation the binding has already written the typed value to
                ' CostoPrevisto before Validated runs, so NonOrdinato receives the new cost.
                .NonOrdinato = .CostoPrevisto
            End With
        End If
        ' Raised even when read-only, so the host refreshes after every validation of the budget
        ' field.
        RaiseEvent Changed(Me, _dsProgetto)
    End Sub

    Private Sub txtOreStandard_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOreStandard.DoubleClick
        If lblDettaglio.Text = "" Then
            Dim YPos As Double = Me.FindForm.Top + Me.Top + 114 + Me.Height 'Individuazione dell'altezza alla quale apparira il form dei calcoli: y del controllo + x della form di appartenenza del controllo + altezza dell'header della tabella + l'altezza della riga in oggetto (aggiunto per apparire sotto le colonne della tabella)
            'controllo della dimensione dello schermo, per vedere se il popup può esplodere sotto la riga selezionata
            Dim ScreenDim As System.Drawing.Rectangle = System.Windows.Forms.Screen.FromControl(Me).Bounds
            ' Example: screen height 1080, form top 100, control top 700, height 25 give YPos 939;
            ' only 141 px remain, under 315, so the popup moves above the row to 939 - 315 - 25 =
            ' 599.
            If ScreenDim.Height - YPos < 315 Then YPos = YPos - 315 - Me.Height

            ' The horizontal position adds up the widths of the columns left of the hours column
            ' plus fixed offsets; the form also works on a dataset copy.
            Dim oreStandardForm As New OreStandardForm(CInt(YPos), CInt(Me.FindForm.Left + Me.Left + 6 + txtOrdine.Width + txtDescrizione.Width + txtBudget.Width + 116), _dsProgetto.Copy, _IDSubitem1, 0)
            Select Case oreStandardForm.ShowDialog
                Case System.Windows.Forms.DialogResult.OK
                    ' OK copies all five coefficients from the dialog onto the Subitem1 row, so
                    ' they override the project-level values from now on.
                    DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Data.Subitem1TypedRow).TypedItems.KCalcoloOreStandard = oreStandardForm.KCalcoloOreStandard
                    DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Data.Subitem1TypedRow).TypedItems.ModCalcoloOreStandard = oreStandardForm.ModCalcoloOreStandard
                    DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Data.Subitem1TypedRow).TypedItems.CUModCalcoloOreStandard = oreStandardForm.CUModCalcoloOreStandard
                    DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Data.Subitem1TypedRow).TypedItems.PercentualeUtileLordo = oreStandardForm.PercentualeUtileLordo
                    DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Data.Subitem1TypedRow).TypedItems.PercentualeCostiIndiretti = oreStandardForm.PercentualeCostiIndiretti

                    RaiseEvent Changed(Me, _dsProgetto)
                Case System.Windows.Forms.DialogResult.Abort
                    ' Abort clears the five coefficients, so the calculations above fall back to
                    ' the Progetto row again.
                    DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Data.Subitem1TypedRow).SetNull.KCalcoloOreStandard()
                    DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Data.Subitem1TypedRow).SetNull.ModCalcoloOreStandard()
                    DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Data.Subitem1TypedRow).SetNull.CUModCalcoloOreStandard()
                    DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Data.Subitem1TypedRow).SetNull.PercentualeUtileLordo()
                    DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Data.Subitem1TypedRow).SetNull.PercentualeCostiIndiretti()

                    RaiseEvent Changed(Me, _dsProgetto)
            End Select
            oreStandardForm.Dispose()
        End If
    End Sub

    Public Property dsProgetto() As TorreNex.Data.ProgettoDataSet
        Get
            Return _dsProgetto
        End Get
        Set(ByVal value As TorreNex.Data.ProgettoDataSet)
            ' Assigning a new dataset, for example the copy returned through Changed, immediately
            ' repopulates every field from it.
            _dsProgetto = value
            PopolaCampi()
        End Set
    End Property
End Class
