' A dialog that lists and edits the Subitem2 budget rows belonging to one Subitem1 of a project
' dataset. On load it builds one row control per matching Subitem2 row and sizes the row panel and
' the form to fit them. It then shows two totals: planned cost, and standard hours derived from
' it. Each row control raises Changed with a dataset. The form keeps that dataset, passes it to
' every row control, and recomputes both totals. After the dialog closes, the caller reads the
' resulting dataset through the dsProgetto property.
Imports TorreNex.Business.Progetto
Imports System.Data.SqlClient
Imports System.Data.OleDb


Public Class BudgetLivello2Form
    Inherits System.Windows.Forms.Form

    Dim _IDSubitem1 As Integer
    Dim _dsProgetto As Data.ProgettoDataSet
    Dim _IsReadOnly As Boolean = False

    Public Sub New(ByRef dsProgetto As Data.ProgettoDataSet, ByVal Titolo As String, ByVal IDSubitem1 As Integer)

        InitializeComponent()
        _dsProgetto = dsProgetto
        lblTitolo.Text = Titolo
        _IDSubitem1 = IDSubitem1
        ' The form becomes read-only once the first Progetto row has a non-null
        ' ApprovazioneBudget, so that row must exist.
        _IsReadOnly = Not dsProgetto.TypedTables.Progetto.TypedRows(0).IsNull.ApprovazioneBudget

    End Sub

    ''' <summary>
    ''' Sums CostoPrevisto over the Subitem2 rows whose IDSubitem1 equals _IDSubitem1. The filter is
    ''' re-run on each iteration, and the sum returns 0 when no rows match.
    ''' </summary>
    Private Function CalcolaTotaleForm() As Double

        Dim Totale As Double = 0

        For i As Integer = _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName + " = " + CStr(_IDSubitem1)).Length - 1 To 0 Step -1

            Totale += CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName + " = " + CStr(_IDSubitem1))(i), Data.Subitem2TypedRow).TypedItems.CostoPrevisto

        Next

        Return Totale

    End Function

    ''' <summary>
    ''' Returns the standard hours as a whole-number string, or "Non calcolabile". Rows with a null
    ''' CostoPrevisto add nothing.
    ''' </summary>
    Private Function CalcolaTotaleOreStandardForm() As String

        Dim Totale As Double = 0

        'Controllo parametri di calcolo
        For i As Integer = _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName + " = " + CStr(_IDSubitem1)).Length - 1 To 0 Step -1

            Dim dr As Data.Subitem2TypedRow = CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName + " = " + CStr(_IDSubitem1))(i), Data.Subitem2TypedRow)

            If Not dr.IsNull.CostoPrevisto Then

                'parametri per calcolo OreStandard
                Dim K As Double
                Dim ModCalcoloOreStandard As Double
                Dim CUModCalcoloOreStandard As Double
                'Leggo parametri su progetto o subitem2 
                If dr.IsNull.KCalcoloOreStandard Then
                    K = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.KCalcoloOreStandard
                Else
                    K = dr.TypedItems.KCalcoloOreStandard
                End If
                If dr.IsNull.ModCalcoloOreStandard Then
                    ModCalcoloOreStandard = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.ModCalcoloOreStandard
                Else
                    ModCalcoloOreStandard = dr.TypedItems.ModCalcoloOreStandard
                End If
                If dr.IsNull.CUModCalcoloOreStandard Then
                    CUModCalcoloOreStandard = _dsProgetto.TypedTables.Progetto.TypedRows(0).TypedItems.CUModCalcoloOreStandard
                Else
                    CUModCalcoloOreStandard = dr.TypedItems.CUModCalcoloOreStandard
                End If

                ' A single row with a zero divisor aborts the whole total, even if other rows
                ' would be computable.
                If K = 0 Or CUModCalcoloOreStandard = 0 Then
                    Return "Non calcolabile"
                End If

                ' For example, CostoPrevisto 10000, K 2, ModCalcoloOreStandard 50 and
                ' CUModCalcoloOreStandard 25 give 10000 / 2 × 0.5 / 25 = 100 hours.
                Totale += dr.TypedItems.CostoPrevisto / K * (ModCalcoloOreStandard / 100) / CUModCalcoloOreStandard

            End If
            dr = Nothing
        Next

        ' The format rounds to whole units with thousands separators.
        Return Totale.ToString("#,##0")

    End Function


    Private Sub BudgetLivello2Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.SuspendLayout()

        ' A silver background marks the totals as read-only.
        txtTotaleBudget.BackColor = IIf(_IsReadOnly, Color.Silver, SystemColors.Window)
        pnlTotaleBudget.BackColor = IIf(_IsReadOnly, Color.Silver, SystemColors.Window)

        'Cancella tutti i controlli presenti in questo panel
        For i As Integer = pnlRighe.Controls.Count - 1 To 0 Step -1
            ' The cast assumes pnlRighe holds only row controls.
            Dim OldControl As RigaBudgetLivello2Control = CType(pnlRighe.Controls(i), RigaBudgetLivello2Control)
            OldControl.Hide()
            pnlRighe.Controls.Remove(OldControl)
            OldControl = Nothing
        Next

        'Crea e posiziona le linee
        Dim AltezzaRiga As Integer = 20
        For i As Integer = _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName + " = " + CStr(_IDSubitem1)).Length - 1 To 0 Step -1
            ' Each row control receives the shared dataset, its IDSubitem2 and the read-only flag.
            ' It is docked to the top of pnlRighe.
            Dim NewRigaBudgetLivello2Control As New RigaBudgetLivello2Control(_dsProgetto, CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName + " = " + CStr(_IDSubitem1))(i), Data.Subitem2TypedRow).TypedItems.IDSubitem2, _IsReadOnly)
            ' The last created row supplies the row height, and every row is assumed to share it.
            AltezzaRiga = NewRigaBudgetLivello2Control.Height
            pnlRighe.Controls.Add(NewRigaBudgetLivello2Control)
            NewRigaBudgetLivello2Control.Dock = DockStyle.Top
            ' The tab order follows the row's index in the Select result.
            NewRigaBudgetLivello2Control.TabIndex = i
            AddHandler NewRigaBudgetLivello2Control.Changed, AddressOf NewRigaBudgetLivello2Control_Changed
        Next

        'Totale
        txtTotaleBudget.Text = CalcolaTotaleForm().ToString("#,##0.00") 'In Euro
        txtTotaleOreStandard.Text = CalcolaTotaleOreStandardForm()

        'Calcola la posizione e dimensione dei campi in lista e totali
        pnlRighe.Height = AltezzaRiga * _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName + " = " + CStr(_IDSubitem1)).Length

        ' The form height is a fixed margin plus the toolbar, header, totals and row panels.
        Me.Height = 26 + ToolStrip1.Height + pnlIntestazione.Height + pnlTotali.Height + pnlRighe.Height

        Me.ResumeLayout()

    End Sub

    Private Sub NewRigaBudgetLivello2Control_Changed(ByRef sender As RigaBudgetLivello2Control, ByRef dsProgetto As Data.ProgettoDataSet)

        ' The dataset from the event replaces the form's own, and every row is synced to it so
        ' that all rows and both totals read the same data.
        _dsProgetto = dsProgetto

        Dim i As Integer = 0
        For i = i To pnlRighe.Controls.Count - 1
            CType(pnlRighe.Controls(i), RigaBudgetLivello2Control).dsProgetto = dsProgetto
        Next


        'Totale
        txtTotaleBudget.Text = CalcolaTotaleForm().ToString("#,##0.00") 'In Euro
        txtTotaleOreStandard.Text = CalcolaTotaleOreStandardForm()

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Focus moves off any row control before the dialog closes with OK.
        txtTotaleBudget.Focus()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

 
    ''' <summary>
    ''' Returns the dataset last received from a row's Changed event, or the one passed to the
    ''' constructor if no row changed.
    ''' </summary>
    Public ReadOnly Property dsProgetto() As Data.ProgettoDataSet
        Get
            Return _dsProgetto
        End Get
    End Property

 

End Class
