' Dialog that lists the Subitem2 rows belonging to one Subitem1 of a project dataset, one row
' control each, and shows their budget and not-ordered totals. The Load handler builds the row
' controls, sums both totals and sizes the form to fit the rows. When a row control raises
' Changed, the form takes the dataset it passes, hands it to every row control and recomputes both
' totals. The caller reads the result through the dsProgetto property after OK or Cancel.
Imports TorreNex.Data

Public Class NonOrdinatoLivello2Form

    '------------------------------------------------------------------------------------------ Membri
    Private _IDSubitem1 As Integer
    Private _dsProgetto As ProgettoDataSet
    Private _IsReadOnly As Boolean = False

    '-------------------------------------------------------------------------------- Costruttore

    Public Sub New(ByRef dsProgetto As ProgettoDataSet, ByVal Titolo As String, ByVal IDSubitem1 As Integer)
        ' Chiamata richiesta da Progettazione Window Form.
        InitializeComponent()
        _dsProgetto = dsProgetto
        lblTitolo.Text = Titolo
        _IDSubitem1 = IDSubitem1
        ' Read-only mode follows IsNull.ApprovazioneBudget on the first Progetto row, so the table
        ' must hold at least one row. The flag is later passed to each row control and greys the
        ' totals.
        _IsReadOnly = dsProgetto.TypedTables.Progetto.TypedRows(0).IsNull.ApprovazioneBudget
    End Sub


    '---------------------------------------------------------------------------------------- Metodi

    Private Function CalcolaTotaleFormBudget() As Double
        Dim Totale As Double = 0
        ' Re-runs the same IDSubitem1 filter on each pass. The reverse order does not change the
        ' sum.
        For Ciclo As Integer = _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1).Length - 1 To 0 Step -1
            Dim riga As Subitem2TypedRow = CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(Ciclo), Subitem2TypedRow)
            Totale += riga.TypedItems.CostoPrevisto
        Next
        Return Totale
    End Function

    Private Function CalcolaTotaleFormNonOrdinato() As Double
        Dim Totale As Double = 0
        For Ciclo As Integer = _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1).Length - 1 To 0 Step -1
            Dim riga As Subitem2TypedRow = CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(Ciclo), Subitem2TypedRow)
            ' Same filter as the budget total, summing NonOrdinato in place of CostoPrevisto.
            Totale += riga.TypedItems.NonOrdinato
        Next
        Return Totale
    End Function


    Private Sub NonOrdinatoLivello2Form_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Me.SuspendLayout()
        txtTotaleNonOrdinato.BackColor = IIf(_IsReadOnly, Color.Silver, SystemColors.Window)
        pnlTotaleNonOrdinato.BackColor = IIf(_IsReadOnly, Color.Silver, SystemColors.Window)
        'Ripulisco le RigaNonOrdinatoLivello1Control
        Dim r As RigaNonOrdinatoLivello1Control
        ' Goes from last to first because removing a control shifts the indexes of the later ones.
        For Ciclo As Integer = pnlRighe.Controls.Count - 1 To 0 Step -1 'Da ultimo a primo... sennò crepa
            r = CType(pnlRighe.Controls.Item(Ciclo), RigaNonOrdinatoLivello1Control)
            r.Hide()
            pnlRighe.Controls.Remove(r)
            r = Nothing
        Next

        'Ciclo for per inserire le righe nel pannellino
        Dim rControl As RigaNonOrdinatoLivello2Control
        ' Keeps 20 only when no row matches; the panel height is then 20 * 0 = 0 anyway.
        Dim Altezza As Integer = 20
        For Ciclo As Integer = _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1).Length - 1 To 0 Step -1
            rControl = New RigaNonOrdinatoLivello2Control(_dsProgetto, CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(Ciclo), Subitem2TypedRow).TypedItems.IDSubitem2, _IsReadOnly)

            ' Ends as the height of the last control built, which is that of index 0. Every row is
            ' assumed to be this tall.
            Altezza = rControl.Height
            pnlRighe.Controls.Add(rControl)
            rControl.Dock = DockStyle.Top
            ' Tab order follows each row's position in the filtered selection.
            rControl.TabIndex = Ciclo
            AddHandler rControl.Changed, AddressOf Me.RigaNonOrdinatoLivello2Control_Changed
        Next

        ' "#,##0.00" gives two decimals with grouping, e.g. 1234.5 becomes "1,234.50" under a
        ' culture that groups with commas.
        txtTotaleBudget.Text = CalcolaTotaleFormBudget.ToString("#,##0.00")
        txtTotaleNonOrdinato.Text = CalcolaTotaleFormNonOrdinato.ToString("#,##0.00")
        ' Example: 3 rows 25 pixels high give a 75-pixel panel, and the form becomes 26 plus
        ' toolbar, header, totals and 75.
        pnlRighe.Height = (Altezza * _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1).Length)
        Me.Height = 26 + ToolStrip1.Height + pnlIntestazione.Height + pnlTotali.Height + pnlRighe.Height
        Me.ResumeLayout()
    End Sub

    Public ReadOnly Property dsProgetto() As ProgettoDataSet
        Get
            Return _dsProgetto
        End Get
    End Property

    Private Sub RigaNonOrdinatoLivello2Control_Changed(ByRef sender As RigaNonOrdinatoLivello2Control, ByRef dsProgetto As ProgettoDataSet)
        ' Adopts the dataset passed by the row, so the property and later totals read it.
        _dsProgetto = dsProgetto
        For Ciclo As Integer = 0 To pnlRighe.Controls.Count - 1
            ' Assumes every child of pnlRighe is a level-2 row control.
            CType(pnlRighe.Controls.Item(Ciclo), RigaNonOrdinatoLivello2Control).dsProgetto = dsProgetto
        Next
        txtTotaleBudget.Text = CalcolaTotaleFormBudget.ToString("#,##0.00")
        txtTotaleNonOrdinato.Text = CalcolaTotaleFormNonOrdinato.ToString("#,##0.00")
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Moving focus off the row controls lets a field still being edited lose focus before the
        ' dialog closes.
        Me.txtTotaleBudget.Focus()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAnnulla.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
