' Shows one editable row per Subitem1 record that belongs to a given Item, with running totals of
' budget and of NonOrdinato for that Item. The Load handler builds a
' RigaNonOrdinatoLivello1Control for each matching Subitem1 row and subscribes to its Changed
' event. When a row reports a change, the form adopts the dataset the row passes back, hands it to
' every row, and recomputes both totals. Each Item total is the sum of per-Subitem1 totals, and
' each of those adds the Subitem1 row's own value to its Subitem2 children's values.
Imports TorreNex.Data.ProgettoDataSet.ItemDataTable
Imports TorreNex.Data.ProgettoDataSet.Subitem1DataTable
Imports TorreNex.Data.ProgettoDataSet.Subitem2DataTable

Public Class NonOrdinatoLivello1Form

    Private _IDItem As Integer

    Public _dsProgetto As Data.ProgettoDataSet

    Private _IsReadOnly As Boolean = False

    Public Sub New(ByRef dsProgetto As Data.ProgettoDataSet, Titolo As String, IDItem As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        _dsProgetto = dsProgetto


        Me.lblTitolo.Text = Titolo


        _IDItem = IDItem

        ' This needs at least one Progetto row. The form and every row control are read-only
        ' exactly when IsNull.ApprovazioneBudget reports true for that first row.
        _IsReadOnly = dsProgetto.TypedTables.Progetto.TypedRows(0).IsNull.ApprovazioneBudget

    End Sub

    ''' <summary>
    ''' Null CostoPrevisto values count as zero. For example, children of 100 and null plus a parent
    ''' of 50 give 150. A Subitem1 row with this ID must exist, or indexing (0) fails.
    ''' </summary>
    Private Function CalcolaTotaleRigaBudget(_IDSubitem1 As Integer) As Double

        Dim Totale As Double = 0

        For Each Riga As Data.Subitem2TypedRow In _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)

            If Not Riga.IsNull.CostoPrevisto Then _
                    Totale += Riga.TypedItems.CostoPrevisto

        Next

        If Not CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), _
               Data.Subitem1TypedRow).IsNull.CostoPrevisto Then _
                    Totale += CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), _
               Data.Subitem1TypedRow).TypedItems.CostoPrevisto

        Return Totale

    End Function

    Private Function CalcolaTotaleFormBudget() As Double

        Dim Totale As Double = 0

        ' Select runs again on each pass, and the index walks from the last match down to 0.
        ' Addition does not depend on order, so the total equals a forward sum. The IDSubitem1
        ' value comes back as Object and is converted to Integer on the call.
        For i As Integer = _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem).Length - 1 To 0 Step -1

            Totale += CalcolaTotaleRigaBudget(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(i).Item(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1))

        Next

        Return Totale

    End Function

    ''' <summary>
    ''' Follows the same pattern as CalcolaTotaleRigaBudget but sums the NonOrdinato column instead
    ''' of CostoPrevisto.
    ''' </summary>
    Private Function CalcolaTotaleRigaNonOrdinato(_IDSubitem1 As Integer) As Double

        Dim Totale As Double = 0

        For Each Riga As Data.Subitem2TypedRow In _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)

            If Not Riga.IsNull.NonOrdinato Then _
                    Totale += Riga.TypedItems.NonOrdinato

        Next

        If Not CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), _
               Data.Subitem1TypedRow).IsNull.NonOrdinato Then _
                    Totale += CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), _
               Data.Subitem1TypedRow).TypedItems.NonOrdinato

        Return Totale


    End Function

    Private Function CalcolaTotaleFormNonOrdinato() As Double

        Dim Totale As Double = 0

        For i As Integer = _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem).Length - 1 To 0 Step -1

            Totale += CalcolaTotaleRigaNonOrdinato(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(i).Item(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1))

        Next

        Return Totale

    End Function

    Private Sub NonOrdinatoLivello1Form_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        Me.SuspendLayout()

        txtTotaleNonOrdinato.BackColor = IIf(_IsReadOnly, System.Drawing.Color.Silver, System.Drawing.SystemColors.Window)

        pnlTotaleNonOrdinato.BackColor = IIf(_IsReadOnly, System.Drawing.Color.Silver, System.Drawing.SystemColors.Window)

        ' Removes any rows left from an earlier load, so rows are not duplicated if Load runs
        ' again. The cast assumes pnlRighe holds only row controls.
        For i As Integer = pnlRighe.Controls.Count - 1 To 0 Step -1

            Dim c As RigaNonOrdinatoLivello1Control = CType(pnlRighe.Controls(i), RigaNonOrdinatoLivello1Control)
            c.Hide()
            pnlRighe.Controls.Remove(c)
            c = Nothing

        Next

        'sizing

        Dim AltezzaRiga As Integer
        AltezzaRiga = 20

        For i As Integer = _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem).Length - 1 To 0 Step -1

            Dim r As New RigaNonOrdinatoLivello1Control(_dsProgetto, _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(i).Item(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1), _IsReadOnly)
            ' AltezzaRiga ends as the height of the last row built. The panel height assumes every
            ' row is that tall, so 5 rows of 22 give 110. With no rows the panel height is 0.
            AltezzaRiga = r.Height

            ' Rows are added from the last selected Subitem1 down to the first. TabIndex stays at
            ' the select index i.
            pnlRighe.Controls.Add(r)
            r.Dock = DockStyle.Top
            r.TabIndex = i

            AddHandler r.Changed, AddressOf RigaNonOrdinatoLivello1Control_Changed

        Next


        'budget
        txtTotaleBudget.Text = (Me.CalcolaTotaleFormBudget).ToString("#,##0.00")

        'non ordinato
        txtTotaleNonOrdinato.Text = (Me.CalcolaTotaleFormNonOrdinato).ToString("#,##0.00")

        ' For example, 4 rows of 20 give 80. The 26 added below is a fixed allowance on top of the
        ' panels' heights.
        pnlRighe.Height = AltezzaRiga * _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem).Length


        Me.Height = 26 + ToolStrip1.Height + pnlIntestazione.Height + pnlTotali.Height + pnlRighe.Height

        Me.ResumeLayout()

    End Sub

    ''' <summary>
    ''' The row may pass back the dataset it now works on. The form and all sibling rows switch to
    ''' that dataset, so later totals and edits share one dataset.
    ''' </summary>
    Private Sub RigaNonOrdinatoLivello1Control_Changed(ByRef sender As RigaNonOrdinatoLivello1Control, ByRef dsProgetto As Data.ProgettoDataSet)

        _dsProgetto = dsProgetto

        For i As Integer = 0 To pnlRighe.Controls.Count - 1

            CType(pnlRighe.Controls(i), RigaNonOrdinatoLivello1Control).dsProgetto = dsProgetto

        Next


        'budget
        txtTotaleBudget.Text = (Me.CalcolaTotaleFormBudget).ToString("#,##0.00")

        'non ordinato
        txtTotaleNonOrdinato.Text = (Me.CalcolaTotaleFormNonOrdinato).ToString("#,##0.00")

    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.EventArgs) Handles btnOK.Click
        ' Moving focus off a row editor lets that control's leave and validation events run before
        ' the dialog closes.
        txtTotaleBudget.Focus()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnAnnulla_Click(sender As System.Object, e As System.EventArgs) Handles btnAnnulla.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Callers should read the dataset here after the dialog closes, because the Changed handler
    ''' can replace it.
    ''' </summary>
    Public ReadOnly Property dsProgetto As Data.ProgettoDataSet
        Get
            Return _dsProgetto
        End Get
    End Property


End Class
