' Shows one editable row control for each Subitem1 row whose IDItem matches the item passed in,
' and keeps four form-wide totals (budget, ordered, variants, deductions) in sync as rows change.
' The constructor stores the dataset and item ID. The Load handler rebuilds the row panel, sizes
' the form, and fills the totals. Each row's Changed event hands back a dataset, which the form
' adopts, pushes to every row, and uses to recompute the totals. The per-row helpers look up a
' Subitem1 by ID and treat null fields as zero; the form-level helpers sum them over the item's
' Subitem1 rows.
Imports TorreNex.Data

Public Class OrdinatoLivello1Form

    Private _IDItem As Integer
    ''' <summary>
    ''' Holds the dataset that every total is computed from; the Changed handler can replace it, so
    ''' callers should read dsProgetto after the dialog closes rather than keep their own reference.
    ''' </summary>
    Public _dsProgetto As ProgettoDataSet
    Public ReadOnly Property dsProgetto() As ProgettoDataSet
        Get
            Return _dsProgetto
        End Get
    End Property

    ''' <summary>
    ''' ByRef only matters during this call: later reassignments of _dsProgetto do not flow back to
    ''' the caller's variable.
    ''' </summary>
    Public Sub New(ByRef dsProgetto As ProgettoDataSet, Titolo As String, IDItem As Integer)

        InitializeComponent()

        _dsProgetto = dsProgetto
        lblTitolo.Text = Titolo
        _IDItem = IDItem

    End Sub

    ''' <summary>
    ''' Budget for one Subitem1 is the sum of CostoPrevisto over its Subitem2 children plus the
    ''' Subitem1's own CostoPrevisto, with nulls skipped. For example, children 100 and null plus an
    ''' own cost of 50 give 150. The ID must exist in Subitem1, because element (0) of the Select
    ''' result is read without a check.
    ''' </summary>
    Private Function CalcolaTotaleRigaBudget(_IDSubitem1 As Integer) As Double

        Dim TotaleRigaBudget As Double = 0

        Dim rowsubitem2 As Subitem2TypedRow
        For Each rowsubitem2 In _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)
            If Not rowsubitem2.IsNull.CostoPrevisto() Then TotaleRigaBudget += rowsubitem2.TypedItems.CostoPrevisto
        Next

        'aggiungo il coto previsto dello stesso subitem-1
        If Not DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).IsNull.CostoPrevisto() Then TotaleRigaBudget = TotaleRigaBudget + DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.CostoPrevisto

        Return TotaleRigaBudget

    End Function

    ''' <summary>
    ''' Walks the item's Subitem1 rows from last to first and adds each row's budget. With no
    ''' matching rows the loop body never runs and the result is 0.
    ''' </summary>
    Private Function CalcolaTotaleFormBudget() As Double

        Dim TotaleBudget As Double = 0

        'ciclo tutte le subitem1 collegate alla item (o all'item-1..)
        Dim j As Integer
        For j = _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem).Length - 1 To 0 Step -1
            TotaleBudget = TotaleBudget + CalcolaTotaleRigaBudget(DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(j), Subitem1TypedRow).TypedItems.IDSubitem1)
        Next

        Return TotaleBudget

    End Function

    ''' <summary>
    ''' Returns the Subitem1's Ordinato, or 0 when it is null; it throws if no Subitem1 has this ID.
    ''' </summary>
    Private Function CalcolaTotaleRigaOrdinato(_IDSubitem1 As Integer) As Double

        Dim TotaleRigaOrdinato As Double = 0

        'cerco nella subitem-1 l'ordinato
        If Not DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).IsNull.Ordinato() Then TotaleRigaOrdinato = TotaleRigaOrdinato + DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.Ordinato

        Return TotaleRigaOrdinato

    End Function

    ''' <summary>
    ''' Sums Ordinato over the item's Subitem1 rows in the same way as the budget total.
    ''' </summary>
    Private Function CalcolaTotaleFormOrdinato() As Double

        Dim TotaleOrdinato As Double = 0

        'ciclo tutte le subitem1 collegate alla item (o all'item-1..)
        Dim j As Integer
        For j = _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem).Length - 1 To 0 Step -1
            TotaleOrdinato = TotaleOrdinato + CalcolaTotaleRigaOrdinato(DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(j), Subitem1TypedRow).TypedItems.IDSubitem1)
        Next

        Return TotaleOrdinato

    End Function

    ''' <summary>
    ''' Returns the Subitem1's Variante, or 0 when it is null.
    ''' </summary>
    Private Function CalcolaTotaleRigaVariante(_IDSubitem1 As Integer) As Double

        Dim TotaleRigaVariante As Double = 0

        'cerco nella subitem-1 la variante
        If Not DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).IsNull.Variante() Then TotaleRigaVariante = TotaleRigaVariante + DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.Variante

        Return TotaleRigaVariante

    End Function

    Private Function CalcolaTotaleFormVariante() As Double

        Dim TotaleVariante As Double = 0

        'ciclo tutte le subitem1 collegate alla item (o all'item-1..)
        Dim j As Integer
        For j = _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem).Length - 1 To 0 Step -1
            TotaleVariante = TotaleVariante + CalcolaTotaleRigaVariante(DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(j), Subitem1TypedRow).TypedItems.IDSubitem1)
        Next

        Return TotaleVariante

    End Function

    ''' <summary>
    ''' Returns the Subitem1's Scorporo, or 0 when it is null.
    ''' </summary>
    Private Function CalcolaTotaleRigaScorporo(_IDSubitem1 As Integer) As Double

        Dim TotaleRigaScorporo As Double = 0

        'cerco nella subitem-1 lo scorporo
        If Not DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).IsNull.Scorporo() Then TotaleRigaScorporo = TotaleRigaScorporo + DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.Scorporo

        Return TotaleRigaScorporo

    End Function

    Private Function CalcolaTotaleFormScorporo() As Double

        Dim TotaleScorporo As Double = 0

        'ciclo tutte le subitem1 collegate alla item (o all'item-1..)
        Dim j As Integer
        For j = _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem).Length - 1 To 0 Step -1
            TotaleScorporo = TotaleScorporo + CalcolaTotaleRigaScorporo(DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(j), Subitem1TypedRow).TypedItems.IDSubitem1)
        Next

        Return TotaleScorporo

    End Function

    Private Sub BudgetLivello1Form_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        'test con eliminazione e aggiunta di un budgetcontrol nel suo pannello relativo
        Me.SuspendLayout()

        'rimuovo tutti i controlli dal pannello delle righe
        Dim i As Integer

        ' Walking backwards keeps the remaining indexes valid while removing. The DirectCast
        ' assumes the panel holds only row controls, and any other control type would throw here.
        For i = pnlRighe.Controls.Count - 1 To 0 Step -1

            Dim BudgetControl As RigaOrdinatoLivello1Control = DirectCast(pnlRighe.Controls(i), RigaOrdinatoLivello1Control)

            BudgetControl.Hide()
            pnlRighe.Controls.Remove(BudgetControl)
            BudgetControl = Nothing

        Next i

        ' Fallback height, used only if no rows exist. In that case the panel height below still
        ' becomes 0.
        Dim ControlHeight As Integer = 20

        'ciclo tutte le subitem-1 filtrate dalla item-1
        For i = _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem).Length - 1 To 0 Step -1

            'popolo il control
            Dim c As New RigaOrdinatoLivello1Control(_dsProgetto, DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(i), Subitem1TypedRow).TypedItems.IDSubitem1)

            ' The height is read before the control is added to the panel; the last control
            ' created supplies the height used for every row.
            ControlHeight = c.Height 'prendo l'altezza dalla inizializzazione perchè muta con l'inserimento del child.

            pnlRighe.Controls.Add(c)

            c.Dock = DockStyle.Top
            ' TabIndex follows the row's index in the Select result, so tab order matches the data
            ' order regardless of the order in which controls are added.
            c.TabIndex = i

            'aggiungo l'handler
            AddHandler c.Changed, AddressOf NewRigaOrdinatoLivello1Control_Changed

        Next i

        ' The "#,##0.00" format shows 1234.5 as 1,234.50 under an English culture; the separators
        ' follow the current culture.
        txtTotaleBudget.Text = CalcolaTotaleFormBudget.ToString("#,##0.00")
        txtTotaleOrdinato.Text = CalcolaTotaleFormOrdinato.ToString("#,##0.00")
        txtTotaleVarianti.Text = CalcolaTotaleFormVariante.ToString("#,##0.00")
        txtTotaleScorpori.Text = CalcolaTotaleFormScorporo.ToString("#,##0.00")

        'imposto l'altezza del form in funzione del numero di controlli inseriti.
        pnlRighe.Height = ControlHeight * (_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem).Length)
        ' Form height is a 26-pixel allowance plus the three panels. For example, a 40 header, 30
        ' totals and 3 rows of 25 give 26+40+30+75 = 171.
        Me.Height = 26 + pnlIntestazione.Height + pnlTotali.Height + pnlRighe.Height

        Me.ResumeLayout()

    End Sub

    ''' <summary>
    ''' The dataset received from the row becomes the form's and every row's current dataset, so
    ''' later totals and row edits all work on the same instance.
    ''' </summary>
    Private Sub NewRigaOrdinatoLivello1Control_Changed(ByRef sender As RigaOrdinatoLivello1Control, ByRef dsProgetto As ProgettoDataSet)

        _dsProgetto = dsProgetto

        'aggiorno i campi calcolo (inizialmente solo per l'ultima aggiunta..) del messaggio successivo (es. totalelineare)
        Dim i As Integer
        ' Every control in the panel is cast to the row type, so the panel must contain only row
        ' controls.
        For i = 0 To pnlRighe.Controls.Count - 1
            DirectCast(pnlRighe.Controls(i), RigaOrdinatoLivello1Control).dsProgetto = dsProgetto
        Next

        txtTotaleBudget.Text = CalcolaTotaleFormBudget.ToString("#,##0.00")
        txtTotaleOrdinato.Text = CalcolaTotaleFormOrdinato.ToString("#,##0.00")
        txtTotaleVarianti.Text = CalcolaTotaleFormVariante.ToString("#,##0.00")
        txtTotaleScorpori.Text = CalcolaTotaleFormScorporo.ToString("#,##0.00")

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Moving focus to a totals box makes the row control that had focus raise its Leave and
        ' validation events before the dialog closes.
        txtTotaleBudget.Focus()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        ' This handler only closes the dialog; it does not itself undo any changes already made to
        ' the dataset.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
