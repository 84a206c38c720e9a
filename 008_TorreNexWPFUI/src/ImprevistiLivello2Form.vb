Imports TorreNex.Data

''' <summary>
''' Contingencies of the sub-activities (Subitem2) of one activity (Subitem1), one
''' RigaImprevistiLivello2Control per sub-activity. RigaImprevistiLivello1Control opens it on a copy
''' of the dataset; after OK the caller reads the edited copy back through dsProgetto. Nothing is
''' saved here.
''' </summary>
Public Class ImprevistiLivello2Form

#Region "Fields"
    Private _IDSubitem1 As Integer
    Private _dsProgetto As ProgettoDataSet
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Only stores the inputs; the rows are built in Load.
    ''' </summary>
    Public Sub New(ByRef dsProgetto As ProgettoDataSet, ByVal Titolo As String, ByVal IDSubitem1 As Integer)
        Me.InitializeComponent()
        _dsProgetto = dsProgetto
        lblTitolo.Text = Titolo
        _IDSubitem1 = IDSubitem1
    End Sub
#End Region

#Region "Formule calcolo"
    ''' <summary>
    ''' Sums CostoPrevisto over the activity's sub-activities, skipping nulls. No rows gives 0.
    ''' </summary>
    Private Function CalcolaTotaleFormBudget() As Double
        Dim retVal As Double = 0
        For Each currentSubitem2Row As Subitem2TypedRow In _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)
            If Not currentSubitem2Row.IsNull.CostoPrevisto Then retVal = retVal + currentSubitem2Row.TypedItems.CostoPrevisto
        Next
        Return retVal
    End Function

    Private Function CalcolaTotaleFormImprevisti() As Double
        Dim retVal As Double = 0
        For Each currentSubitem2Row As Subitem2TypedRow In _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)
            If Not currentSubitem2Row.IsNull.CostoImprevisto Then retVal = retVal + currentSubitem2Row.TypedItems.CostoImprevisto
        Next
        Return retVal
    End Function
#End Region

#Region "Form"
    Private Sub ImprevistiLivello2Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Pulisco la form
        Me.SuspendLayout()
        ' Every control in pnlRighe must be a RigaImprevistiLivello2Control, or this cast throws.
        For item As Integer = (pnlRighe.Controls.Count - 1) To 0 Step -1
            Dim aRigaControl As RigaImprevistiLivello2Control = CType(pnlRighe.Controls(item), RigaImprevistiLivello2Control)
            aRigaControl.Hide()
            pnlRighe.Controls.Remove(aRigaControl)
            aRigaControl = Nothing
        Next

        ' Riempio la form di controlli
        Dim subAttivita() As System.Data.DataRow = _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)
        Dim rigaHeight As Integer = 20
        ' Rows are added last to first because later Top-docked controls stack above earlier ones,
        ' so this puts the first sub-activity at the top.
        For rowIndex As Integer = (subAttivita.Length - 1) To 0 Step -1
            Dim currentRigaControl As New RigaImprevistiLivello2Control(_dsProgetto, CType(subAttivita(rowIndex), Subitem2TypedRow).TypedItems.IDSubitem2)
            rigaHeight = currentRigaControl.Height
            pnlRighe.Controls.Add(currentRigaControl)
            currentRigaControl.Dock = DockStyle.Top
            currentRigaControl.TabIndex = rowIndex
            AddHandler currentRigaControl.Changed, AddressOf RigaImprevistiLivello2Control_Changed
        Next

        ' Imposto i totali a video
        txtTotaleBudget.Text = CalcolaTotaleFormBudget().ToString("#,##0.00")
        txtTotaleImprevisto.Text = CalcolaTotaleFormImprevisti().ToString("#,##0.00")

        ' Imposto le altezze
        pnlRighe.Height = rigaHeight * subAttivita.Length
        Me.Height = (26 + ToolStrip1.Height + pnlIntestazione.Height + pnlTotali.Height + pnlRighe.Height)
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' A row reports the dataset it changed after ModificaImprevistoForm. It becomes the form's and
    ''' every row's, and the totals are recomputed from it.
    ''' </summary>
    Private Sub RigaImprevistiLivello2Control_Changed(ByRef sender As RigaImprevistiLivello2Control, ByRef dsProgetto As ProgettoDataSet)
        _dsProgetto = dsProgetto

        For index As Integer = 0 To pnlRighe.Controls.Count - 1
            CType(pnlRighe.Controls(index), RigaImprevistiLivello2Control).dsProgetto = dsProgetto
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
