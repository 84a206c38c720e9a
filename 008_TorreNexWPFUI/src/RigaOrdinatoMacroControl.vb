''' <summary>
''' Shows one item's summary row. It reads the item's order number, code, customer code and
''' description from the shared project DataSet, and it totals money columns over the item's
''' Subitem1 rows, plus their Subitem2 children for the budget. Every field is filled on Load and
''' filled again whenever the dsProgetto property is set. Clicking the detail label edits a copy of
''' the DataSet in a dialog. Only on OK does it raise Changed with that edited copy; assigning the
''' copy back through dsProgetto refreshes the row.
''' </summary>
Public Class RigaOrdinatoMacroControl

#Region "Variables and types"
    Private _dsProgetto As Data.ProgettoDataSet
    Private _IDItem As Integer

#End Region

#Region "Custom events"

    ''' <summary>
    ''' Raised only after the detail dialog returns OK. The dsProgetto argument is the dialog's
    ''' edited copy, not the DataSet this control holds.
    ''' </summary>
    Public Event Changed(ByRef sender As RigaOrdinatoMacroControl, ByRef dsProgetto As Data.ProgettoDataSet)

#End Region

#Region "Constructors"

    Sub New(ByRef dsProgetto As Data.ProgettoDataSet, ByVal IDItem As Integer)

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Aggiungere il codice di inizializzazione dopo la chiamata InitializeComponent().
        _dsProgetto = dsProgetto
        _IDItem = IDItem

    End Sub


#End Region

#Region "Private methods"

    ''' <summary>
    ''' Sums CostoPrevisto at two levels: each Subitem1 row of the item, plus every Subitem2 row
    ''' linked to it by IDSubitem1. Null costs are skipped. For example, a Subitem1 at 100 with
    ''' children at 20 and 30 gives 150.
    ''' </summary>
    Private Function CalcolaTotaleBudget() As Double
        CalcolaTotaleBudget = 0

        For Each row_s1 As Data.Subitem1TypedRow In _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)
            If Not row_s1.IsNull.CostoPrevisto Then
                CalcolaTotaleBudget = CalcolaTotaleBudget + row_s1.TypedItems.CostoPrevisto
            End If

            For Each row_s2 As Data.Subitem2TypedRow In _dsProgetto.TypedTables.Subitem2.Select(_dsProgetto.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & row_s1.TypedItems.IDSubitem1)
                If Not row_s2.IsNull.CostoPrevisto Then
                    CalcolaTotaleBudget = CalcolaTotaleBudget + row_s2.TypedItems.CostoPrevisto
                End If
            Next

        Next

    End Function

    ''' <summary>
    ''' Unlike the budget, only Subitem1 rows count here, and Subitem2 plays no part. Null values
    ''' add nothing, and an item with no rows totals 0.
    ''' </summary>
    Private Function CalcolaTotaleOrdinato() As Double
        CalcolaTotaleOrdinato = 0

        For Each row_s1 As Data.Subitem1TypedRow In _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)
            If Not row_s1.IsNull.Ordinato Then
                CalcolaTotaleOrdinato = CalcolaTotaleOrdinato + row_s1.TypedItems.Ordinato
            End If
        Next

    End Function

    ''' <summary>
    ''' Same single-level sum as the ordered total, taken over Variante.
    ''' </summary>
    Private Function CalcolaTotaleVariante() As Double
        CalcolaTotaleVariante = 0

        For Each row_s1 As Data.Subitem1TypedRow In _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)
            If Not row_s1.IsNull.Variante Then
                CalcolaTotaleVariante = CalcolaTotaleVariante + row_s1.TypedItems.Variante
            End If
        Next

    End Function

    ''' <summary>
    ''' Same single-level sum again, taken over Scorporo.
    ''' </summary>
    Private Function CalcolaTotaleScorporo() As Double
        CalcolaTotaleScorporo = 0

        For Each row_s1 As Data.Subitem1TypedRow In _dsProgetto.TypedTables.Subitem1.Select(_dsProgetto.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & _IDItem)
            If Not row_s1.IsNull.Scorporo Then
                CalcolaTotaleScorporo = CalcolaTotaleScorporo + row_s1.TypedItems.Scorporo
            End If
        Next

    End Function

    ''' <summary>
    ''' Needs a row with this IDItem in the Item table, because an empty Select result makes the (0)
    ''' index throw. Each field runs the same Select again.
    ''' </summary>
    Private Sub PopolaCampi()
        txtOrdine.Text = CType(_dsProgetto.TypedTables.Item.Select(_dsProgetto.TypedTables.Item.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(0), Data.ItemTypedRow).TypedItems.Ordine
        txtCodice.Text = CType(_dsProgetto.TypedTables.Item.Select(_dsProgetto.TypedTables.Item.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(0), Data.ItemTypedRow).TypedItems.Codice
        ' A null CodiceCliente clears the box.
        If Not CType(_dsProgetto.TypedTables.Item.Select(_dsProgetto.TypedTables.Item.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(0), Data.ItemTypedRow).IsNull.CodiceCliente Then
            txtCodiceCliente.Text = CType(_dsProgetto.TypedTables.Item.Select(_dsProgetto.TypedTables.Item.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(0), Data.ItemTypedRow).TypedItems.CodiceCliente
        Else
            txtCodiceCliente.Text = String.Empty
        End If
        txtDescrizione.Text = CType(_dsProgetto.TypedTables.Item.Select(_dsProgetto.TypedTables.Item.TypedColumns.IDItem.ColumnName & " = " & _IDItem)(0), Data.ItemTypedRow).TypedItems.Descrizione
        ' "#,##0.00" groups thousands and keeps two decimals in the current culture, so 1234.5
        ' shows as 1,234.50 under an English culture.
        txtBudget.Text = CalcolaTotaleBudget().ToString("#,##0.00")
        txtOrdinato.Text = CalcolaTotaleOrdinato().ToString("#,##0.00")
        txtVarianti.Text = CalcolaTotaleVariante().ToString("#,##0.00")
        txtScorpori.Text = CalcolaTotaleScorporo().ToString("#,##0.00")
    End Sub

#End Region

#Region "Form events"

    Private Sub RigaBudgetMacroControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PopolaCampi()
    End Sub

    Private Sub lblDettaglio_Click(sender As Object, e As System.EventArgs) Handles lblDettaglio.Click
        Dim f As OrdinatoLivello1Form
        Dim dsProgetto As Data.ProgettoDataSet

        txtOrdinato.Focus()

        ' The dialog works on a copy, so cancelling leaves this control's DataSet untouched and
        ' edits reach the owner only through Changed.
        dsProgetto = CType(_dsProgetto.Copy(), Data.ProgettoDataSet)
        f = New OrdinatoLivello1Form(dsProgetto, txtDescrizione.Text, _IDItem)
        If f.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            RaiseEvent Changed(Me, f.dsProgetto)
        End If
        ' Forms shown with ShowDialog are not disposed when they close. The dialog is released
        ' here after its DataSet has been handed on.
        f.Dispose()
    End Sub

#End Region

#Region "Public methods"

    Public Property dsProgetto As Data.ProgettoDataSet
        Get
            Return _dsProgetto
        End Get
        Set(ByVal value As Data.ProgettoDataSet)
            ' Setting the property refreshes every text box at once, so the new DataSet must
            ' already hold this item's row.
            _dsProgetto = value
            PopolaCampi()
        End Set
    End Property

#End Region

End Class
