' Shows an order header (MacroOrdine) with its planned activities (Ordine rows) and certificates,
' and lets the user edit them and save through an OrdineBusiness object. The Loaded handler builds
' that object, adds a computed "Totale" column, fills totals and lists, then applies read-only
' mode when certificates already exist. Activity edits run in a child window on a copy of the
' dataset, and the copy replaces the current data only when the child returns True. OK validates
' the fields, then calls Update, which writes everything in one go.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports TorreNex.Business
Imports TorreNex.Data
Imports TorreNex.Parameters

Partial Public Class OrdineWindow

  ''' <summary>
  ''' -1 means a new order; any other value loads that order in the Loaded handler.
  ''' </summary>
  Private _IDMacroOrdine As Integer
  Private _IDProgetto As Integer
  ''' <summary>
  ''' Created in the Loaded handler; every other method reads its dataset, so none may run before
  ''' Loaded.
  ''' </summary>
  Private _sysOrdine As OrdineBusiness

  ''' <summary>
  ''' Set in Loaded to True when the order already has certificates; GestioneReadonly applies it to
  ''' the controls.
  ''' </summary>
  Private _IsReadOnly As Boolean = False

#Region "Inizializza la window"

  Sub New(Optional ByVal IDMacroOrdine As Integer = -1, Optional ByVal IDProgetto As Integer = -1)

    'chiamata necessaria alla finestra di progettazione
    InitializeComponent()

    'aggiungere contenuto inizializzazione dopo la chiamata InitializeComponent().
    _IDMacroOrdine = IDMacroOrdine
    _IDProgetto = IDProgetto

  End Sub

  Private Sub GestioneReadonly()

    ' The action buttons and the header fields follow the same flag, so a read-only order cannot
    ' be edited or saved.
    btnOK.IsEnabled = Not (_IsReadOnly)
    btnNuovo.IsEnabled = Not (_IsReadOnly)
    btnModifica.IsEnabled = Not (_IsReadOnly)
    btnElimina.IsEnabled = Not (_IsReadOnly)
    txtblkReadOnly.Visibility = IIf(_IsReadOnly, Visibility.Visible, Visibility.Collapsed)

    txtNumeroOrdine.IsReadOnly = _IsReadOnly
    txtDataOrdine.IsEnabled = Not (_IsReadOnly)
    txtFornitore.IsReadOnly = _IsReadOnly
    txtDescrizione.IsReadOnly = _IsReadOnly
    txtMesiPagamento.IsReadOnly = _IsReadOnly
    txtAcconto.IsReadOnly = _IsReadOnly
    txtRitGaranzia.IsReadOnly = _IsReadOnly

  End Sub

  Private Sub CalcolaTotali()

    ' Sums each value over the activity rows not marked deleted; a null field counts as zero, e.g.
    ' 1000 and null give 1000.
    Dim dblTotOrdine As Double = 0
    Dim dblTotVariante As Double = 0
    Dim dblTotScorporo As Double = 0

    Dim drT As OrdineTypedRow
    For Each drT In _sysOrdine.Data.TypedTables.Ordine.Rows
      ' Deleted rows stay in the table until Update, and reading their values would throw, so they
      ' are skipped.
      If drT.RowState <> DataRowState.Deleted Then
        If Not drT.IsNull.ValoreOrdine Then dblTotOrdine += drT.TypedItems.ValoreOrdine
        If Not drT.IsNull.ValoreVariante Then dblTotVariante += drT.TypedItems.ValoreVariante
        If Not drT.IsNull.ValoreScorporo Then dblTotScorporo += drT.TypedItems.ValoreScorporo
      End If
    Next

    txtValoreOrdine.Text = dblTotOrdine.ToString("#,##0.00")
    txtVarianti.Text = dblTotVariante.ToString("#,##0.00")
    txtScorpori.Text = dblTotScorporo.ToString("#,##0.00")

  End Sub

  Private Sub CaricaAttivita()

    Dim drT As OrdineTypedRow
    Dim dblT As Double
    For Each drT In _sysOrdine.Data.TypedTables.Ordine.Rows
      If drT.RowState <> DataRowState.Deleted Then
        ' Each row's Totale is order value plus variant minus deduction, e.g. 1000 + 200 - 50 =
        ' 1150; this needs the "Totale" column added in Loaded.
        dblT = 0
        If Not drT.IsNull.ValoreOrdine Then dblT += drT.TypedItems.ValoreOrdine
        If Not drT.IsNull.ValoreVariante Then dblT += drT.TypedItems.ValoreVariante
        If Not drT.IsNull.ValoreScorporo Then dblT -= drT.TypedItems.ValoreScorporo
        drT("Totale") = dblT
      End If
    Next

    ' Binding the DefaultView lets the grid's SortDescriptions and the deleted-row filtering act
    ' on the same view.
    lstAttivita.ItemsSource = _sysOrdine.Data.TypedTables.Ordine.DefaultView

  End Sub

  Private Sub CaricaCP()

    lstCP.ItemsSource = _sysOrdine.Data.TypedTables.Certificato.DefaultView

  End Sub

#End Region

  Private Function ValidaDati() As Boolean

    ' Checks run in order and stop at the first failure, which gets a message and focus; True only
    ' when all pass.
    If txtNumeroOrdine.Text.Trim = "" Then
      MessageBox.Show("Il 'Numero ordine' è un dato richiesto:" & vbNewLine & "impossibile aggiornare.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
      txtNumeroOrdine.Focus()
      Return False
    ElseIf Not txtDataOrdine.SelectedDate.HasValue Then
      MessageBox.Show("La 'Data ordine' è un dato richiesto:" & vbNewLine & "impossibile aggiornare.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
      txtDataOrdine.Focus()
      Return False
    ElseIf txtFornitore.Text.Trim = "" Then
      MessageBox.Show("Il 'Fornitore' è un dato richiesto:" & vbNewLine & "impossibile aggiornare.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
      txtFornitore.Focus()
      Return False
    ElseIf Not IsNumeric(txtMesiPagamento.Text.Trim) Then
      MessageBox.Show("Il valore del campo 'Mesi pagamento' non è un numero valido:" & vbNewLine & "impossibile aggiornare.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
      txtMesiPagamento.Focus()
      Return False
    ElseIf Not IsNumeric(txtAcconto.Text.Trim) Then
      MessageBox.Show("Il valore del campo 'Acconto' non è un numero valido:" & vbNewLine & "impossibile aggiornare.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
      txtAcconto.Focus()
      Return False
    ElseIf Not IsNumeric(txtRitGaranzia.Text.Trim) OrElse (CDbl(txtRitGaranzia.Text.Trim) < 0 Or CDbl(txtRitGaranzia.Text.Trim) > 100) Then
      MessageBox.Show("Il valore del campo 'Rit. gar. %' non è un valore percentuale valido:" & vbNewLine & "impossibile aggiornare.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
      txtRitGaranzia.Focus()
      Return False
    ElseIf Not IsNumeric(txtRapportoSALSIL.Text.Trim) OrElse (CDbl(txtRapportoSALSIL.Text.Trim) < 0 Or CDbl(txtRapportoSALSIL.Text.Trim) > 1) Then
      MessageBox.Show("Il valore del campo 'Rapporto SAL/SIL' deve essere compreso fra 0 e 1:" & vbNewLine & "impossibile aggiornare.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
      txtRapportoSALSIL.Focus()
      Return False
    ElseIf lstAttivita.Items.Count = 0 Then
      MessageBox.Show("Nessuna 'Attività prevista' definita nell'ordine:" & vbNewLine & "impossibile aggiornare.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
      lstAttivita.Focus()
      Return False
    End If

    Return True

  End Function

#Region "Routine di gestione della window"

  Private Sub OrdineWindow_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded

    'istanzio il businesscase secondo il tipo di caricamento richiesto

    If _IDMacroOrdine = -1 Then
      ' A new order gets a dataset for the project and a blank header row with zeros and today's
      ' date, so the bound fields and the checks in ValidaDati start from valid numbers.
      _sysOrdine = New OrdineBusiness(New OrdineLoadNuovoDatasetParameter(_IDProgetto))
      _sysOrdine.Fill()

      'creo e inizializzo blanket record di MacroOrdine
      Dim drMacroOrdine As MacroOrdineTypedRow = _sysOrdine.Data.TypedTables.MacroOrdine.NewRow
      drMacroOrdine.TypedItems.IDProgetto = _IDProgetto
      drMacroOrdine.TypedItems.DataOrdine = Now
      drMacroOrdine.TypedItems.MesiPagamento = 0
      drMacroOrdine.TypedItems.Acconto = 0
      drMacroOrdine.TypedItems.Garanzia = 0
      drMacroOrdine.TypedItems.RapportoSALSIL = 1
      _sysOrdine.Data.TypedTables.MacroOrdine.Rows.Add(drMacroOrdine)

      'disabilito readonly
      _IsReadOnly = False

    Else
      _sysOrdine = New OrdineBusiness(New OrdineLoadByIdMacroOrdineDatasetParameter(_IDMacroOrdine))
      _sysOrdine.Fill()

      ' An order with any certificate opens read-only.
      _IsReadOnly = _sysOrdine.Data.TypedTables.Certificato.Rows.Count > 0

    End If

    'collego l'intestazione all'oggetto di business
    cnvsHeader.DataContext = _sysOrdine.Data.TypedTables.MacroOrdine
    ' Must come before CaricaAttivita, which writes to this column; it lives only in memory.
    _sysOrdine.Data.TypedTables.Ordine.Columns.Add("Totale", System.Type.GetType("System.Double"))

    'carico il resto
    CalcolaTotali()
    CaricaAttivita()
    CaricaCP()

    ' Runs last so the flag from the branch above is applied after the controls are bound.
    GestioneReadonly()

  End Sub

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

    If ValidaDati() Then

      ' Moving focus off the field and back commits any pending edit of a text box bound with the
      ' default LostFocus trigger before the data is saved.
      txtDataOrdine.Focus()
      txtNumeroOrdine.Focus()

      ' On failure the window stays open and the error text and source from DBException are shown.
      If _sysOrdine.Update Then

        Me.DialogResult = True
        Me.Close()

      Else

        MessageBox.Show("Errore durante l'aggiornamento dati nel database:" & Chr(13) & _sysOrdine.DBException.Message & Chr(13) & _sysOrdine.DBException.Source & Chr(13), "Errore", MessageBoxButton.OK, MessageBoxImage.Error)

      End If

    End If

  End Sub

  Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

    Me.DialogResult = False
    Me.Close()

  End Sub

  Private Sub btnStampa_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

    ' For a window opened on a new order, _IDMacroOrdine is still -1 here.
    Dim pF As New ReportForm(ReportForm.enumReports.Ordine, _IDProgetto, _IDMacroOrdine)

    pF.ShowDialog()
    pF.Dispose()
    pF = Nothing

  End Sub

  Private Sub GridViewColumnHeader_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
    Dim column As GridViewColumnHeader = TryCast(e.Source, GridViewColumnHeader)
    ' Headers with no Binding as DisplayMemberBinding, such as template columns, are ignored.
    If column Is Nothing OrElse column.Column Is Nothing OrElse TryCast(column.Column.DisplayMemberBinding, Binding) Is Nothing Then Exit Sub
    Dim field As String = CType(column.Column.DisplayMemberBinding, Binding).Path.Path

    ' First click sorts ascending; clicking the same column again toggles direction, e.g.
    ' Descrizione ascending then descending; another column restarts ascending. Only one sort key
    ' is kept.
    If lstAttivita.Items.SortDescriptions.Count = 0 Then
      lstAttivita.Items.SortDescriptions.Add(New SortDescription(field, ListSortDirection.Ascending))
    Else
      Dim sort As SortDescription = lstAttivita.Items.SortDescriptions(0)

      If sort.PropertyName = field Then
        Dim direction As ListSortDirection
        sort = lstAttivita.Items.SortDescriptions(0)

        If sort.Direction = ListSortDirection.Ascending Then
          direction = ListSortDirection.Descending
        Else
          direction = ListSortDirection.Ascending
        End If

        lstAttivita.Items.SortDescriptions.Clear()
        lstAttivita.Items.SortDescriptions.Add(New SortDescription(field, direction))
      Else
        lstAttivita.Items.SortDescriptions.Clear()
        lstAttivita.Items.SortDescriptions.Add(New SortDescription(field, ListSortDirection.Ascending))
      End If
    End If
  End Sub

  Private Sub GridViewCPColumnHeader_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
    Dim column As GridViewColumnHeader = TryCast(e.Source, GridViewColumnHeader)
    ' Same toggle logic as the activity grid, applied to the certificate list.
    Dim field As String = CType(column.Column.DisplayMemberBinding, Binding).Path.Path

    If lstCP.Items.SortDescriptions.Count = 0 Then
      lstCP.Items.SortDescriptions.Add(New SortDescription(field, ListSortDirection.Ascending))
    Else
      Dim sort As SortDescription = lstCP.Items.SortDescriptions(0)

      If sort.PropertyName = field Then
        Dim direction As ListSortDirection
        sort = lstCP.Items.SortDescriptions(0)

        If sort.Direction = ListSortDirection.Ascending Then
          direction = ListSortDirection.Descending
        Else
          direction = ListSortDirection.Ascending
        End If

        lstCP.Items.SortDescriptions.Clear()
        lstCP.Items.SortDescriptions.Add(New SortDescription(field, direction))
      Else
        lstCP.Items.SortDescriptions.Clear()
        lstCP.Items.SortDescriptions.Add(New SortDescription(field, ListSortDirection.Ascending))
      End If
    End If
  End Sub

  Private Sub btnNuovo_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

    lstAttivita.Focus()

    ' The child window edits a copy, so cancelling leaves the current data untouched.
    Dim newDataSet As OrdineDataSet = _sysOrdine.Data.Copy()

    Dim pFrm As New AttivitaOrdineWindow(newDataSet, -1)

    If pFrm.ShowDialog() Then

      ' The returned dataset replaces the current one, and the header and activity list are
      ' rebound to it.
      _sysOrdine.Data = pFrm.dsOrdine

      'ricarico intestazione
      cnvsHeader.DataContext = _sysOrdine.Data.TypedTables.MacroOrdine

      'ricarico tutto
      CalcolaTotali()
      CaricaAttivita()

    End If

  End Sub

  Private Sub btnModifica_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

    ' Returns at once when read-only mode has disabled the button, so any other route to this
    ' handler also respects it.
    If Not (btnModifica.IsEnabled) Then Exit Sub

    If lstAttivita.SelectedItems.Count = 0 Then
      Beep()
      Exit Sub
    End If

    lstAttivita.Focus()

    Dim newDataSet As OrdineDataSet = _sysOrdine.Data.Copy()

    ' The selected value is passed as the activity id to edit; -1, as in btnNuovo, means a new
    ' activity.
    Dim pFrm As New AttivitaOrdineWindow(newDataSet, CInt(lstAttivita.SelectedValue))

    If pFrm.ShowDialog() Then

      _sysOrdine.Data = pFrm.dsOrdine

      'ricarico intestazione
      cnvsHeader.DataContext = _sysOrdine.Data.TypedTables.MacroOrdine

      'ricarico tutto
      CalcolaTotali()
      CaricaAttivita()

    End If

  End Sub

  Private Sub btnElimina_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

    If lstAttivita.SelectedItems.Count = 0 Then
      Beep()
      Exit Sub
    End If

    If MessageBox.Show("Eliminare l'attività selezionata?", "Conferma", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.Yes Then
      ' The filter is built as text, e.g. "IDOrdine = 5", from the selected value.
      Dim drOrd() As AvanzamentoOrdineTypedRow = _sysOrdine.Data.TypedTables.AvanzamentoOrdine.Select(_sysOrdine.Data.TypedTables.AvanzamentoOrdine.TypedColumns.IDOrdine.ColumnName & " = " & lstAttivita.SelectedValue)
      Dim i As Integer

      ' Deleting from the end keeps the loop working on an array fetched before any change;
      ' progress rows go before their activity row.
      For i = drOrd.Length - 1 To 0 Step -1
        drOrd(i).Delete()
      Next

      Dim drO As OrdineTypedRow = _sysOrdine.Data.TypedTables.Ordine.Select(_sysOrdine.Data.TypedTables.Ordine.TypedColumns.IDOrdine.ColumnName & " = " & lstAttivita.SelectedValue)(0)
      ' Delete only marks the rows; they are removed from the database when OK calls Update, and
      ' Cancel leaves them in place.
      drO.Delete()

      ' Totals and Totale are recomputed, and the deleted rows drop out of both.
      CalcolaTotali()
      CaricaAttivita()

    End If

  End Sub

#End Region

End Class
