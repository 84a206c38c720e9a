' Shows the level-2 rows that belong to one level-1 item and keeps four totals (budget, ordered,
' variants, deductions) for them. The constructor stores the dataset and the level-1 key, and the
' Load handler builds one row control per matching Subitem2 row and sizes the panel and the form
' to fit them. When a row raises Changed, the handler takes the dataset it passes, hands it to
' every row control and recomputes the totals. OK and Cancel close the form with the matching
' DialogResult.
Option Strict On
Option Explicit On

Imports TorreNex.Business
Imports System.Windows.Forms

Public Class OrdinatoLivello2Form

    ''' <summary>
    ''' Level-1 key used to filter the Subitem2 table, producing a filter string such as "IDSubitem1
    ''' = 7" in every Select call below.
    ''' </summary>
    Private _IDSubitem1 As Integer
    ''' <summary>
    ''' Dataset that this form and all its row controls read; the Changed handler replaces it with
    ''' the instance each row passes back.
    ''' </summary>
    Private _dsProgetto As Data.ProgettoDataSet

    ''' <summary>
    ''' Sums CostoPrevisto over the Subitem2 rows of this level-1 item, running Select again on each
    ''' pass; with no matching rows the loop does not run and the result is 0.
    ''' </summary>
    Private Function CalcolaTotaleFormBudget() As Double
        Dim DblTotale As Double = 0
        'Calcola il totale del budget per questa attività
        For j As Integer = _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1).Length - 1 To 0 Step -1
            DblTotale += CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(j), Data.Subitem2TypedRow).TypedItems.CostoPrevisto
        Next

        Return DblTotale
    End Function

    ''' <summary>
    ''' Same filter as the budget total, but rows whose Ordinato is null are skipped, so for values
    ''' 100, null and 50 the total is 150.
    ''' </summary>
    Private Function CalcolaTotaleFormOrdinato() As Double
        Dim DblTotale As Double = 0
        'Calcola il totale ordinato per questa attività
        For j As Integer = _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1).Length - 1 To 0 Step -1
            If Not CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(j), Data.Subitem2TypedRow).IsNull.Ordinato Then
                DblTotale += CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(j), Data.Subitem2TypedRow).TypedItems.Ordinato
            End If
        Next

        Return DblTotale
    End Function

    ''' <summary>
    ''' Null Variante values are skipped and add nothing to the total.
    ''' </summary>
    Private Function CalcolaTotaleFormVariante() As Double
        Dim DblTotale As Double = 0
        'Calcola il totale delle varianti per questa attività
        For j As Integer = _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1).Length - 1 To 0 Step -1
            If Not CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(j), Data.Subitem2TypedRow).IsNull.Variante Then
                DblTotale += CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(j), Data.Subitem2TypedRow).TypedItems.Variante
            End If
        Next

        Return DblTotale
    End Function

    ''' <summary>
    ''' Null Scorporo values are skipped in the same way as Ordinato and Variante.
    ''' </summary>
    Private Function CalcolaTotaleFormScorporo() As Double
        Dim DblTotale As Double = 0
        'Calcola il totale degli scorpori per questa attività
        For j As Integer = _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1).Length - 1 To 0 Step -1
            If Not CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(j), Data.Subitem2TypedRow).IsNull.Scorporo Then
                DblTotale += CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(j), Data.Subitem2TypedRow).TypedItems.Scorporo
            End If
        Next

        Return DblTotale
    End Function

    ''' <summary>
    ''' Stores the dataset and the key only; the row controls and totals are built later, in Load.
    ''' </summary>
    Public Sub New(ByRef dsProgetto As Data.ProgettoDataSet, ByVal Titolo As String, ByVal IDSubitem1 As Integer)

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione dopo la chiamata a InitializeComponent().
        _dsProgetto = dsProgetto
        lblTitolo.Text = Titolo
        _IDSubitem1 = IDSubitem1

    End Sub

    Private Sub BudgetLivello2Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Layout is suspended while rows are added and sizes change, and resumed at the end of the
        ' handler.
        Me.SuspendLayout()

        ' Empties the panel first, walking backwards so that each removal does not shift the
        ' indexes still to be visited.
        For i As Integer = pnlRighe.Controls.Count - 1 To 0 Step -1
            Dim ctlRiga As RigaOrdinatoLivello1Control = CType(pnlRighe.Controls(i), RigaOrdinatoLivello1Control)
            ctlRiga.Hide()
            pnlRighe.Controls.Remove(ctlRiga)
            ctlRiga = Nothing
        Next

        Dim intAltezzaRiga As Integer = 20
        ' Adds one row control per matching Subitem2 row, from the last match to the first, each
        ' docked to the top and given its IDSubitem2.
        For i As Integer = _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1).Length - 1 To 0 Step -1
            Dim newRigaOrdinatoLivello2Control As New RigaOrdinatoLivello2Control(Me._dsProgetto, CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(i), Data.Subitem2TypedRow).TypedItems.IDSubitem2)

            intAltezzaRiga = newRigaOrdinatoLivello2Control.Height

            pnlRighe.Controls.Add(newRigaOrdinatoLivello2Control)
            newRigaOrdinatoLivello2Control.Dock = DockStyle.Top
            ' Tab order follows the row's position in the Select result.
            newRigaOrdinatoLivello2Control.TabIndex = i

            ' Each row reports its edits through this handler, which refreshes the totals.
            AddHandler newRigaOrdinatoLivello2Control.Changed, AddressOf NewRigaOrdinatoLivello2Control_Changed
        Next

        Me.txtTotaleBudget.Text = Me.CalcolaTotaleFormBudget().ToString("#,##0.00")
        Me.txtTotaleOrdinato.Text = Me.CalcolaTotaleFormOrdinato().ToString("#,##0.00")
        Me.txtTotaleVarianti.Text = Me.CalcolaTotaleFormVariante().ToString("#,##0.00")
        Me.txtTotaleScorpori.Text = Me.CalcolaTotaleFormScorporo().ToString("#,##0.00")

        ' The panel is as tall as the number of rows times the height of one row control, for
        ' example 5 rows of 24 give 120; with no rows it is 0.
        pnlRighe.Height = intAltezzaRiga * _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1).Length

        ' The form height is a fixed 26 plus the header, totals and rows panels.
        Dim intAltezzaForm As Integer = 26
        intAltezzaForm += pnlIntestazione.Height
        intAltezzaForm += pnlTotali.Height
        intAltezzaForm += pnlRighe.Height
        Me.Height = intAltezzaForm

        Me.ResumeLayout()

    End Sub
    Public ReadOnly Property dsProgetto() As Data.ProgettoDataSet
        Get
            Return _dsProgetto
        End Get
    End Property

    ''' <summary>
    ''' The dataset is stored before the totals are recomputed, so that the Calcola functions read
    ''' the instance just received.
    ''' </summary>
    Private Sub NewRigaOrdinatoLivello2Control_Changed(ByRef sender As RigaOrdinatoLivello2Control, ByRef dsProgetto As Data.ProgettoDataSet)

        _dsProgetto = dsProgetto
        For i As Integer = 0 To pnlRighe.Controls.Count - 1
            CType(pnlRighe.Controls(i), RigaOrdinatoLivello2Control).dsProgetto = dsProgetto
        Next

        Me.txtTotaleBudget.Text = Me.CalcolaTotaleFormBudget().ToString("#,##0.00")
        Me.txtTotaleOrdinato.Text = Me.CalcolaTotaleFormOrdinato().ToString("#,##0.00")
        Me.txtTotaleVarianti.Text = Me.CalcolaTotaleFormVariante().ToString("#,##0.00")
        Me.txtTotaleScorpori.Text = Me.CalcolaTotaleFormScorporo().ToString("#,##0.00")
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        ' Focus is moved before closing, so the control being edited gets its focus-leave events
        ' first.
        Me.txtTotaleBudget.Focus()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnAnnulla_Click(sender As System.Object, e As System.EventArgs) Handles btnAnnulla.Click
        ' Cancel only closes the form; changes already written to the dataset stay in it.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
