' Shows the macro-orders of one project, each with totals drawn from its order rows. On Loaded, an
' OrdineBusiness is filled for the project ID given to the constructor. Five extra columns are
' then added to the MacroOrdine table, and CaricaOrdini fills them and binds the list. New, edit
' and delete recompute the totals and set a flag that becomes the DialogResult on close, so the
' caller knows data changed. The columns must exist before CaricaOrdini runs, because it writes
' them by name.
Imports TorreNex.Business
Imports Framework.Business
Imports System.Windows
Imports System.Windows.Controls

Public Class ElencoOrdiniWindow
  ''' <summary>
  ''' Fixed by the constructor; used to load data, to create new orders and to open the report.
  ''' </summary>
  Private _IDProgetto As Integer
  ''' <summary>
  ''' Created only in Loaded, so every handler assumes Loaded has already run.
  ''' </summary>
  Private _sysOrdine As OrdineBusiness
  ''' <summary>
  ''' Set to True after any successful save or delete; copied into DialogResult when the window
  ''' closes.
  ''' </summary>
  Private _NeedRefresh As Boolean = False

  Sub New(ByVal IDProgetto As Integer)

    ' Chiamata richiesta dalla finestra di progettazione.
    InitializeComponent()

    ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
    ' setup delle variabili
    _IDProgetto = IDProgetto

  End Sub

  ''' <summary>
  ''' Compute returns DBNull when no order rows match the filter, and CDbl, CInt or CBool would
  ''' throw on it; here the default is returned instead.
  ''' </summary>
  Protected Function IfNull(ByVal Expression As Object, ByVal ValoreSeNull As Object) As Object
    If IsDBNull(Expression) Then
      Return ValoreSeNull
    Else
      Return Expression
    End If
  End Function

  Private Sub CaricaOrdini()
    Dim mt As Data.MacroOrdineTypedRow
    Dim val As Double
    Dim varval As Double
    Dim scorpval As Double
    Dim maxritardo As Integer
    Dim maxcritica As Boolean

    For Each mt In _sysOrdine.Data.TypedTables.MacroOrdine.Rows
      ' Deleted rows are skipped because reading or writing the current values of a deleted
      ' DataRow throws.
      If mt.RowState <> DataRowState.Deleted Then

        'calcolo il valore ordinato della baseline e lo stooco come bindable property, poi aggiungo al dataset le variabili di comodo per scrivere i vari attributi
        val = CDbl(IfNull(_sysOrdine.Data.TypedTables.Ordine.Compute("SUM(" & _sysOrdine.Data.TypedTables.Ordine.TypedColumns.ValoreOrdine.ColumnName & ")", _sysOrdine.Data.TypedTables.Ordine.TypedColumns.IDMacroOrdine.ColumnName & " = " & mt.TypedItems.IDMacroOrdine), 0))
        varval = CDbl(IfNull(_sysOrdine.Data.TypedTables.Ordine.Compute("SUM(" & _sysOrdine.Data.TypedTables.Ordine.TypedColumns.ValoreVariante.ColumnName & ")", _sysOrdine.Data.TypedTables.Ordine.TypedColumns.IDMacroOrdine.ColumnName & " = " & mt.TypedItems.IDMacroOrdine), 0))
        scorpval = CDbl(IfNull(_sysOrdine.Data.TypedTables.Ordine.Compute("SUM(" & _sysOrdine.Data.TypedTables.Ordine.TypedColumns.ValoreScorporo.ColumnName & ")", _sysOrdine.Data.TypedTables.Ordine.TypedColumns.IDMacroOrdine.ColumnName & " = " & mt.TypedItems.IDMacroOrdine), 0))
        ' The highest months-late value among the macro-order's orders, or 0 if it has none.
        maxritardo = CInt(IfNull(_sysOrdine.Data.TypedTables.Ordine.Compute("MAX(" & _sysOrdine.Data.TypedTables.Ordine.TypedColumns.MesiRitardo.ColumnName & ")", _sysOrdine.Data.TypedTables.Ordine.TypedColumns.IDMacroOrdine.ColumnName & " = " & mt.TypedItems.IDMacroOrdine), 0))
        ' MAX over the Critica column of the macro-order's orders; with none, the False default
        ' applies.
        maxcritica = CBool(IfNull(_sysOrdine.Data.TypedTables.Ordine.Compute("MAX(" & _sysOrdine.Data.TypedTables.Ordine.TypedColumns.Critica.ColumnName & ")", _sysOrdine.Data.TypedTables.Ordine.TypedColumns.IDMacroOrdine.ColumnName & " = " & mt.TypedItems.IDMacroOrdine), False))

        ' These columns exist only because Loaded added them after Fill.
        mt("Ordinato") = val
        mt("Variante") = varval
        mt("Scorporo") = scorpval
        mt("MesiRitardo") = maxritardo
        ' The column is typed String, so the flag is stored as display text.
        mt("Critico") = IIf(maxcritica, "Sì", "No")
      End If
    Next

    ' Binding the DefaultView lets the header-click handler sort through Items.SortDescriptions.
    Me.lstOrdini.ItemsSource = _sysOrdine.Data.TypedTables.MacroOrdine.DefaultView

  End Sub

  Private Sub ElencoOrdiniWindow_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
    ' DialogResult is set as the window closes, so ShowDialog returns True to the caller only if
    ' something was saved or deleted.
    Me.DialogResult = _NeedRefresh
  End Sub

  Private Sub ElencoOrdiniWindow_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
    _sysOrdine = New OrdineBusiness(New Parameters.OrdineLoadByIDProgettoDatasetParameter(_IDProgetto))
    _sysOrdine.Fill()

    ' Data.Clear in the handlers removes rows but keeps these columns, so they are added once per
    ' window.
    _sysOrdine.Data.TypedTables.MacroOrdine.Columns.Add("Ordinato", Type.GetType("System.Double"))
    _sysOrdine.Data.TypedTables.MacroOrdine.Columns.Add("Variante", Type.GetType("System.Double"))
    _sysOrdine.Data.TypedTables.MacroOrdine.Columns.Add("Scorporo", Type.GetType("System.Double"))
    _sysOrdine.Data.TypedTables.MacroOrdine.Columns.Add("MesiRitardo", Type.GetType("System.Int32"))
    _sysOrdine.Data.TypedTables.MacroOrdine.Columns.Add("Critico", Type.GetType("System.String"))

    ' Assumes the fill returned at least one Progetto row.
    Me.lbltxtProgetto.Content = _sysOrdine.Data.TypedTables.Progetto.TypedRows(0).TypedItems.Progetto

    Me.CaricaOrdini()
  End Sub

  Private Sub GridViewColumnHeader_Click( _
  ByVal sender As Object, _
  ByVal e As RoutedEventArgs)
    ' Get the binding currently used by the particular column being sorted
    If CType(e.Source, GridViewColumnHeader).Column Is Nothing Then Exit Sub
    ' The column's DisplayMemberBinding must be a Binding; its path names the property to sort on.
    Dim b As System.Windows.Data.Binding = CType((CType(e.Source, GridViewColumnHeader)).Column.DisplayMemberBinding, System.Windows.Data.Binding)
    Dim sd As System.ComponentModel.ListSortDirection

    ' Only one sort description is ever kept. A first click sorts ascending, a repeat click on the
    ' same column flips the direction, and a click on another column restarts ascending.
    If Me.lstOrdini.Items.SortDescriptions.Count = 0 Then
      ' If the list has never been sorted, then add the sort
      Me.lstOrdini.Items.SortDescriptions.Add(New ComponentModel.SortDescription(b.Path.Path, System.ComponentModel.ListSortDirection.Ascending))

    ElseIf Me.lstOrdini.Items.SortDescriptions(0).PropertyName = b.Path.Path Then
      If Me.lstOrdini.Items.SortDescriptions(0).Direction = ComponentModel.ListSortDirection.Ascending Then
        sd = System.ComponentModel.ListSortDirection.Descending
      Else
        sd = System.ComponentModel.ListSortDirection.Ascending
      End If

      Me.lstOrdini.Items.SortDescriptions.Clear()
      Me.lstOrdini.Items.SortDescriptions.Add(New ComponentModel.SortDescription(b.Path.Path, sd))
    Else
      Me.lstOrdini.Items.SortDescriptions.Clear()
      Me.lstOrdini.Items.SortDescriptions.Add(New ComponentModel.SortDescription(b.Path.Path, ComponentModel.ListSortDirection.Ascending))

    End If

  End Sub

  Private Sub btnNuovo_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)
    ' A new order is requested with -1 as the first argument and the project ID as the second.
    Dim winOrdine As OrdineWindow = New OrdineWindow(-1, _IDProgetto)
    If winOrdine.ShowDialog Then
      ' Rows are cleared and refilled from the store, then the totals are recomputed, because the
      ' dialog saved on its own.
      _sysOrdine.Data.Clear()
      _sysOrdine.Fill()

      CaricaOrdini()
      _NeedRefresh = True
    End If
    winOrdine = Nothing
  End Sub

  Private Sub btnModifica_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)
    ' Guards against being triggered while the button is disabled.
    If Not btnModifica.IsEnabled Then
      Exit Sub
    End If

    If lstOrdini.SelectedItems.Count > 0 Then
      ' The selected value, converted to Integer, is passed as the ID, with -1 as the second
      ' argument.
      Dim winOrdine As OrdineWindow = New OrdineWindow(CInt(lstOrdini.SelectedValue), -1)
      If winOrdine.ShowDialog Then
        _sysOrdine.Data.Clear()
        _sysOrdine.Fill()

        CaricaOrdini()
        _NeedRefresh = True
      End If
      winOrdine = Nothing
    Else
      Beep()
    End If

  End Sub

  Private Sub btnElimina_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)
    If lstOrdini.SelectedItems.Count > 0 Then
      If MessageBox.Show("Eliminare l'elemento selezionato?", "Conferma", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.Yes Then
        ' The row is found by the selected ID; the first match is marked Deleted and then saved by
        ' Update.
        Dim mo As Data.MacroOrdineTypedRow = CType(_sysOrdine.Data.TypedTables.MacroOrdine.Select(_sysOrdine.Data.TypedTables.MacroOrdine.TypedColumns.IDMacroOrdine.ColumnName & " = " & lstOrdini.SelectedValue)(0), Data.MacroOrdineTypedRow)

        mo.Delete()
        ' Update returns False on failure; the message shows the stored exception's text and
        ' source.
        If Not _sysOrdine.Update Then
          MessageBox.Show("Errore durante l'aggiornamento dati nel database:" & vbCr & _sysOrdine.DBException.Message & vbCr & _sysOrdine.DBException.Source & vbCr, "Errore", MessageBoxButton.OK, MessageBoxImage.Error, MessageBoxResult.OK)
        Else

          ' No refill here; CaricaOrdini recomputes the totals and skips any row still marked
          ' Deleted.
          CaricaOrdini()
          _NeedRefresh = True

        End If

      End If
    Else
      Beep()
    End If

  End Sub

  Private Sub btnRimuoviOrdinamento_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)
    ' Removing every sort description returns the view to the table's own row order.
    Me.lstOrdini.Items.SortDescriptions.Clear()
  End Sub

  Private Sub btnStampaOrdini_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)
    ' Opens the orders report for this project as a modal window and disposes it once it closes.
    Dim winReport As ReportForm = New ReportForm(ReportForm.enumReports.ElencoOrdini, _IDProgetto, Nothing)
    winReport.ShowDialog()
    winReport.Dispose()
    winReport = Nothing
  End Sub

End Class
