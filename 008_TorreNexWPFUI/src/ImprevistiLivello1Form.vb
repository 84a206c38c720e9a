Imports TorreNex.Data

''' <summary>
''' Contingencies of the activities (Subitem1) of one macro activity (Item), one
''' RigaImprevistiLivello1Control per activity. RigaImprevistiMacroControl opens it on a copy of the
''' dataset; after OK the caller reads the edited copy back through dsProgetto. Nothing is saved
''' here.
''' </summary>
Public Class ImprevistiLivello1Form

#Region "Fields"
    Private _IDItem As Integer
    Private _dsProgetto As ProgettoDataSet
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Only stores the inputs; the rows are built in Load.
    ''' </summary>
    Public Sub New(ByRef dsProgetto As ProgettoDataSet, ByVal Titolo As String, ByVal IDItem As Integer)
        Me.InitializeComponent()
        _dsProgetto = dsProgetto
        lblTitolo.Text = Titolo
        _IDItem = IDItem
    End Sub
#End Region

#Region "Formule calcolo"
    ''' <summary>
    ''' The activity's own planned cost plus that of its sub-activities, skipping nulls.
    ''' </summary>
    Private Function CalcolaTotaleRigaBudget(ByVal IDSubitem1 As Integer) As Double
        Dim retVal As Double = 0
        For Each currentSubitem1Row As Subitem1TypedRow In _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & IDSubitem1)
            If Not currentSubitem1Row.IsNull.CostoPrevisto Then retVal = retVal + currentSubitem1Row.TypedItems.CostoPrevisto
        Next
        For Each currentSubitem2Row As Subitem2TypedRow In _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & IDSubitem1)
            If Not currentSubitem2Row.IsNull.CostoPrevisto Then retVal = retVal + currentSubitem2Row.TypedItems.CostoPrevisto
        Next
        Return retVal
    End Function
    Private Function CalcolaTotaleFormBudget() As Double
        Dim retVal As Double = 0
        For Each currentSubitem1Row As Subitem1TypedRow In _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)
            retVal = retVal + CalcolaTotaleRigaBudget(currentSubitem1Row.TypedItems.IDSubitem1)
        Next
        Return retVal
    End Function

    ''' <summary>
    ''' Same walk as the budget total, over the unforeseen cost.
    ''' </summary>
    Private Function CalcolaTotaleRigaImprevisti(ByVal IDSubitem1 As Integer) As Double
        Dim retVal As Double = 0
        For Each currentSubitem1Row As Subitem1TypedRow In _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & IDSubitem1)
            If Not currentSubitem1Row.IsNull.CostoImprevisto Then retVal = retVal + currentSubitem1Row.TypedItems.CostoImprevisto
        Next
        For Each currentSubitem2Row As Subitem2TypedRow In _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & IDSubitem1)
            If Not currentSubitem2Row.IsNull.CostoImprevisto Then retVal = retVal + currentSubitem2Row.TypedItems.CostoImprevisto
        Next
        Return retVal
    End Function
    Private Function CalcolaTotaleFormImprevisti() As Double
        Dim retVal As Double = 0
        For Each currentSubitem1Row As Subitem1TypedRow In _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)
            retVal = retVal + CalcolaTotaleRigaImprevisti(currentSubitem1Row.TypedItems.IDSubitem1)
        Next
        Return retVal
    End Function
#End Region

#Region "Form"
    Private Sub ImprevistiLivello1Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Pulisco la form
        Me.SuspendLayout()
        ' Every control in pnlRighe must be a RigaImprevistiLivello1Control, or this cast throws.
        For item As Integer = (pnlRighe.Controls.Count - 1) To 0 Step -1
            Dim aRigaControl As RigaImprevistiLivello1Control = CType(pnlRighe.Controls(item), RigaImprevistiLivello1Control)
            aRigaControl.Hide()
            pnlRighe.Controls.Remove(aRigaControl)
            aRigaControl = Nothing
        Next

        ' Riempio la form di controlli
        Dim attivita() As System.Data.DataRow = _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)
        Dim rigaHeight As Integer = 20
        ' Rows are added last to first because later Top-docked controls stack above earlier ones,
        ' so this puts the first activity at the top.
        For rowIndex As Integer = (attivita.Length - 1) To 0 Step -1
            Dim currentRigaControl As New RigaImprevistiLivello1Control(_dsProgetto, CType(attivita(rowIndex), Subitem1TypedRow).TypedItems.IDSubitem1)
            rigaHeight = currentRigaControl.Height
            pnlRighe.Controls.Add(currentRigaControl)
            currentRigaControl.Dock = DockStyle.Top
            currentRigaControl.TabIndex = rowIndex
            AddHandler currentRigaControl.Changed, AddressOf RigaImprevistiLivello1Control_Changed
        Next

        ' Imposto i totali a video
        txtTotaleBudget.Text = CalcolaTotaleFormBudget().ToString("#,##0.00")
        txtTotaleImprevisto.Text = CalcolaTotaleFormImprevisti().ToString("#,##0.00")

        ' Imposto le altezze
        pnlRighe.Height = rigaHeight * attivita.Length
        Me.Height = (26 + ToolStrip1.Height + pnlIntestazione.Height + pnlTotali.Height + pnlRighe.Height)
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' A row reports the dataset it changed (its own after ModificaImprevistoForm, or the copy
    ''' edited in ImprevistiLivello2Form). That dataset replaces the form's own and is handed to
    ''' every row, so the totals and all rows read the same data.
    ''' </summary>
    Private Sub RigaImprevistiLivello1Control_Changed(ByRef sender As RigaImprevistiLivello1Control, ByRef dsProgetto As ProgettoDataSet)
        _dsProgetto = dsProgetto

        For index As Integer = 0 To pnlRighe.Controls.Count - 1
            CType(pnlRighe.Controls(index), RigaImprevistiLivello1Control).dsProgetto = dsProgetto
        Next

        txtTotaleBudget.Text = CalcolaTotaleFormBudget().ToString("#,##0.00")
        txtTotaleImprevisto.Text = CalcolaTotaleFormImprevisti().ToString("#,##0.00")
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        txtTotaleBudget.Focus()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
#End Region

#Region "Proprietà"
    ''' <summary>
    ''' The caller reads the edited dataset back through this property after OK.
    ''' </summary>
    Public ReadOnly Property dsProgetto() As ProgettoDataSet
        Get
            Return _dsProgetto
        End Get
    End Property
#End Region

End Class
