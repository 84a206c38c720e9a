' Shows one level-1 row (Subitem1) of a project dataset as a form line with order, description,
' code, client code, budget and non-ordered amount. When the row has Subitem2 children, budget and
' non-ordered are totals over children plus parent, the amount is read-only and the label opens a
' level-2 dialog. Without children, the amount is bound directly to the Subitem1 row. Edits reach
' the host through Changed, carrying either this dataset or the dialog's edited copy.
Imports TorreNex.Business
Imports TorreNex.Data

Public Class RigaNonOrdinatoLivello1Control
    Private _dsProgetto As ProgettoDataSet
    Private _IDSubitem1 As Integer
    Private _IsReadOnly As Boolean = False

    ''' <summary>
    ''' Raised after the bound amount validates, with the current dataset, or after the dialog
    ''' returns OK, with the dialog's dataset.
    ''' </summary>
    Public Event Changed(ByRef sender As RigaNonOrdinatoLivello1Control, ByRef dsProgetto As ProgettoDataSet)

    Public Sub New(ByRef dsProgetto As ProgettoDataSet, ByVal IDSubitem1 As Integer, ByVal IsReadOnly As Boolean)
        InitializeComponent()

        _dsProgetto = dsProgetto
        _IDSubitem1 = IDSubitem1
        _IsReadOnly = IsReadOnly
    End Sub


    ''' <summary>
    ''' Sums CostoPrevisto over the child rows and the parent row, skipping nulls: children 100 and
    ''' null with parent 20 give 120.
    ''' </summary>
    Private Function CalcolaTotaleBudget() As Double
        Dim totale As Double = 0

        For Each r As Subitem2TypedRow In _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)
            If Not r.IsNull.CostoPrevisto Then
                totale = totale + r.TypedItems.CostoPrevisto
            End If
        Next
        ' Indexing (0) requires a Subitem1 row with this ID; with none, the call throws.
        With CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow)
            If Not .IsNull.CostoPrevisto Then
                totale = totale + .TypedItems.CostoPrevisto
            End If
        End With

        Return totale
    End Function

    ''' <summary>
    ''' Same summing pattern as the budget total, applied to NonOrdinato.
    ''' </summary>
    Private Function CalcolaTotaleNonOrdinato() As Double
        Dim totale As Double = 0

        For Each r As Subitem2TypedRow In _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)
            If Not r.IsNull.NonOrdinato Then
                totale = totale + r.TypedItems.NonOrdinato
            End If
        Next

        With CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow)
            If Not .IsNull.NonOrdinato Then
                totale = totale + .TypedItems.NonOrdinato
            End If
        End With

        Return totale
    End Function

    Private Sub PopolaCampi()
        txtOrdine.Text = CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.Ordine
        txtDescrizione.Text = CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.Descrizione
        txtCodice.Text = CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.Codice
        With CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow)
            If Not .IsNull.CodiceCliente Then
                txtCodiceCliente.Text = .TypedItems.CodiceCliente
            Else
                txtCodiceCliente.Text = String.Empty
            End If
        End With

        ' Clears any earlier binding, so calling this again from the property setter does not add
        ' a second binding on Text.
        txtNonOrdinato.DataBindings.Clear()
        ' IIf returns Object, so the colour is cast back; silver marks read-only mode.
        txtNonOrdinato.BackColor = CType(IIf(_IsReadOnly, Color.Silver, SystemColors.Window), Drawing.Color)
        pnlNonOrdinato.BackColor = CType(IIf(_IsReadOnly, Color.Silver, SystemColors.Window), Drawing.Color)
        ' Child rows decide the mode: computed read-only totals with the detail link, or a direct
        ' editable binding.
        If _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1).Length <> 0 Then
            txtBudget.Text = CalcolaTotaleBudget.ToString("#,##0.00")
            txtNonOrdinato.Text = CalcolaTotaleNonOrdinato.ToString("#,##0.00")
            txtNonOrdinato.ReadOnly = True
            lblDettaglio.Text = "Dettagli"
        Else
            txtBudget.Text = CType(_dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1)(0), Subitem1TypedRow).TypedItems.CostoPrevisto.ToString("#,##0.00")
            ' Binds to the selected row array with formatting on; a null value displays as 0, and
            ' the source is written when the box validates.
            txtNonOrdinato.DataBindings.Add("Text", _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & _IDSubitem1), "TypedItems.NonOrdinato", True, DataSourceUpdateMode.OnValidation, 0, "#,##0.00")
            txtNonOrdinato.ReadOnly = _IsReadOnly
            ' An empty label text also disables the detail click below.
            lblDettaglio.Text = ""
        End If

    End Sub

    Private Sub RigaBudgetLivello1Control_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopolaCampi()
    End Sub

    Private Sub lblDettaglio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDettaglio.Click
        If lblDettaglio.Text <> "" Then
            txtNonOrdinato.Focus()
            ' The dialog edits a copy, so cancelling leaves this dataset unchanged; only OK passes
            ' the copy to subscribers.
            Dim subForm As New NonOrdinatoLivello2Form(CType(_dsProgetto.Copy, ProgettoDataSet), txtDescrizione.Text, _IDSubitem1)
            If subForm.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                RaiseEvent Changed(Me, subForm.dsProgetto)
            End If
            ' A form shown with ShowDialog is not disposed on close, so it is released here.
            subForm.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Runs after the OnValidation binding has written the value into the row, so subscribers see
    ''' the updated dataset.
    ''' </summary>
    Private Sub txtNonOrdinato_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNonOrdinato.Validated
        RaiseEvent Changed(Me, _dsProgetto)
    End Sub

    Public Property dsProgetto() As ProgettoDataSet
        Get
            Return _dsProgetto
        End Get
        Set(ByVal value As ProgettoDataSet)
            ' Replacing the dataset refreshes every field and rebinds the amount against the new
            ' rows.
            _dsProgetto = value
            PopolaCampi()
        End Set
    End Property
End Class
