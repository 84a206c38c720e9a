' Edits one Gantt task in a modal dialog: its dates, bar colour, notes and predecessor links. On
' load the task's values fill the controls, and each of its predecessors becomes a
' ListItemPredecessore row. Adding, changing or deleting a link only marks those rows with a
' state; the task itself is untouched until OK. btnOK_Click validates the dates, writes the fields
' back, and replays the staged rows onto the task's Predecessors, looking up new predecessor tasks
' in the collection passed to the constructor. Cancel closes with DialogResult False, so all
' staged edits are simply dropped.
Imports TorreNex.Data
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media

Partial Public Class TaskWindow
    Private _DataInizio As Date
    Private _DataFine As Date
    Private _sysProgetto As TorreNex.Business.ProgettoBusiness
    ''' <summary>
    ''' Pool that GetTask searches to turn the three IDs held by a predecessor row back into a task
    ''' object.
    ''' </summary>
    Private _Tasks As ObservableCollection(Of CustomTaskItem)
    ''' <summary>
    ''' The task being edited. btnOK_Click writes dates, colour, notes and predecessors straight
    ''' onto this object, so the caller sees the changes through its own reference.
    ''' </summary>
    Private _SelectedTask As CustomTaskItem

    ''' <summary>
    ''' Staging list of predecessor rows. It is filled on load, changed by the add, modify and
    ''' delete handlers, and read once by btnOK_Click. Rows marked Deleted stay in it so their link
    ''' can still be removed on OK.
    ''' </summary>
    Public ListItemPredecessoreCollection As New ObservableCollection(Of ListItemPredecessore)

    Public Sub New(ByVal DataInizio As Date, ByVal DataFine As Date, ByVal sysProgetto As TorreNex.Business.ProgettoBusiness, ByVal Tasks As ObservableCollection(Of CustomTaskItem), ByRef SelectedTask As CustomTaskItem)
        InitializeComponent()
        Me._DataInizio = DataInizio
        Me._DataFine = DataFine
        Me._sysProgetto = sysProgetto
        Me._Tasks = Tasks
        Me._SelectedTask = SelectedTask
    End Sub

    ''' <summary>
    ''' Linear search on the three-part key IDItem, IDSubitem1, IDSubitem2; the first task matching
    ''' all three is returned, and Nothing if none does.
    ''' </summary>
    Private Function GetTask(ByVal IDItem As Integer, ByVal IDSubitem1 As Integer, ByVal IDSUbitem2 As Integer) As CustomTaskItem
        For Each Task As CustomTaskItem In _Tasks
            If Task.IDItem = IDItem AndAlso Task.IDSubitem1 = IDSubitem1 AndAlso Task.IDSubitem2 = IDSUbitem2 Then
                Return Task
            End If
        Next
        Return Nothing
    End Function

#Region "Validazione dati"
    ''' <summary>
    ''' True when the Festivo table holds at least one row whose date column equals the given day.
    ''' </summary>
    Private Function CheckFestivo(ByVal Data As Date) As Boolean
        ' The day is written as a DataTable filter date literal between # signs in month/day/year
        ' order, so day 5 of month 3 gives #03/05/ followed by the year.
        Dim FestivoArray() As FestivoTypedRow = _sysProgetto.Data.TypedTables.Festivo.Select(_sysProgetto.Data.TypedTables.Festivo.TypedColumns.Data.ColumnName & "=#" & Data.ToString("MM/dd/yyyy") & "#")
        Return (FestivoArray.Length > 0)
    End Function

    ''' <summary>
    ''' Checks run in order and stop at the first failure, which shows a message and focuses the
    ''' offending picker. Those branches fall through to the end, so the function returns False, the
    ''' default for Boolean; only the last branch returns True.
    ''' </summary>
    Private Function ValidaDati() As Boolean
        If Not Me.txtDataInizio.SelectedDate.HasValue Then
            MessageBox.Show("Il valore del campo 'DATA INIZIO' non è una data valida:" & vbCrLf & _
                                  "impossibile aggiornare.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            Me.txtDataInizio.Focus()
        ElseIf Not Me.txtDataFine.SelectedDate.HasValue Then
            MessageBox.Show("Il valore del campo 'DATA FINE' non è una data valida:" & vbCrLf & _
                                  "impossibile aggiornare.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            Me.txtDataFine.Focus()
        ElseIf txtDataInizio.SelectedDate > txtDataFine.SelectedDate Then
            MessageBox.Show("I valori dei campi 'DATA INIZIO' e 'DATA FINE' non sono congruenti:" & vbCrLf & _
                                  "impossibile aggiornare.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            Me.txtDataInizio.Focus()
        Else
            ' Only the start date is tested against the holiday table; the finish date is not.
            If CheckFestivo(Me.txtDataInizio.SelectedDate) Then
                MessageBox.Show("La data del campo 'DATA INIZIO' è un giorno festivo:" & vbcrlf & _
                                "impossibile aggiornare.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
                Me.txtDataInizio.Focus()
            Else
                Return True
            End If
        End If
    End Function
#End Region

    Private Sub TaskWindow_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        txtCodice.Text = _SelectedTask.WBSCode
        txtCodiceCliente.Text = _SelectedTask.ClientCode
        txtDescrizione.Text = _SelectedTask.Content
        ' Limits the days the calendars display to the task's allowed start and finish windows.
        txtDataInizio.DisplayDateStart = _SelectedTask.MinStart
        txtDataInizio.DisplayDateEnd = _SelectedTask.MaxStart
        txtDataFine.DisplayDateStart = _SelectedTask.MinFinish
        txtDataFine.DisplayDateEnd = _SelectedTask.MaxFinish
        ' Only year, month and day are kept, so the pickers show the task's days without their
        ' time of day.
        txtDataInizio.SelectedDate = New Date(_SelectedTask.Start.Year, _SelectedTask.Start.Month, _SelectedTask.Start.Day)
        txtDataFine.SelectedDate = New Date(_SelectedTask.Finish.Year, _SelectedTask.Finish.Month, _SelectedTask.Finish.Day)
        txtDurata.Text = _SelectedTask.DurationDays
        colorPickerBarre.SelectedColor = Color.FromRgb(_SelectedTask.ColoreBarreR, _SelectedTask.ColoreBarreG, _SelectedTask.ColoreBarreB)
        txtNotes.Text = _SelectedTask.Notes
        Dim TipoDipendenza As Integer
        ' Converts the library's dependency type into the Relazione code shown in the list: 0
        ' FinishToStart, 1 StartToStart, 2 FinishToFinish, 3 StartToFinish, the same codes as
        ' PredecessoreWindow, the Gantt control and RelazioneConverter. btnOK_Click maps the
        ' codes back the same way, so both tables must change together. An unknown type falls back
        ' to 0.
        For Each Predecessore As DlhSoft.Windows.Data.PredecessorItem In _SelectedTask.Predecessors
            TipoDipendenza = 0
            If Predecessore.DependencyType = DlhSoft.Windows.Data.DependencyType.FinishToStart Then
                TipoDipendenza = 0
            ElseIf Predecessore.DependencyType = DlhSoft.Windows.Data.DependencyType.StartToStart Then
                TipoDipendenza = 1
            ElseIf Predecessore.DependencyType = DlhSoft.Windows.Data.DependencyType.FinishToFinish Then
                TipoDipendenza = 2
            ElseIf Predecessore.DependencyType = DlhSoft.Windows.Data.DependencyType.StartToFinish Then
                TipoDipendenza = 3
            End If
            ' Each row keeps the original PredecessorItem so that Modified and Deleted rows can
            ' act on that same object in btnOK_Click. Stato keeps its class default Unchanged.
            ' Ritardo takes Lag.Days, the whole days only: a lag of 2 days 12 hours shows as 2.
            ListItemPredecessoreCollection.Add(New ListItemPredecessore() With {.IDItem = CType(Predecessore.TaskItem, CustomTaskItem).IDItem, _
                                                                                .IDSubitem1 = CType(Predecessore.TaskItem, CustomTaskItem).IDSubitem1, _
                                                                                .IDSubitem2 = CType(Predecessore.TaskItem, CustomTaskItem).IDSubitem2, _
                                                                                .Codice = CType(Predecessore.TaskItem, CustomTaskItem).WBSCode, _
                                                                                .CodiceCliente = CType(Predecessore.TaskItem, CustomTaskItem).ClientCode, _
                                                                                .Descrizione = CType(Predecessore.TaskItem, CustomTaskItem).Content, _
                                                                                .Relazione = TipoDipendenza, _
                                                                                .Ritardo = Predecessore.Lag.Days, _
                                                                                .PredecessorItem = Predecessore})
        Next
        ' At this point every row is Unchanged, so the full collection is bound; later handlers
        ' bind a filtered view instead.
        Me.lstDipendenze.ItemsSource = ListItemPredecessoreCollection

    End Sub

    ''' <summary>
    ''' Applies the dialog to _SelectedTask only after ValidaDati succeeds; on a validation failure
    ''' nothing is written and the dialog stays open.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim thisPredecessore As ListItemPredecessore
        Dim TipoDipendenza As DlhSoft.Windows.Data.DependencyType
        Dim LagItem As System.TimeSpan
        Dim TipoDipendenzaModificata As DlhSoft.Windows.Data.DependencyType
        Dim LagItemModificato As System.TimeSpan
        If ValidaDati() Then
            ' Focus is moved away and back onto the start picker before its SelectedDate is read.
            Me.txtCodice.Focus()
            txtDataInizio.Focus()
            ' Start is set to midnight and Finish to 23:59:59, so the task covers whole days:
            ' picking day 3 to day 5 gives 00:00:00 on day 3 through 23:59:59 on day 5.
            _SelectedTask.Start = New Date(txtDataInizio.SelectedDate.Value.Year, txtDataInizio.SelectedDate.Value.Month, txtDataInizio.SelectedDate.Value.Day, 0, 0, 0)
            _SelectedTask.Finish = New Date(txtDataFine.SelectedDate.Value.Year, txtDataFine.SelectedDate.Value.Month, txtDataFine.SelectedDate.Value.Day, 23, 59, 59)
            _SelectedTask.Start = New Date(txtDataInizio.SelectedDate.Value.Year, txtDataInizio.SelectedDate.Value.Month, txtDataInizio.SelectedDate.Value.Day, 0, 0, 0)
            _SelectedTask.Finish = New Date(txtDataFine.SelectedDate.Value.Year, txtDataFine.SelectedDate.Value.Month, txtDataFine.SelectedDate.Value.Day, 23, 59, 59)
            _SelectedTask.ColoreBarreR = colorPickerBarre.SelectedColor.R
            _SelectedTask.ColoreBarreG = colorPickerBarre.SelectedColor.G
            _SelectedTask.ColoreBarreB = colorPickerBarre.SelectedColor.B
            _SelectedTask.Notes = txtNotes.Text

            ' Replays the staged edits; Unchanged rows match no Case and are skipped.
            For Each thisPredecessore In ListItemPredecessoreCollection
                Select Case thisPredecessore.Stato
                    Case enumStatoPredecessore.Added
                        Select Case thisPredecessore.Relazione
                            Case 0
                                TipoDipendenza = DlhSoft.Windows.Data.DependencyType.FinishToStart
                                ' FinishToStart lags get one extra second on top of the whole
                                ' days, as on the Gantt's load, e.g. Ritardo 3 becomes
                                ' 3.00:00:01; the load in TaskWindow_Loaded drops that second
                                ' again through Lag.Days.
                                LagItem = New System.TimeSpan(thisPredecessore.Ritardo, 0, 0, 1)
                            Case 1
                                TipoDipendenza = DlhSoft.Windows.Data.DependencyType.StartToStart
                                LagItem = New System.TimeSpan(thisPredecessore.Ritardo, 0, 0, 0)
                            Case 2
                                TipoDipendenza = DlhSoft.Windows.Data.DependencyType.FinishToFinish
                                LagItem = New System.TimeSpan(thisPredecessore.Ritardo, 0, 0, 0)
                            Case 3
                                TipoDipendenza = DlhSoft.Windows.Data.DependencyType.StartToFinish
                                LagItem = New System.TimeSpan(thisPredecessore.Ritardo, 0, 0, 0)
                        End Select
                        ' The PredecessorItem for an added row is created only here, pointing at
                        ' the task that GetTask finds from the row's three IDs.
                        _SelectedTask.Predecessors.Add(New DlhSoft.Windows.Data.PredecessorItem(GetTask(thisPredecessore.IDItem, thisPredecessore.IDSubitem1, thisPredecessore.IDSubitem2), TipoDipendenza, LagItem))
                    Case enumStatoPredecessore.Modified
                        ' Uses the same code-to-type table and the same one-second FinishToStart
                        ' offset as the Added branch.
                        Select Case thisPredecessore.Relazione
                            Case 0
                                TipoDipendenzaModificata = DlhSoft.Windows.Data.DependencyType.FinishToStart
                                LagItemModificato = New System.TimeSpan(thisPredecessore.Ritardo, 0, 0, 1)
                            Case 1
                                TipoDipendenzaModificata = DlhSoft.Windows.Data.DependencyType.StartToStart
                                LagItemModificato = New System.TimeSpan(thisPredecessore.Ritardo, 0, 0, 0)
                            Case 2
                                TipoDipendenzaModificata = DlhSoft.Windows.Data.DependencyType.FinishToFinish
                                LagItemModificato = New System.TimeSpan(thisPredecessore.Ritardo, 0, 0, 0)
                            Case 3
                                TipoDipendenzaModificata = DlhSoft.Windows.Data.DependencyType.StartToFinish
                                LagItemModificato = New System.TimeSpan(thisPredecessore.Ritardo, 0, 0, 0)
                        End Select
                        ' Changes the existing link object in place rather than replacing it in
                        ' Predecessors.
                        thisPredecessore.PredecessorItem.Lag = LagItemModificato
                        thisPredecessore.PredecessorItem.DependencyType = TipoDipendenzaModificata
                    Case enumStatoPredecessore.Deleted
                        ' Removes the very PredecessorItem object captured on load. Added rows
                        ' never reach this point, because deleting them drops them from the list.
                        _SelectedTask.Predecessors.Remove(thisPredecessore.PredecessorItem)
                End Select
            Next
            ' The typed dates are assigned again after the dependency edits, but only when the
            ' task is left with no predecessors.
            If _SelectedTask.Predecessors.Count = 0 Then
                _SelectedTask.Start = New Date(txtDataInizio.SelectedDate.Value.Year, txtDataInizio.SelectedDate.Value.Month, txtDataInizio.SelectedDate.Value.Day, 0, 0, 0)
                _SelectedTask.Finish = New Date(txtDataFine.SelectedDate.Value.Year, txtDataFine.SelectedDate.Value.Month, txtDataFine.SelectedDate.Value.Day, 23, 59, 59)
            End If

            ' The caller reads DialogResult True as "the task was changed".
            Me.DialogResult = True
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Nothing has been written to the task yet, so closing discards every staged edit.
    ''' </summary>
    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Me.DialogResult = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens SceltaDataWindow on the date typed in the text box, or on the current moment when the
    ''' text is not a date. The chosen day is written back as dd/MM/yyyy only when it differs from
    ''' that starting date.
    ''' </summary>
    Private Sub txtDate_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)
        Dim thisData As Date
        If IsDate(CType(sender, TextBox).Text) Then
            thisData = CDate(CType(sender, TextBox).Text)
        Else
            thisData = Now
        End If
        Dim selCalendarioWindow As New SceltaDataWindow(thisData, Date.MinValue, Date.MinValue)
        selCalendarioWindow.ShowDialog()
        If selCalendarioWindow.DataSelezionata <> thisData Then
            sender.Text = selCalendarioWindow.DataSelezionata.ToString("dd/MM/yyyy")
        End If
        selCalendarioWindow = Nothing
    End Sub

    Private Sub lstDipendenze_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs)
        ' Modify and delete are enabled only while a row is selected.
        btnModificaDipendenza.IsEnabled = lstDipendenze.SelectedItems.Count > 0
        btnEliminaDipendenza.IsEnabled = lstDipendenze.SelectedItems.Count > 0
    End Sub

    Private Sub btnNuovaDipendenza_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        ' All-zero IDs and codes open PredecessoreWindow for a new link; the chosen task and
        ' relation come back through its properties.
        Dim newPredecessoreWindow As New PredecessoreWindow(0, 0, 0, 0, 0, _sysProgetto)
        Dim thisTask As CustomTaskItem
        If newPredecessoreWindow.ShowDialog Then
            thisTask = GetTask(newPredecessoreWindow.IDItem, newPredecessoreWindow.IDSubitem1, newPredecessoreWindow.IDSubitem2)
            ' A new row starts as Added with no PredecessorItem; the link object is built only
            ' when OK is pressed.
            ListItemPredecessoreCollection.Add(New ListItemPredecessore() With {.IDItem = newPredecessoreWindow.IDItem, _
                                                                                .IDSubitem1 = newPredecessoreWindow.IDSubitem1, _
                                                                                .IDSubitem2 = newPredecessoreWindow.IDSubitem2, _
                                                                                .Codice = thisTask.WBSCode, _
                                                                                .CodiceCliente = thisTask.ClientCode, _
                                                                                .Descrizione = thisTask.Content, _
                                                                                .Relazione = newPredecessoreWindow.Relazione, _
                                                                                .Ritardo = newPredecessoreWindow.Ritardo, _
                                                                                .Stato = enumStatoPredecessore.Added, _
                                                                                .PredecessorItem = Nothing})
            ' The bound source is a Where query, not an observable collection, so it is reset and
            ' rebound after each change to refresh the list and hide rows marked Deleted.
            Me.lstDipendenze.ItemsSource = Nothing
            Me.lstDipendenze.ItemsSource = ListItemPredecessoreCollection.Where(Function(p) p.Stato <> enumStatoPredecessore.Deleted)

            ' After a rebind these buttons follow whether any row is visible, not whether one is
            ' selected.
            Me.btnModificaDipendenza.IsEnabled = lstDipendenze.Items.Count > 0
            Me.btnEliminaDipendenza.IsEnabled = lstDipendenze.Items.Count > 0
        End If
        newPredecessoreWindow = Nothing
    End Sub

    Private Sub lstDipendenze_MouseDoubleClick(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles lstDipendenze.MouseDoubleClick
        ' A double-click on a row behaves like the modify button; that handler ignores both
        ' arguments.
        btnModificaDipendenza_Click(Nothing, Nothing)
    End Sub

    Private Sub btnModificaDipendenza_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        If lstDipendenze.SelectedItems.Count > 0 Then
            ' The dialog opens pre-filled with the selected row's task, relation code and lag in
            ' days.
            Dim newPredecessoreWindow As New PredecessoreWindow(CType(lstDipendenze.SelectedItem, ListItemPredecessore).IDItem, CType(lstDipendenze.SelectedItem, ListItemPredecessore).IDSubitem1, CType(lstDipendenze.SelectedItem, ListItemPredecessore).IDSubitem2, CType(lstDipendenze.SelectedItem, ListItemPredecessore).Relazione, CType(lstDipendenze.SelectedItem, ListItemPredecessore).Ritardo, _sysProgetto)
            If newPredecessoreWindow.ShowDialog Then
                ' A row already marked Added stays Added, so OK still creates its link, using the
                ' edited values.
                If CType(lstDipendenze.SelectedItem, ListItemPredecessore).Stato <> enumStatoPredecessore.Added Then CType(lstDipendenze.SelectedItem, ListItemPredecessore).Stato = enumStatoPredecessore.Modified
                CType(lstDipendenze.SelectedItem, ListItemPredecessore).Relazione = newPredecessoreWindow.Relazione
                CType(lstDipendenze.SelectedItem, ListItemPredecessore).Ritardo = newPredecessoreWindow.Ritardo
                Me.lstDipendenze.ItemsSource = Nothing
                Me.lstDipendenze.ItemsSource = ListItemPredecessoreCollection.Where(Function(p) p.Stato <> enumStatoPredecessore.Deleted)
                Me.btnModificaDipendenza.IsEnabled = lstDipendenze.Items.Count > 0
                Me.btnEliminaDipendenza.IsEnabled = lstDipendenze.Items.Count > 0
            End If
            newPredecessoreWindow = Nothing
        Else
            ' With no row selected, the handler only beeps.
            Beep()
        End If
    End Sub

    Private Sub btnEliminaDipendenza_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        ' The confirmation defaults to No; nothing changes unless the user answers Yes.
        If Not IsNothing(lstDipendenze.SelectedItem) AndAlso MessageBox.Show("Eliminare il legame selezionato?", "Conferma", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = System.Windows.MessageBoxResult.Yes Then
            ' An Added row has no link on the task, so it is just removed from the list; any other
            ' row is marked Deleted, so OK removes its PredecessorItem.
            If CType(lstDipendenze.SelectedItem, ListItemPredecessore).Stato = enumStatoPredecessore.Added Then
                ListItemPredecessoreCollection.Remove(lstDipendenze.SelectedItem)
            Else
                CType(lstDipendenze.SelectedItem, ListItemPredecessore).Stato = enumStatoPredecessore.Deleted
            End If
            Me.lstDipendenze.ItemsSource = Nothing
            Me.lstDipendenze.ItemsSource = ListItemPredecessoreCollection.Where(Function(p) p.Stato <> enumStatoPredecessore.Deleted)
            Me.btnModificaDipendenza.IsEnabled = lstDipendenze.Items.Count > 0
            Me.btnEliminaDipendenza.IsEnabled = lstDipendenze.Items.Count > 0
        End If
    End Sub

    Private Sub btnCalcolaDurata_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        ' Needs a start date in the picker; without one the user is warned and nothing is computed.
        If Not Me.txtDataInizio.SelectedDate.HasValue Then
            MessageBox.Show("Il valore del campo 'DATA INIZIO' non è una data valida.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            Me.txtDataInizio.Focus()
            Return
        End If
        ' CalcoloDurataAttivitaWindow starts from the chosen start date and the edited task.
        Dim CalcoloDurataWindow As New CalcoloDurataAttivitaWindow(txtDataInizio.SelectedDate.Value, _sysProgetto, _SelectedTask)
        Dim showDialogRetVal As Boolean? = CalcoloDurataWindow.ShowDialog()
        ' GetValueOrDefault treats a Nothing result as False, so the pickers change only when the
        ' window returns True.
        If showDialogRetVal.GetValueOrDefault() Then
            txtDataInizio.SelectedDate = CalcoloDurataWindow.DataInizio
            txtDataFine.SelectedDate = CalcoloDurataWindow.DataFine
        End If
        CalcoloDurataWindow = Nothing
    End Sub


    ''' <summary>
    ''' One row of the dependency list: the predecessor task's key, its display texts, the relation
    ''' code, the lag in whole days, its edit state and the link object it came from.
    ''' </summary>
    Public Class ListItemPredecessore
        Private _IDItem As Integer = 0
        Private _IDSubitem1 As Integer = 0
        Private _IDSubitem2 As Integer = 0
        Private _Codice As String = ""
        Private _CodiceCliente As String = ""
        Private _Descrizione As String = ""
        ''' <summary>
        ''' Relation code 0 to 3 in the order FinishToStart, StartToStart, FinishToFinish,
        ''' StartToFinish, matching the tables in TaskWindow_Loaded and btnOK_Click.
        ''' </summary>
        Private _Relazione As Integer = 0
        Private _Ritardo As Integer = 0
        ''' <summary>
        ''' New rows start Unchanged; the dialog handlers move them to Added, Modified or Deleted.
        ''' </summary>
        Private _Stato As enumStatoPredecessore = enumStatoPredecessore.Unchanged
        ''' <summary>
        ''' Set for rows loaded from the task, and Nothing for rows added in this dialog until
        ''' btnOK_Click builds their link.
        ''' </summary>
        Private _PredecessorItem As DlhSoft.Windows.Data.PredecessorItem = Nothing

        Public Property IDItem() As Integer
            Get
                Return _IDItem
            End Get
            Set(ByVal value As Integer)
                _IDItem = value
            End Set
        End Property

        Public Property IDSubitem1() As Integer
            Get
                Return _IDSubitem1
            End Get
            Set(ByVal value As Integer)
                _IDSubitem1 = value
            End Set
        End Property

        Public Property IDSubitem2() As Integer
            Get
                Return _IDSubitem2
            End Get
            Set(ByVal value As Integer)
                _IDSubitem2 = value
            End Set
        End Property

        Public Property Codice() As String
            Get
                Return _Codice
            End Get
            Set(ByVal value As String)
                _Codice = value
            End Set
        End Property

        Public Property CodiceCliente() As String
            Get
                Return _CodiceCliente
            End Get
            Set(ByVal value As String)
                _CodiceCliente = value
            End Set
        End Property

        Public Property Descrizione() As String
            Get
                Return _Descrizione
            End Get
            Set(ByVal value As String)
                _Descrizione = value
            End Set
        End Property

        Public Property Relazione() As Integer
            Get
                Return _Relazione
            End Get
            Set(ByVal value As Integer)
                _Relazione = value
            End Set
        End Property

        Public Property Ritardo() As Integer
            Get
                Return _Ritardo
            End Get
            Set(ByVal value As Integer)
                _Ritardo = value
            End Set
        End Property

        Public Property Stato() As enumStatoPredecessore
            Get
                Return _Stato
            End Get
            Set(ByVal value As enumStatoPredecessore)
                _Stato = value
            End Set
        End Property

        Public Property PredecessorItem() As DlhSoft.Windows.Data.PredecessorItem
            Get
                Return _PredecessorItem
            End Get
            Set(ByVal value As DlhSoft.Windows.Data.PredecessorItem)
                _PredecessorItem = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Edit state that tells btnOK_Click whether to create, update, remove or skip a row's link.
    ''' </summary>
    Public Enum enumStatoPredecessore
        Unchanged = 0
        Added = 1
        Modified = 2
        Deleted = 3
    End Enum

End Class
