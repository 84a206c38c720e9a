' A WinForms user control that shows one item of a project dataset: its order, code, client code
' and description, plus budget and contingency totals summed over two levels of subitems. The
' fields are filled on Load and again each time the dataset property is set. The detail label
' opens a dialog on a copy of the dataset, and the Changed event carries the dialog's dataset back
' only when the dialog returns OK.
Imports TorreNex.Data

Public Class RigaImprevistiMacroControl

    Public Event Changed(ByRef sender As RigaImprevistiMacroControl, ByRef dsProgetto As ProgettoDataSet)

    Private _dsProgetto As ProgettoDataSet
    Private _IDItem As Integer

    Public Sub New(ByRef dsProgetto As ProgettoDataSet, ByVal IDItem As Integer)
        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()
        _dsProgetto = dsProgetto
        _IDItem = IDItem
    End Sub

    Private Function CalcolaTotaleBudget() As Double
        Dim TotaleBudget As Double = 0

        ' Subitem1 rows are picked by IDItem, then Subitem2 rows by each subitem's IDSubitem1, and
        ' null costs are skipped. For example, 100 with children 20 and null gives 120, and no
        ' rows give 0.
        For Each SI1 As Subitem1TypedRow In _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)
            If Not SI1.IsNull.CostoPrevisto() Then TotaleBudget = TotaleBudget + SI1.TypedItems.CostoPrevisto
            For Each SI2 As Subitem2TypedRow In _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & SI1.TypedItems.IDSubitem1)
                If Not SI2.IsNull.CostoPrevisto() Then TotaleBudget = TotaleBudget + SI2.TypedItems.CostoPrevisto
            Next
        Next

        Return TotaleBudget
    End Function

    Private Function CalcolaTotaleImprevisti() As Double
        Dim TotaleImprevisti As Double = 0

        ' Walks the same two levels as the budget total but sums CostoImprevisto, so both
        ' traversals must be changed together.
        For Each SI1 As Subitem1TypedRow In _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)
            If Not SI1.IsNull.CostoImprevisto() Then TotaleImprevisti = TotaleImprevisti + SI1.TypedItems.CostoImprevisto
            For Each SI2 As Subitem2TypedRow In _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & SI1.TypedItems.IDSubitem1)
                If Not SI2.IsNull.CostoImprevisto() Then TotaleImprevisti = TotaleImprevisti + SI2.TypedItems.CostoImprevisto
            Next
        Next

        Return TotaleImprevisti
    End Function

    Private Sub PopolaCampi()
        ' Select returns an array, so index 0 throws when no Item row has this IDItem.
        Dim ItemRow As ItemTypedRow = _dsProgetto.TypedTables.Item.Select(_dsProgetto.TypedTables.Item.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(0)
        txtOrdine.Text = ItemRow.TypedItems.Ordine
        txtCodice.Text = ItemRow.TypedItems.Codice
        ' When CodiceCliente is null, the box is cleared.
        If Not ItemRow.IsNull.CodiceCliente() Then txtCodiceCliente.Text = ItemRow.TypedItems.CodiceCliente Else txtCodiceCliente.Text = ""
        txtDescrizione.Text = ItemRow.TypedItems.Descrizione

        ' The format gives grouping and two decimals in the current culture, e.g. 1234.5 becomes
        ' "1,234.50" in English.
        txtBudget.Text = CalcolaTotaleBudget.ToString("#,##0.00")
        txtImprevisto.Text = CalcolaTotaleImprevisti.ToString("#,##0.00")
    End Sub

    Private Sub RigaBudgetMacroControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopolaCampi()
    End Sub

    Private Sub lblDettaglio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDettaglio.Click
        txtImprevisto.Focus()

        ' Because the dialog edits a copy, a cancelled dialog leaves this control's dataset
        ' untouched, and Using disposes the form afterwards.
        Using frm As New ImprevistiLivello1Form(_dsProgetto.Copy, txtDescrizione.Text, _IDItem)
            If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                RaiseEvent Changed(Me, frm.dsProgetto)
            End If
        End Using

    End Sub

    Public Property dsProgetto() As ProgettoDataSet
        Get
            Return _dsProgetto
        End Get
        Set(ByVal value As ProgettoDataSet)
            ' The field is assigned before PopolaCampi, which reads it.
            _dsProgetto = value
            PopolaCampi()
        End Set
    End Property
End Class
