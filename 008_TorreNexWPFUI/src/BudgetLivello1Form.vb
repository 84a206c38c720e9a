Imports TorreNex.Data

''' <summary>
''' Budget of the activities (Subitem1) of one macro activity (Item), one RigaBudgetLivello1Control
''' per activity. RigaBudgetMacroControl opens it on a copy of the dataset; the rows edit only that
''' copy, and after OK the caller reads it back through dsProgetto. Nothing is saved here.
''' </summary>
Public Class BudgetLivello1Form

#Region "Variabili"
    Private _IDItem As Integer
    Private _dsProgetto As ProgettoDataSet
    Private _IsReadOnly As Boolean = False
#End Region

#Region "Costruttore"
    ''' <summary>
    ''' Only stores the inputs; the rows are built in Load.
    ''' </summary>
    Public Sub New(ByRef dsProgetto As ProgettoDataSet, ByVal Titolo As String, ByVal IDItem As Integer)

        InitializeComponent()

        _dsProgetto = dsProgetto
        lblTitolo.Text = Titolo
        _IDItem = IDItem
        ' As in BudgetMacroForm and BudgetLivello2Form, any value in ApprovazioneBudget locks every
        ' row. The Progetto table must hold at least one row.
        _IsReadOnly = Not dsProgetto.TypedTables.Progetto.TypedRows(0).IsNull.ApprovazioneBudget

    End Sub
#End Region

#Region "Formule calcolo"
    ''' <summary>
    ''' The activity's own CostoPrevisto plus that of its Subitem2 rows, with nulls skipped. For
    ''' example, own 50 with children 100 and null gives 150.
    ''' </summary>
    Private Function CalcolaTotaleRiga(ByVal IDSubitem1 As Integer) As Double
        Dim Totale As Double = 0

        For Each RigaS1 As Subitem1TypedRow In _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & IDSubitem1)
            If Not RigaS1.IsNull.CostoPrevisto Then Totale += RigaS1.TypedItems.CostoPrevisto
        Next
        For Each RigaS2 As Subitem2TypedRow In _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & IDSubitem1)
            If Not RigaS2.IsNull.CostoPrevisto Then Totale += RigaS2.TypedItems.CostoPrevisto
        Next

        Return Totale
    End Function

    Private Function CalcolaTotaleForm() As Double
        Dim Totale As Double = 0

        For Each RigaS1 As Subitem1TypedRow In _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)
            Totale += CalcolaTotaleRiga(RigaS1.TypedItems.IDSubitem1)
        Next

        Return Totale
    End Function

    ''' <summary>
    ''' Standard hours of the item's activities and of their sub-activities, worked out as in
    ''' BudgetMacroForm: cost / K * (Mod / 100) / CU, with a null coefficient taken from the project
    ''' row. A costed row with K or CU at zero makes the whole total "Non calcolabile".
    ''' </summary>
    Private Function CalcolaTotaleFormOreStandard() As String
        Dim Totale As Double = 0
        Dim KCalcoloOreStandard, ModCalcoloOreStandard, CUModCalcoloOreStandard As Double

        For Each dr1 As Subitem1TypedRow In _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)
            If Not dr1.IsNull.CostoPrevisto Then
                If dr1.IsNull.KCalcoloOreStandard Then KCalcoloOreStandard = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.KCalcoloOreStandard Else KCalcoloOreStandard = dr1.TypedItems.KCalcoloOreStandard
                If dr1.IsNull.ModCalcoloOreStandard Then ModCalcoloOreStandard = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.ModCalcoloOreStandard Else ModCalcoloOreStandard = dr1.TypedItems.ModCalcoloOreStandard
                If dr1.IsNull.CUModCalcoloOreStandard Then CUModCalcoloOreStandard = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.CUModCalcoloOreStandard Else CUModCalcoloOreStandard = dr1.TypedItems.CUModCalcoloOreStandard
                If KCalcoloOreStandard = 0 Or CUModCalcoloOreStandard = 0 Then
                    Return "Non calcolabile"
                End If
                Totale += (dr1.TypedItems.CostoPrevisto / KCalcoloOreStandard) * (ModCalcoloOreStandard / 100) / CUModCalcoloOreStandard
            End If
            For Each dr2 As Subitem2TypedRow In _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & dr1.TypedItems.IDSubitem1)
                If Not dr2.IsNull.CostoPrevisto Then
                    If dr2.IsNull.KCalcoloOreStandard Then KCalcoloOreStandard = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.KCalcoloOreStandard Else KCalcoloOreStandard = dr2.TypedItems.KCalcoloOreStandard
                    If dr2.IsNull.ModCalcoloOreStandard Then ModCalcoloOreStandard = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.ModCalcoloOreStandard Else ModCalcoloOreStandard = dr2.TypedItems.ModCalcoloOreStandard
                    If dr2.IsNull.CUModCalcoloOreStandard Then CUModCalcoloOreStandard = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.CUModCalcoloOreStandard Else CUModCalcoloOreStandard = dr2.TypedItems.CUModCalcoloOreStandard
                    If KCalcoloOreStandard = 0 Or CUModCalcoloOreStandard = 0 Then
                        Return "Non calcolabile"
                    End If
                    Totale += (dr2.TypedItems.CostoPrevisto / KCalcoloOreStandard) * (ModCalcoloOreStandard / 100) / CUModCalcoloOreStandard
                End If
            Next
        Next

        Return Totale.ToString("#,##0")
    End Function
#End Region

#Region "Form"
    Private Sub BudgetLivello1Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.SuspendLayout()

        txtTotaleBudget.BackColor = IIf(_IsReadOnly, Color.Silver, SystemColors.Window)
        pnlTotaleBudget.BackColor = IIf(_IsReadOnly, Color.Silver, SystemColors.Window)

        ' The cast assumes the panel holds only row controls.
        For i As Integer = pnlRighe.Controls.Count - 1 To 0 Step -1
            Dim OldControl As RigaBudgetLivello1Control = CType(pnlRighe.Controls(i), RigaBudgetLivello1Control)
            OldControl.Hide()
            pnlRighe.Controls.Remove(OldControl)
            OldControl = Nothing
        Next

        Dim Attivita() As System.Data.DataRow = _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)
        Dim AltezzaRiga As Integer = 20
        ' Rows are added last to first and docked to the top, so the first activity ends up at the
        ' top and TabIndex follows the display order.
        For i As Integer = Attivita.Length - 1 To 0 Step -1
            Dim NewRigaBudgetLivello1Control As New RigaBudgetLivello1Control(_dsProgetto, CType(Attivita(i), Subitem1TypedRow).TypedItems.IDSubitem1, _IsReadOnly)
            AltezzaRiga = NewRigaBudgetLivello1Control.Height
            pnlRighe.Controls.Add(NewRigaBudgetLivello1Control)
            NewRigaBudgetLivello1Control.Dock = DockStyle.Top
            NewRigaBudgetLivello1Control.TabIndex = i
            AddHandler NewRigaBudgetLivello1Control.Changed, AddressOf RigaBudgetLivello1Control_Changed
        Next

        txtTotaleBudget.Text = CalcolaTotaleForm().ToString("#,##0.00")
        txtTotaleOreStandard.Text = CalcolaTotaleFormOreStandard()

        ' Every row is assumed to be as tall as the last one built. With no rows the panel height
        ' is 0.
        pnlRighe.Height = AltezzaRiga * Attivita.Length
        Me.Height = 26 + ToolStrip1.Height + pnlIntestazione.Height + pnlTotali.Height + pnlRighe.Height

        Me.ResumeLayout()

    End Sub

    ''' <summary>
    ''' The dataset a row passes (its own, or the copy edited in BudgetLivello2Form or
    ''' OreStandardForm) becomes the form's and every row's, so rows and totals read the same data.
    ''' </summary>
    Private Sub RigaBudgetLivello1Control_Changed(ByRef sender As RigaBudgetLivello1Control, ByRef dsProgetto As ProgettoDataSet)

        _dsProgetto = dsProgetto

        For i As Integer = 0 To pnlRighe.Controls.Count - 1
            CType(pnlRighe.Controls(i), RigaBudgetLivello1Control).dsProgetto = dsProgetto
        Next

        txtTotaleBudget.Text = CalcolaTotaleForm().ToString("#,##0.00")
        txtTotaleOreStandard.Text = CalcolaTotaleFormOreStandard()

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Moving focus off the row being edited raises its Validated event, which writes the
        ' budget into the dataset before the dialog closes.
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
