''' <summary>
''' A row control that shows one item's order, description, code and customer code, plus two totals,
''' planned cost and unordered amount, each summed over the item's Subitem1 rows and the Subitem2
''' rows beneath them. The fields are filled on Load and again whenever the dsProgetto property is
''' assigned. Clicking the detail label opens a modal form on a copy of the dataset, and on OK the
''' control raises Changed with the form's dataset instead of altering its own.
''' </summary>
Public Class RigaNonOrdinatoMacroControl

    Private _dsProgetto As Data.ProgettoDataSet
    Private _IDItem As Integer
    Private _IsReadOnly As Boolean = False

    Public Sub New(ByRef dsProgetto As Data.ProgettoDataSet, ByVal IDItem As Integer, ByVal IsReadOnly As Boolean)

        ' Chiamata richiesta da progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione dopo la chiamata InitializeComponent().
        _dsProgetto = dsProgetto
        _IDItem = IDItem
        _IsReadOnly = IsReadOnly

    End Sub

    ''' <summary>
    ''' Adds CostoPrevisto from each Subitem1 row whose IDItem matches and from each Subitem2 row
    ''' linked to it, skipping nulls, so an item with no rows gives 0. Example: a Subitem1 of 100
    ''' with Subitem2 rows of 20 and null totals 120.
    ''' </summary>
    Private Function CalcolaTotaleBudget() As Double

        Dim Totale As Double = 0

        Dim Subitem1 As Data.Subitem1TypedRow
        Dim Subitem2 As Data.Subitem2TypedRow

        For Each Subitem1 In _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)
            If Not Subitem1.IsNull.CostoPrevisto Then
                Totale += Subitem1.TypedItems.CostoPrevisto
            End If

            For Each Subitem2 In _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & Subitem1.TypedItems.IDSubitem1)
                If Not Subitem2.IsNull.CostoPrevisto Then
                    Totale += Subitem2.TypedItems.CostoPrevisto
                End If
            Next

        Next

        Return Totale

    End Function

    ''' <summary>
    ''' Same two-level walk as the budget total, but summing NonOrdinato, with null values skipped.
    ''' </summary>
    Private Function CalcolaTotaleNonOrdinato() As Double

        Dim Totale As Double = 0

        Dim Subitem1 As Data.Subitem1TypedRow
        Dim Subitem2 As Data.Subitem2TypedRow

        For Each Subitem1 In _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)
            If Not Subitem1.IsNull.NonOrdinato Then
                Totale += Subitem1.TypedItems.NonOrdinato
            End If

            For Each Subitem2 In _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & Subitem1.TypedItems.IDSubitem1)
                If Not Subitem2.IsNull.NonOrdinato Then
                    Totale += Subitem2.TypedItems.NonOrdinato
                End If
            Next

        Next

        Return Totale

    End Function

    Private Sub PopolaCampi()

        ' Indexing (0) assumes an Item row with this ID exists, and an empty Select result throws
        ' an index exception. Each field below repeats the same Select.
        txtOrdine.Text = CType(_dsProgetto.TypedTables.Item.Select(_dsProgetto.TypedTables.Item.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(0), Data.ItemTypedRow).TypedItems.Ordine
        txtDescrizione.Text = CType(_dsProgetto.TypedTables.Item.Select(_dsProgetto.TypedTables.Item.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(0), Data.ItemTypedRow).TypedItems.Descrizione

        'Qui metto i dati di identificazione del macro
        txtCodice.Text = CType(_dsProgetto.TypedTables.Item.Select(_dsProgetto.TypedTables.Item.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(0), Data.ItemTypedRow).TypedItems.Codice
        ' A null CodiceCliente clears the box.
        If Not CType(_dsProgetto.TypedTables.Item.Select(_dsProgetto.TypedTables.Item.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(0), Data.ItemTypedRow).IsNull.CodiceCliente Then
            txtCodiceCliente.Text = CType(_dsProgetto.TypedTables.Item.Select(_dsProgetto.TypedTables.Item.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(0), Data.ItemTypedRow).TypedItems.CodiceCliente
        Else
            txtCodiceCliente.Text = String.Empty
        End If

        ' The "#,##0.00" format shows 1234.5 as 1,234.50 under the current culture's separators.
        txtBudget.Text = CalcolaTotaleBudget.ToString("#,##0.00")
        txtNonOrdinato.Text = CalcolaTotaleNonOrdinato.ToString("#,##0.00")

        ' In read-only mode the unordered box and its panel are greyed.
        txtNonOrdinato.BackColor = IIf(_IsReadOnly = True, Color.Silver, SystemColors.Window)
        pnlNonOrdinato.BackColor = IIf(_IsReadOnly = True, Color.Silver, SystemColors.Window)

    End Sub

    Private Sub RigaNonOrdinatoMacroControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        PopolaCampi()

    End Sub

    Private Sub lblDettaglio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDettaglio.Click

        txtNonOrdinato.Focus()

        ' The form gets a copy, so a cancelled dialog leaves this control's dataset untouched.
        Dim Form As New NonOrdinatoLivello1Form(_dsProgetto.Copy, txtDescrizione.Text, _IDItem)

        ' On OK the edited copy is only passed on through Changed and is not stored here.
        If Form.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            'qui rileggo l'ordinato
            RaiseEvent Changed(Me, Form.dsProgetto)
        End If
        ' A form shown with ShowDialog is not disposed on close, so it is disposed explicitly.
        Form.Dispose()

    End Sub

    Public Property dsProgetto() As Data.ProgettoDataSet
        Get
            Return _dsProgetto
        End Get
        Set(ByVal Value As Data.ProgettoDataSet)
            ' Setting a new dataset refreshes every field and both totals at once.
            _dsProgetto = Value
            PopolaCampi()
        End Set
    End Property

    Public Event Changed(ByRef sender As RigaNonOrdinatoMacroControl, ByRef dsProgetto As Data.ProgettoDataSet)

End Class
