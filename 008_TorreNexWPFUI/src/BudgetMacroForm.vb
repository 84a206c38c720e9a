''' <summary>
''' Loads one project's data set by its ID, shows one row control for each Item row, and displays
''' two totals: the summed planned cost and a derived standard-hours figure. The Load handler fills
''' the business object and hands the same data set to every row control. Each row's Changed event
''' passes back an updated data set, which the form stores, pushes to all rows, and uses to
''' recalculate both totals. OK saves everything through the business object, and Cancel closes
''' without saving. The form is read-only once the project row has a budget approval value.
''' </summary>
Public Class BudgetMacroForm

#Region "Variables"
    ''' <summary>
    ''' Project key kept from the constructor and used only in Load to build the load parameter.
    ''' </summary>
    Private _IDProgetto As Integer
    ''' <summary>
    ''' Created in Load, so the total calculations and the event handlers depend on Load having
    ''' filled it first.
    ''' </summary>
    Private _sysProgetto As Business.ProgettoBusiness

    ''' <summary>
    ''' True when the budget is approved. It is passed to every row control and turns the total
    ''' fields grey.
    ''' </summary>
    Private _IsReadOnly As Boolean = False
#End Region

#Region "Costruttori"
    Public Sub New(ByVal IDProgetto As Integer)
        InitializeComponent()
        _IDProgetto = IDProgetto

    End Sub
#End Region
    ''' <summary>
    ''' Adds CostoPrevisto for Subitem1 rows with this IDItem, plus the Subitem2 rows under each of
    ''' them, and skips null costs. For example, a Subitem1 cost of 100 with child costs of 20 and
    ''' 30 gives 150. No matching rows gives 0.
    ''' </summary>
    Private Function CalcolaTotaleRiga(ByVal _IDItem As Integer) As Double
        Dim totale As Double = 0

        For Each dr1 As Data.Subitem1TypedRow In _sysProgetto.Data.TypedTables.Subitem1.Select(_sysProgetto.Data.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)
            If Not dr1.IsNull.CostoPrevisto Then
                totale += dr1.TypedItems.CostoPrevisto
            End If
            For Each dr2 As Data.Subitem2TypedRow In _sysProgetto.Data.TypedTables.Subitem2.Select(_sysProgetto.Data.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & dr1.TypedItems.IDSubitem1)
                If Not dr2.IsNull.CostoPrevisto Then totale += dr2.TypedItems.CostoPrevisto
            Next
        Next

        Return totale
    End Function

    ''' <summary>
    ''' Sums the per-item totals over every Item row. Walking the rows backwards does not change the
    ''' sum.
    ''' </summary>
    Private Function CalcolaTotaleForm() As Double
        Dim totale As Double = 0

        For i As Integer = _sysProgetto.Data.TypedTables.Item.Rows.Count - 1 To 0 Step -1
            totale += CalcolaTotaleRiga(CType(_sysProgetto.Data.TypedTables.Item.Rows(i), Data.ItemTypedRow).TypedItems.IDItem)
        Next

        Return totale
    End Function

    ''' <summary>
    ''' For each costed Subitem1 and Subitem2 row, hours are cost / K * (Mod / 100) / CUMod. Each
    ''' factor falls back to the value on project row 0 when the row's own value is null. For
    ''' example, cost 1000, K 2, Mod 50 and CUMod 25 gives 500 * 0.5 / 25 = 10. The result is
    ''' returned as text with no decimals.
    ''' </summary>
    Private Function CalcolaTotaleFormOreStandard() As String
        Dim totale As Double = 0
        Dim KCalcoloOreStandard, ModCalcoloOreStandard, CUModCalcoloOreStandard As Double

        For Each dri As Data.ItemTypedRow In _sysProgetto.Data.TypedTables.Item.Rows
            For Each dr1 As Data.Subitem1TypedRow In _sysProgetto.Data.TypedTables.Subitem1.Select(_sysProgetto.Data.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & dri.TypedItems.IDItem)
                If Not dr1.IsNull.CostoPrevisto Then
                    If dr1.IsNull.KCalcoloOreStandard Then KCalcoloOreStandard = _sysProgetto.Data.TypedTables.Progetto.TypedRows(0).TypedItems.KCalcoloOreStandard Else KCalcoloOreStandard = dr1.TypedItems.KCalcoloOreStandard
                    If dr1.IsNull.ModCalcoloOreStandard Then ModCalcoloOreStandard = _sysProgetto.Data.TypedTables.Progetto.TypedRows(0).TypedItems.ModCalcoloOreStandard Else ModCalcoloOreStandard = dr1.TypedItems.ModCalcoloOreStandard
                    If dr1.IsNull.CUModCalcoloOreStandard Then CUModCalcoloOreStandard = _sysProgetto.Data.TypedTables.Progetto.TypedRows(0).TypedItems.CUModCalcoloOreStandard Else CUModCalcoloOreStandard = dr1.TypedItems.CUModCalcoloOreStandard
                    ' Only rows that have a cost reach this check, so zero factors on rows without
                    ' a cost do not stop the calculation. One zero divisor makes the whole total
                    ' "Non calcolabile".
                    If KCalcoloOreStandard = 0 Or CUModCalcoloOreStandard = 0 Then
                        Return "Non calcolabile"
                    End If
                    totale += (dr1.TypedItems.CostoPrevisto / KCalcoloOreStandard) * (ModCalcoloOreStandard / 100) / CUModCalcoloOreStandard
                End If
                For Each dr2 As Data.Subitem2TypedRow In _sysProgetto.Data.TypedTables.Subitem2.Select(_sysProgetto.Data.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & dr1.TypedItems.IDSubitem1)
                    If Not dr2.IsNull.CostoPrevisto Then
                        If dr2.IsNull.KCalcoloOreStandard Then KCalcoloOreStandard = _sysProgetto.Data.TypedTables.Progetto.TypedRows(0).TypedItems.KCalcoloOreStandard Else KCalcoloOreStandard = dr2.TypedItems.KCalcoloOreStandard
                        If dr2.IsNull.ModCalcoloOreStandard Then ModCalcoloOreStandard = _sysProgetto.Data.TypedTables.Progetto.TypedRows(0).TypedItems.ModCalcoloOreStandard Else ModCalcoloOreStandard = dr2.TypedItems.ModCalcoloOreStandard
                        If dr2.IsNull.CUModCalcoloOreStandard Then CUModCalcoloOreStandard = _sysProgetto.Data.TypedTables.Progetto.TypedRows(0).TypedItems.CUModCalcoloOreStandard Else CUModCalcoloOreStandard = dr2.TypedItems.CUModCalcoloOreStandard
                        If KCalcoloOreStandard = 0 Or CUModCalcoloOreStandard = 0 Then
                            Return "Non calcolabile"
                        End If
                        totale += (dr2.TypedItems.CostoPrevisto / KCalcoloOreStandard) * (ModCalcoloOreStandard / 100) / CUModCalcoloOreStandard
                    End If
                Next
            Next
        Next
        Return totale.ToString("#,##0")
    End Function

    Private Sub BudgetForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        _sysProgetto = New Business.ProgettoBusiness(New Parameters.ProgettoLoadByIDProgettoDatasetParameter(_IDProgetto))

        ' If the fill fails, the method exits right after closing, so the code below never reads
        ' project row 0 from an unfilled data set.
        If Not _sysProgetto.Fill Then
            MessageBox.Show("Errore durante il caricamento dati dal database:" & vbCr & _sysProgetto.DBException.Message & vbCr & _sysProgetto.DBException.Source & vbCr, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End If

        ' Any non-null approval value locks the form. A null value means the budget can still be
        ' edited.
        _IsReadOnly = Not _sysProgetto.Data.TypedTables.Progetto.TypedRows(0).IsNull.ApprovazioneBudget

        Me.SuspendLayout()

        txtTotaleBudget.BackColor = IIf(_IsReadOnly, Color.Silver, SystemColors.Window)
        pnlTotaleBudget.BackColor = IIf(_IsReadOnly, Color.Silver, SystemColors.Window)

        Dim r As RigaBudgetMacroControl
        ' Removes existing row controls from the last index down, so the remaining indexes stay
        ' valid while the collection shrinks.
        For i As Integer = Me.pnlRighe.Controls.Count - 1 To 0 Step -1
            r = Me.pnlRighe.Controls(i)
            r.Hide()
            Me.pnlRighe.Controls.Remove(r)
            r = Nothing
        Next

        Dim altezzariga As Integer = 20
        For i As Integer = _sysProgetto.Data.TypedTables.Item.Rows.Count - 1 To 0 Step -1
            ' Each row gets the shared data set, its item ID and the lock flag. Its TabIndex
            ' follows the item's position in the table.
            r = New RigaBudgetMacroControl(_sysProgetto.Data, CType(_sysProgetto.Data.TypedTables.Item.Rows(i), Data.ItemTypedRow).TypedItems.IDItem, _IsReadOnly)
            altezzariga = r.Height
            Me.pnlRighe.Controls.Add(r)
            r.Dock = DockStyle.Top
            r.TabIndex = i
            AddHandler r.Changed, AddressOf RigaBudgetMacroControl_Changed
        Next
        txtTotaleBudget.Text = CalcolaTotaleForm().ToString("#,##0.00")
        Me.txtTotaleOreStandard.Text = CalcolaTotaleFormOreStandard()
        ' Assumes every row control has the same height as the last one created. With no items,
        ' the panel height becomes 0.
        Me.pnlRighe.Height = altezzariga * _sysProgetto.Data.TypedTables.Item.Rows.Count
        ' Sizes the form to the sum of the toolbar, the three panels and a fixed 15-pixel margin.
        Me.Height = 3 * 5 + ToolStrip1.Height + Me.pnlIntestazione.Height + Me.pnlTotali.Height + Me.pnlRighe.Height

        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Adopts the data set from the edited row and assigns it to every row, so all rows and both
    ''' totals read the same data before the totals are recalculated.
    ''' </summary>
    Private Sub RigaBudgetMacroControl_Changed(ByRef sender As RigaBudgetMacroControl, ByRef dsProgetto As Data.ProgettoDataSet)
        _sysProgetto.Data = dsProgetto
        ' aggiorniamo il dataset anche sulle altre righe
        For i As Integer = 0 To Me.pnlRighe.Controls.Count - 1
            Dim r As RigaBudgetMacroControl = Me.pnlRighe.Controls.Item(i)
            r.dsProgetto = dsProgetto
        Next
        txtTotaleBudget.Text = CalcolaTotaleForm().ToString("#,##0.00")
        ' 2008-10-01 aggiorniamo il totale ore standard
        Me.txtTotaleOreStandard.Text = CalcolaTotaleFormOreStandard()
        ' 2008-10-01 fine
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Runs before Update, so anything it recalculates in the data set is part of what gets
        ' saved.
        Me._sysProgetto.RicalcolaNonOrdinato()
        If _sysProgetto.Update(Framework.Business.BusinessLoadEnum.Default, "") Then
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Else
            ' On failure the form stays open with its edits kept, so the user can try OK again or
            ' cancel.
            MessageBox.Show("Errore durante l'aggiornamento dati nel database:" & vbCr & _sysProgetto.DBException.Message & vbCr & _sysProgetto.DBException.Source & vbCr, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        ' Closes without calling Update, so edits made in this form are not written to the
        ' database here.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
End Class
