' Shows one first-level order row of a project: it reads the Subitem1 row matching the stored ID,
' plus its Subitem2 child rows, from a shared ProgettoDataSet. It formats totals into text boxes.
' Fields are filled on Load and again whenever the dsProgetto property is reassigned. Clicking the
' details label opens a second-level dialog on a copy of the dataset. If that dialog is confirmed,
' the Changed event hands its dataset back to the listener.
Imports Framework.Data
Imports TorreNex.Data

Public Class RigaOrdinatoLivello1Control

    ''' <summary>
    ''' Dataset read by every calculation and by PopolaCampi; replacing it through the dsProgetto
    ''' property refreshes the fields.
    ''' </summary>
    Private _dsProgetto As ProgettoDataSet
    ''' <summary>
    ''' Key used in every Select filter, both for the Subitem1 row itself and for its Subitem2
    ''' children.
    ''' </summary>
    Private _IDSubitem1 As Integer
    ''' <summary>
    ''' Only stores the arguments; the text boxes are filled later, when the Load event runs
    ''' PopolaCampi.
    ''' </summary>
    Public Sub New(ByRef dsProgetto As ProgettoDataSet, ByVal IDSubitem1 As Integer)

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        _dsProgetto = dsProgetto
        _IDSubitem1 = IDSubitem1
    End Sub


    ''' <summary>
    ''' Sums CostoPrevisto over all Subitem2 rows of this item, then adds the item's own
    ''' CostoPrevisto; e.g. children 100, 50 and null plus own 20 give 170.
    ''' </summary>
    Private Function CalcolaTotaleBudget() As Double

        Dim value As Double = 0.0
        For Each r As Subitem2TypedRow In _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)


            ' Null costs are skipped, so they count as zero.
            If Not r.IsNull.CostoPrevisto Then _
                value += r.TypedItems.CostoPrevisto

        Next


        ' Indexing (0) assumes a Subitem1 row with this ID exists; with no match the index is out
        ' of range and an exception is thrown.
        If Not DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).IsNull.CostoPrevisto _
        Then _
            value += DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.CostoPrevisto

        Return value

    End Function

    ''' <summary>
    ''' Reads only the Subitem1 value, with no child rows; a null Ordinato yields 0.
    ''' </summary>
    Private Function CalcolaTotaleOrdinato() As Double

        Dim value As Double = 0.0

        If Not DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).IsNull.Ordinato _
        Then _
            value += DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.Ordinato

        Return value

    End Function

    Private Function CalcolaTotaleVariante() As Double

        Dim value As Double = 0.0

        If Not DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).IsNull.Variante _
        Then _
            value += DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.Variante

        Return value

    End Function

    Private Function CalcolaTotaleScorporo() As Double

        Dim value As Double = 0.0

        If Not DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).IsNull.Scorporo _
        Then _
            value += DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.Scorporo

        Return value

    End Function

    ''' <summary>
    ''' Every value is looked up again through Select on each call, so the fields follow the current
    ''' contents of _dsProgetto.
    ''' </summary>
    Private Sub PopolaCampi()

        Me.txtOrdine.Text = DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.Ordine
        Me.txtCodice.Text = DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.Codice
        ' Cleared first so a null CodiceCliente does not keep the text from an earlier refresh.
        Me.txtCodiceCliente.Text = ""
        If Not DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).IsNull.CodiceCliente _
        Then Me.txtCodiceCliente.Text = DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.CodiceCliente
        Me.txtDescrizione.Text = DirectCast(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.Descrizione
        ' A nonzero match count converts to True. The label then shows "Dettagli", and that text
        ' is what enables the click handler.
        If _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1).Length Then
            ' "#,##0.00" gives two decimals with group separators, e.g. 1234.5 becomes 1,234.50
            ' (separators follow the current culture).
            Me.txtBudget.Text = Me.CalcolaTotaleBudget.ToString("#,##0.00")
            Me.lblDettaglio.Text = "Dettagli"
        Else
            Me.txtBudget.Text = Me.CalcolaTotaleBudget.ToString("#,##0.00")
            Me.lblDettaglio.Text = ""
        End If
        Me.txtOrdinato.Text = Me.CalcolaTotaleOrdinato.ToString("#,##0.00")
        Me.txtVarianti.Text = Me.CalcolaTotaleVariante.ToString("#,##0.00")
        Me.txtScorpori.Text = Me.CalcolaTotaleScorporo.ToString("#,##0.00")
    End Sub

    Private Sub RigaBudgetLivello1Control_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        PopolaCampi()
    End Sub

    Private Sub lblDettaglio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDettaglio.Click
        ' An empty label means there are no Subitem2 rows, so no dialog is opened.
        If Me.lblDettaglio.Text <> "" Then
            Me.txtOrdinato.Focus()
            ' The dialog edits a copy, so the shared dataset is left untouched if the user
            ' cancels.
            Dim f1 = New OrdinatoLivello2Form(DirectCast(_dsProgetto.Copy, ProgettoDataSet), Me.txtDescrizione.Text, _IDSubitem1)
            If f1.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' The dialog's dataset is read here, before Dispose; this control does not apply
                ' it itself.
                RaiseEvent Changed(Me, f1.dsProgetto)
            End If
            f1.Dispose()
        End If

    End Sub

    Public Property dsProgetto() As ProgettoDataSet
        Get
            Return _dsProgetto
        End Get
        Set(ByVal value As ProgettoDataSet)
            _dsProgetto = value
            ' Assigning a new dataset immediately redraws all fields from it.
            PopolaCampi()
        End Set
    End Property


    ''' <summary>
    ''' Raised only after the details dialog returns OK, carrying that dialog's dataset.
    ''' </summary>
    Public Event Changed(ByRef sender As RigaOrdinatoLivello1Control, ByRef dsProgetto As ProgettoDataSet)



End Class
