' Shows one Subitem2 row of a shared ProgettoDataSet as a line of read-only text boxes and lets
' the user edit that row's unforeseen cost and note. The constructor only stores the dataset and
' row ID. Load fills the boxes, a double click on the unforeseen-cost box opens an editing dialog,
' and an OK result writes back to the row and raises Changed. Every access finds the row again
' with a Select filter on IDSubitem2 and takes the first match, so the ID must exist in the table.
Imports TorreNex.Data

Public Class RigaImprevistiLivello2Control

    Private _dsProgetto As ProgettoDataSet
    ''' <summary>
    ''' Used to build the filter text: for ID 42 the filter is "IDSubitem2 = 42". If no row matches,
    ''' element (0) of the result throws.
    ''' </summary>
    Private _IDSubitem2 As Integer

    ''' <summary>
    ''' Raised only after the dialog returns OK and the row has been updated, so the owner can
    ''' recompute totals from the dataset.
    ''' </summary>
    Public Event Changed(ByRef sender As RigaImprevistiLivello2Control, ByRef dsProgetto As ProgettoDataSet)

    ''' <summary>
    ''' Text boxes stay empty until Load runs, so the row must be in the dataset by then.
    ''' </summary>
    Public Sub New(ByRef dsProgetto As ProgettoDataSet, ByVal IDSubitem2 As Integer)

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        _dsProgetto = dsProgetto
        _IDSubitem2 = IDSubitem2

    End Sub

    ''' <summary>
    ''' Both cost fields use "#,##0.00" with the current culture's separators, so 1234.5 is shown as
    ''' 1,234.50 or 1.234,50.
    ''' </summary>
    Private Sub PopolaCampi()

        txtOrdine.Text = CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).TypedItems.Ordine
        txtCodice.Text = CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).TypedItems.Codice
        ' A null CodiceCliente clears the textbox.
        If Not CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).IsNull.CodiceCliente Then txtCodiceCliente.Text = CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).TypedItems.CodiceCliente Else txtCodiceCliente.Text = ""
        txtDescrizione.Text = CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).TypedItems.Descrizione
        txtBudget.Text = CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).TypedItems.CostoPrevisto.ToString("#,##0.00")
        ' A null unforeseen cost is shown as an empty box rather than 0,00.
        If Not CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).IsNull.CostoImprevisto Then txtImprevisto.Text = CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).TypedItems.CostoImprevisto.ToString("#,##0.00") Else txtImprevisto.Text = ""

        ToolTip1.SetToolTip(txtImprevisto, "Doppio click per visualizzare le informazioni sull'imprevisto")

    End Sub

    Private Sub RigaBudgetLivello1Control_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PopolaCampi()

    End Sub

    Private Sub txtImprevisto_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtImprevisto.DoubleClick

        ' These defaults reach the dialog when the row's cost or note is null.
        Dim imp As Double = 0
        Dim note As String = ""

        If Not CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).IsNull.CostoImprevisto Then imp = CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).TypedItems.CostoImprevisto
        If Not CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).IsNull.NoteImprevisto Then note = CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).TypedItems.NoteImprevisto

        ' The dialog is placed just below this row. Top adds the form and control offsets, fixed
        ' offsets and the row height. Left is past the order, description and budget columns.
        Dim frm As New ModificaImprevistoForm(imp, note, Me.FindForm.Top + Me.Top + 76 + 38 + Me.Height, Me.FindForm.Left + 6 + Me.Left + txtOrdine.Width + txtDescrizione.Width + txtBudget.Width + 116)
        If frm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            ' The values are written straight into the shared row, so anything else bound to this
            ' dataset sees the change at once.
            CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).TypedItems.CostoImprevisto = frm.Valore
            CType(_dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & _IDSubitem2)(0), Subitem2TypedRow).TypedItems.NoteImprevisto = frm.Note
            RaiseEvent Changed(Me, _dsProgetto)
        End If
        frm.Dispose()

    End Sub

    Public Property dsProgetto() As ProgettoDataSet
        Get
            Return _dsProgetto
        End Get
        Set(ByVal value As ProgettoDataSet)
            _dsProgetto = value
            ' Assigning a new dataset refreshes the boxes immediately. It must also contain a row
            ' with the same ID.
            PopolaCampi()
        End Set
    End Property

End Class
