' Shows one project's items as a stack of row controls and keeps running totals of planned and
' unforeseen costs. Load fills a ProgettoBusiness for the project ID, builds one
' RigaImprevistiMacroControl per Item row and computes both totals. When a row control raises
' Changed, the form adopts the dataset it passes, hands that dataset to every row control so all
' of them share it, and recomputes the totals. OK saves through Update and closes only on success,
' while Annulla closes with Cancel without calling Update.
Imports TorreNex.Parameters
Imports TorreNex.Data
Imports TorreNex.Business
Imports Framework.Business

Public Class ImprevistiMacroForm

#Region "Fields"
    ''' <summary>
    ''' Project key from the constructor, read only in Load to build the load parameter.
    ''' </summary>
    Private _IDProgetto As Integer
    ''' <summary>
    ''' Created in Load, so the total methods, the Changed handler and the save all depend on Load
    ''' having run.
    ''' </summary>
    Private _sysProgetto As ProgettoBusiness
#End Region

#Region "Constructor"
    Public Sub New(ByVal IDProgetto As Integer)
        Me.InitializeComponent()
        _IDProgetto = IDProgetto
    End Sub
#End Region

#Region "Formule calcolo"
    ''' <summary>
    ''' Adds CostoPrevisto of every Subitem1 row with this IDItem and of each Subitem2 child of
    ''' those rows, skipping null values. For example, Subitem1 values 100 and null with children 30
    ''' and 20 give 150. No matching rows gives 0.
    ''' </summary>
    Private Function CalcolaTotaleRigaBudget(ByVal _IDItem As Integer) As Double
        Dim retVal As Double = 0
        For Each currentSubitem1Row As Subitem1TypedRow In _sysProgetto.Data.TypedTables.Subitem1.Select(_sysProgetto.Data.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)
            If Not currentSubitem1Row.IsNull.CostoPrevisto Then retVal = retVal + currentSubitem1Row.TypedItems.CostoPrevisto
            For Each currentSubitem2Row As Subitem2TypedRow In _sysProgetto.Data.TypedTables.Subitem2.Select(_sysProgetto.Data.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & currentSubitem1Row.TypedItems.IDSubitem1)
                If Not currentSubitem2Row.IsNull.CostoPrevisto Then retVal = retVal + currentSubitem2Row.TypedItems.CostoPrevisto
            Next
        Next
        Return retVal
    End Function
    ''' <summary>
    ''' Grand planned total as the sum of the per-item totals over all Item rows. The reverse loop
    ''' does not change the sum, and an empty table gives 0.
    ''' </summary>
    Private Function CalcolaTotaleFormBudget() As Double
        Dim retVal As Double = 0
        For index As Integer = (_sysProgetto.Data.TypedTables.Item.Rows.Count - 1) To 0 Step -1
            retVal = retVal + CalcolaTotaleRigaBudget(CType(_sysProgetto.Data.TypedTables.Item.Rows(index), ItemTypedRow).TypedItems.IDItem)
        Next
        Return retVal
    End Function

    ''' <summary>
    ''' Same traversal as the planned-cost total, but summing CostoImprevisto at both levels.
    ''' </summary>
    Private Function CalcolaTotaleRigaImprevisti(ByVal _IDItem As Integer) As Double
        Dim retVal As Double = 0
        For Each currentSubitem1Row As Subitem1TypedRow In _sysProgetto.Data.TypedTables.Subitem1.Select(_sysProgetto.Data.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)
            If Not currentSubitem1Row.IsNull.CostoImprevisto Then retVal = retVal + currentSubitem1Row.TypedItems.CostoImprevisto
            For Each currentSubitem2Row As Subitem2TypedRow In _sysProgetto.Data.TypedTables.Subitem2.Select(_sysProgetto.Data.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & currentSubitem1Row.TypedItems.IDSubitem1)
                If Not currentSubitem2Row.IsNull.CostoImprevisto Then retVal = retVal + currentSubitem2Row.TypedItems.CostoImprevisto
            Next
        Next
        Return retVal
    End Function
    ''' <summary>
    ''' Grand unforeseen total over all Item rows, with 0 when there are none.
    ''' </summary>
    Private Function CalcolaTotaleFormImprevisti() As Double
        Dim retVal As Double = 0
        For index As Integer = (_sysProgetto.Data.TypedTables.Item.Rows.Count - 1) To 0 Step -1
            retVal = retVal + CalcolaTotaleRigaImprevisti(CType(_sysProgetto.Data.TypedTables.Item.Rows(index), ItemTypedRow).TypedItems.IDItem)
        Next
        Return retVal
    End Function
#End Region

#Region "Form"
    Private Sub BudgetForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Carico il business
        _sysProgetto = New ProgettoBusiness(New ProgettoLoadByIDProgettoDatasetParameter(_IDProgetto))
        ' If Fill fails, the database error message and source are shown, the form closes and the
        ' method returns before any row controls are built.
        If Not _sysProgetto.Fill(BusinessLoadEnum.Normal, "", True, 0) Then
            MessageBox.Show("Errore durante il caricamento dati dal database:" & vbCr & _sysProgetto.DBException.Message & vbCr & _sysProgetto.DBException.Source & vbCr, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Return
        End If

        ' Pulisco la form
        Me.SuspendLayout()
        Dim item As Integer
        ' Removing from the last index down keeps the indices still to visit valid. The cast
        ' expects the panel to hold only row controls.
        For item = (pnlRighe.Controls.Count - 1) To 0 Step -1
            Dim aRigaControl As RigaImprevistiMacroControl = CType(pnlRighe.Controls(item), RigaImprevistiMacroControl)
            aRigaControl.Hide()
            pnlRighe.Controls.Remove(aRigaControl)
            aRigaControl = Nothing
        Next

        ' Riempio la form di controlli
        Dim rigaHeight As Integer = 20
        ' Items are added in reverse with Dock Top, and the last control added docks topmost, so
        ' the first Item row ends up at the top. TabIndex follows the table order.
        For rowIndex As Integer = (_sysProgetto.Data.TypedTables.Item.Rows.Count - 1) To 0 Step -1
            Dim currentRigaControl As New RigaImprevistiMacroControl(_sysProgetto.Data, CType(_sysProgetto.Data.TypedTables.Item.Rows.Item(rowIndex), ItemTypedRow).TypedItems.IDItem)
            ' The last created control's height sizes the panel. It stays 20 when there are no
            ' items, which still gives a panel height of 0.
            rigaHeight = currentRigaControl.Height
            pnlRighe.Controls.Add(currentRigaControl)
            currentRigaControl.Dock = DockStyle.Top
            currentRigaControl.TabIndex = rowIndex
            AddHandler currentRigaControl.Changed, AddressOf RigaImprevistiMacroControl_Changed
        Next

        ' Imposto il totale a video e il titolo della maschera
        txtTotaleBudget.Text = CalcolaTotaleFormBudget().ToString("#,##0.00")
        txtTotaleImprevisto.Text = CalcolaTotaleFormImprevisti().ToString("#,##0.00")

        ' Imposto le altezze
        pnlRighe.Height = rigaHeight * _sysProgetto.Data.TypedTables.Item.Rows.Count
        ' The form height is the fixed 26 plus the toolbar, header, totals and rows panel heights.
        Me.Height = (26 + ToolStrip1.Height + pnlIntestazione.Height + pnlTotali.Height + pnlRighe.Height)
        Me.ResumeLayout()
    End Sub
    ''' <summary>
    ''' Raised by a row control after an edit, carrying the dataset it now holds.
    ''' </summary>
    Private Sub RigaImprevistiMacroControl_Changed(ByRef sender As RigaImprevistiMacroControl, ByRef dsProgetto As ProgettoDataSet)
        _sysProgetto.Data = dsProgetto

        ' Sincronizzo invariante
        For index As Integer = 0 To pnlRighe.Controls.Count - 1
            ' Pointing every row at the same dataset as the business object means later edits and
            ' the totals read one consistent copy.
            CType(pnlRighe.Controls(index), RigaImprevistiMacroControl).dsProgetto = dsProgetto
        Next

        ' Imposto il totale
        txtTotaleBudget.Text = CalcolaTotaleFormBudget.ToString("#,##0.00")
        txtTotaleImprevisto.Text = CalcolaTotaleFormImprevisti.ToString("#,##0.00")
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' On failure the dialog stays open with the error, so the user can retry or cancel.
        If _sysProgetto.Update(BusinessLoadEnum.Normal, "") Then
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Else
            MessageBox.Show("Errore durante l'aggiornamento dati nel database:" & vbCr & _sysProgetto.DBException.Message & vbCr & _sysProgetto.DBException.Source & vbCr, "Errore", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub
    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        ' Update is never called here, so edits stay only in the in-memory dataset.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
#End Region
End Class
