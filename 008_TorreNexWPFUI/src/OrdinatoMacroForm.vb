' The form loads one project by ID into a ProgettoBusiness, shows one RigaOrdinatoMacroControl per
' Item row, and displays four totals: budget, Ordinato, Variante and Scorporo. Each total sums
' Subitem1 rows linked to every Item by IDItem, and the budget also adds the Subitem2 rows under
' each Subitem1. _sysProgetto is created in Load, and every other handler and total function
' depends on it. When a row control raises Changed, its dataset is pushed to all rows and the
' totals are recomputed. OK saves through Update, and the orders list dialog triggers a full
' reload.
Imports TorreNex.Business
Imports TorreNex.Parameters
Imports Framework.Business

Imports TorreNex.Data
Imports Framework.Data

Imports Microsoft.Reporting.WinForms
Imports System.Drawing.Printing

Imports TorreNex.WPFUI.Mediators
Imports TorreNex.WPFUI.Mediators.ItemControls
Imports TorreNex.WPFUI.ProgettoDataSet

Imports TorreNex.WPFUI.Visualizzazione

Public Class OrdinatoMacroForm

    ''' <summary>
    ''' Set once in the constructor, then used to build the load parameter in Load and passed to
    ''' ElencoOrdiniWindow.
    ''' </summary>
    Private _IDProgetto As Integer
    ''' <summary>
    ''' Nothing until Load runs, so the Calcola functions and the button handlers must not be
    ''' reached before it.
    ''' </summary>
    Private _sysProgetto As ProgettoBusiness

    ''' <summary>
    ''' Only stores the ID; no data is read until Load.
    ''' </summary>
    Public Sub New(ByVal IDProgetto As Integer)
        InitializeComponent()
        _IDProgetto = IDProgetto

    End Sub

    ''' <summary>
    ''' Adds CostoPrevisto across two levels and skips nulls. For example, a Subitem1 of 100 with
    ''' Subitem2 children of 30 and null gives 130. An IDItem with no Subitem1 rows returns 0.
    ''' </summary>
    Private Function CalcolaTotaleRigaBudget(ByVal _IDItem As Integer) As Double
        Dim totaleRiga As Double = 0

        ' The DataTable.Select filter is built as text, for example "IDItem = 7", from the typed
        ' column name.
        For Each row As Subitem1TypedRow In _
        _sysProgetto.Data.TypedTables.Subitem1.Select(_sysProgetto.Data.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName + " = " + CStr(_IDItem))
            If Not row.IsNull.CostoPrevisto Then
                totaleRiga += row.TypedItems.CostoPrevisto
            End If
            For Each row2 As Subitem2TypedRow In _
              _sysProgetto.Data.TypedTables.Subitem2.Select(_sysProgetto.Data.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName + " = " + CStr(row.TypedItems.IDSubitem1))
                If Not row2.IsNull.CostoPrevisto Then
                    totaleRiga += row2.TypedItems.CostoPrevisto
                End If
            Next
        Next
        Return totaleRiga

    End Function

    ''' <summary>
    ''' Walks the Item rows from last to first; order does not affect the sum, and an empty Item
    ''' table gives 0.
    ''' </summary>
    Private Function CalcolaTotaleFormBudget() As Double
        Dim totale As Double = 0
        For i As Integer = _sysProgetto.Data.TypedTables.Item.Rows.Count - 1 To 0 Step -1
            totale += CalcolaTotaleRigaBudget(CType(_sysProgetto.Data.TypedTables.Item.Rows(i), ItemTypedRow).TypedItems.IDItem)
        Next
        Return totale
    End Function

    ''' <summary>
    ''' Unlike the budget, Ordinato is read only at the Subitem1 level; Subitem2 rows are not
    ''' included.
    ''' </summary>
    Private Function CalcolaTotaleRigaOrdinato(ByVal _IDItem As Integer) As Double
        Dim totaleRiga As Double = 0

        For Each row As Subitem1TypedRow In _
        _sysProgetto.Data.TypedTables.Subitem1.Select(_sysProgetto.Data.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName + " = " + CStr(_IDItem))
            If Not row.IsNull.Ordinato Then
                totaleRiga += row.TypedItems.Ordinato
            End If
        Next
        Return totaleRiga

    End Function

    ''' <summary>
    ''' Same reverse walk as the budget total, summing the per-Item Ordinato totals.
    ''' </summary>
    Private Function CalcolaTotaleFormOrdinato() As Double
        Dim totale As Double = 0
        For i As Integer = _sysProgetto.Data.TypedTables.Item.Rows.Count - 1 To 0 Step -1
            totale += CalcolaTotaleRigaOrdinato(CType(_sysProgetto.Data.TypedTables.Item.Rows(i), ItemTypedRow).TypedItems.IDItem)
        Next
        Return totale
    End Function

    ''' <summary>
    ''' Sums the non-null Variante values of the Subitem1 rows for one Item.
    ''' </summary>
    Private Function CalcolaTotaleRigaVariante(ByVal _IDItem As Integer) As Double
        Dim totaleRiga As Double = 0

        For Each row As Subitem1TypedRow In _
        _sysProgetto.Data.TypedTables.Subitem1.Select(_sysProgetto.Data.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName + " = " + CStr(_IDItem))
            If Not row.IsNull.Variante Then
                totaleRiga += row.TypedItems.Variante
            End If
        Next
        Return totaleRiga

    End Function

    ''' <summary>
    ''' Form-wide Variante total across all Item rows.
    ''' </summary>
    Private Function CalcolaTotaleFormVariante() As Double
        Dim totale As Double = 0
        For i As Integer = _sysProgetto.Data.TypedTables.Item.Rows.Count - 1 To 0 Step -1
            totale += CalcolaTotaleRigaVariante(CType(_sysProgetto.Data.TypedTables.Item.Rows(i), ItemTypedRow).TypedItems.IDItem)
        Next
        Return totale
    End Function

    ''' <summary>
    ''' Sums the non-null Scorporo values of the Subitem1 rows for one Item.
    ''' </summary>
    Private Function CalcolaTotaleRigaScorporo(ByVal _IDItem As Integer) As Double
        Dim totaleRiga As Double = 0

        For Each row As Subitem1TypedRow In _
        _sysProgetto.Data.TypedTables.Subitem1.Select(_sysProgetto.Data.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName + " = " + CStr(_IDItem))
            If Not row.IsNull.Scorporo Then
                totaleRiga += row.TypedItems.Scorporo
            End If
        Next
        Return totaleRiga

    End Function

    ''' <summary>
    ''' Form-wide Scorporo total across all Item rows.
    ''' </summary>
    Private Function CalcolaTotaleFormScorporo() As Double
        Dim totale As Double = 0
        For i As Integer = _sysProgetto.Data.TypedTables.Item.Rows.Count - 1 To 0 Step -1
            totale += CalcolaTotaleRigaScorporo(CType(_sysProgetto.Data.TypedTables.Item.Rows(i), ItemTypedRow).TypedItems.IDItem)
        Next
        Return totale
    End Function

    Private Sub BudgetForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim AltezzaRiga As Integer
        ' A new business object is created on every Load, using a parameter that selects the
        ' project by ID.
        _sysProgetto = New ProgettoBusiness(New ProgettoLoadByIDProgettoDatasetParameter(_IDProgetto))
        ' carica tutto il progetto
        If Not _sysProgetto.Fill Then
            ' When Fill fails, the database error message and source are shown, and the form
            ' closes without building any rows.
            MessageBox.Show("Errore durante il caricamento dati dal database:" + _
              Chr(13) + _sysProgetto.DBException.Message + Chr(13) + _
              _sysProgetto.DBException.Source + Chr(13), "Errore", _
              MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        Else
            ' Layout is suspended so that adding and docking many row controls triggers a single
            ' layout pass at ResumeLayout.
            Me.SuspendLayout()

            Dim ctrl As RigaOrdinatoLivello1Control
            ' Removes existing controls from the highest index down, so each removal does not
            ' shift the indexes still to be visited.
            For index As Integer = pnlRighe.Controls.Count - 1 To 0 Step -1
                ctrl = pnlRighe.Controls.Item(index)
                ctrl.Hide()
                pnlRighe.Controls.Remove(ctrl)
                ctrl = Nothing
            Next
            AltezzaRiga = 20
            Dim rowMacroCtrl As RigaOrdinatoMacroControl
            ' Creates one row control per Item row, passing it the whole dataset and the Item's
            ' IDItem. TabIndex is set to the row's position k.
            For k As Integer = _sysProgetto.Data.TypedTables.Item.Rows.Count - 1 To 0 Step -1
                rowMacroCtrl = New RigaOrdinatoMacroControl(_sysProgetto.Data, CType(_sysProgetto.Data.TypedTables.Item.Rows(k), ItemTypedRow).TypedItems.IDItem)
                AltezzaRiga = rowMacroCtrl.Height
                pnlRighe.Controls.Add(rowMacroCtrl)
                rowMacroCtrl.Dock = DockStyle.Top
                rowMacroCtrl.TabIndex = k
                ' Without this subscription, edits in a row would not refresh the totals or be
                ' shared with the other rows.
                AddHandler rowMacroCtrl.Changed, AddressOf RigaOrdinatoMacroControl_Changed
            Next

            txtTotaleBudget.Text = CalcolaTotaleFormBudget().ToString("#,##0.00")
            txtTotaleOrdinato.Text = CalcolaTotaleFormOrdinato().ToString("#,##0.00")
            txtTotaleVarianti.Text = CalcolaTotaleFormVariante().ToString("#,##0.00")
            txtTotaleScorpori.Text = CalcolaTotaleFormScorporo().ToString("#,##0.00")
            ' Each row control overwrites AltezzaRiga, so the height comes from the last one
            ' created, with 20 only if there are no rows. With no rows, pnlRighe gets height 0. For
            ' example, 12 rows of 25 px give 300 px.
            pnlRighe.Height = AltezzaRiga * _sysProgetto.Data.TypedTables.Item.Rows.Count
            ' The form height is the toolbar, header, totals and row panels stacked together, plus
            ' 26 pixels.
            Me.Height = 26 + ToolStrip1.Height + pnlIntestazione.Height + pnlTotali.Height + pnlRighe.Height
            Me.ResumeLayout()
        End If
    End Sub

    ''' <summary>
    ''' The sender supplies the dataset it changed. That dataset becomes the project data, is handed
    ''' to every row control so that all of them see the same instance, and the four totals are
    ''' recomputed from it.
    ''' </summary>
    Private Sub RigaOrdinatoMacroControl_Changed(ByRef sender As RigaOrdinatoMacroControl, ByRef dsProgetto As ProgettoDataSet)
        Dim i As Integer
        _sysProgetto.Data = dsProgetto
        ' The cast relies on pnlRighe holding only the row controls added in Load.
        For i = 0 To pnlRighe.Controls.Count - 1
            CType(pnlRighe.Controls.Item(i), RigaOrdinatoMacroControl).dsProgetto = dsProgetto
        Next

        txtTotaleBudget.Text = CalcolaTotaleFormBudget().ToString("#,##0.00")
        txtTotaleOrdinato.Text = CalcolaTotaleFormOrdinato().ToString("#,##0.00")
        txtTotaleVarianti.Text = CalcolaTotaleFormVariante().ToString("#,##0.00")
        txtTotaleScorpori.Text = CalcolaTotaleFormScorporo().ToString("#,##0.00")
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Update writes the dataset back. On failure the form stays open with the edits kept, so
        ' the user can retry or cancel.
        If _sysProgetto.Update Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            MessageBox.Show("Errore durante l'aggiornamento dati nel database:" + _
              Chr(13) + _sysProgetto.DBException.Message + Chr(13) + _
              _sysProgetto.DBException.Source + Chr(13), "Errore", _
              MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        ' Cancel closes without calling Update, so unsaved edits are not written.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnElencoOrdini_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnElencoOrdini.Click
        Dim frm As New ElencoOrdiniWindow(_IDProgetto)
        ' The project is reloaded only when the dialog result is True.
        If frm.ShowDialog Then
            'ricarica progetto ed aggiorna contenuto form
            Dim i As Integer

            ' The dataset is cleared before Fill so that the reloaded rows replace the old ones
            ' rather than being merged with them.
            _sysProgetto.Data.Clear()
            If Not _sysProgetto.Fill Then
                MessageBox.Show("Errore durante il caricamento dati dal database:" + _
                  Chr(13) + _sysProgetto.DBException.Message + Chr(13) + _
                  _sysProgetto.DBException.Source + Chr(13), "Errore", _
                  MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Close()
                Exit Sub
            End If

            ' The existing row controls are kept and given the reloaded dataset; they are not
            ' rebuilt as they are in Load.
            For i = 0 To pnlRighe.Controls.Count - 1
                Dim visItem As RigaOrdinatoMacroControl = pnlRighe.Controls.Item(i)
                visItem.dsProgetto = _sysProgetto.Data
            Next

            txtTotaleBudget.Text = CalcolaTotaleFormBudget().ToString("#,##0.00")
            txtTotaleOrdinato.Text = CalcolaTotaleFormOrdinato().ToString("#,##0.00")
            txtTotaleVarianti.Text = CalcolaTotaleFormVariante().ToString("#,##0.00")
            txtTotaleScorpori.Text = CalcolaTotaleFormScorporo().ToString("#,##0.00")

        End If
    End Sub

End Class
