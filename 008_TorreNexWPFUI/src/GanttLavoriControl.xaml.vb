' Loads one project's work breakdown from a business data set into a Gantt chart and writes
' schedule edits back to the same data set. Items, their level-1 subitems and those subitems'
' level-2 subitems are flattened into one observable list of CustomTaskItem, with Indentation 0, 1
' or 2 marking the level and the ID fields carrying each row's keys. Dependencies are rebuilt from
' the Predecessore table in a second pass, once every task exists. SalvaTasksSuDatabase compares
' every task and dependency against its row, flags matched dependency rows through a temporary
' column, deletes unflagged ones and calls Update; it runs right after loading and after each
' accepted edit or calendar dialog. On Loaded the header template must be read first, then the
' scales built, then the data loaded, and the project ID has to come from the second constructor.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports DlhSoft.Windows.Controls
Imports DlhSoft.Windows.Data
Imports DlhSoft.ProjectData.GanttChart.Model
Imports TorreNex.Business.ProgettoBaseBusiness
Imports TorreNex.Parameters
Imports TorreNex.Data
Imports Framework.Utility
Imports TorreNex.WPFUI.GanttModelUtils

''' <summary>
''' Holds the project's data set in _sysProgetto for the control's lifetime. The loader, the save
''' routine, the dialogs and the working-time callbacks all read and write that one instance, so
''' replacing it discards any edits the old instance still held unsaved.
''' </summary>
Public Class GanttLavoriControl
    ''' <summary>
    ''' Set only by the constructor that takes an ID. With the designer constructor it stays 0, and
    ''' the loader then asks for project 0.
    ''' </summary>
    Private _IDProgetto As Integer
    Private _sysProgetto As Business.ProgettoBusiness
    ''' <summary>
    ''' Keeps the grid column taken out when dependencies are hidden, so it can be added back later;
    ''' it is Nothing until the first hide.
    ''' </summary>
    Private _DependenciesColumn As GridViewColumn
    ''' <summary>
    ''' Flat list bound to the chart, in load order: an item, then each of its subitem1 rows, each
    ''' one followed by its own subitem2 rows. Lookups that scan it depend on this order.
    ''' </summary>
    Private Tasks As ObservableCollection(Of CustomTaskItem)
    ''' <summary>
    ''' Read from the control's resources on Loaded and given to every scale header that the day,
    ''' week and month handlers build.
    ''' </summary>
    Private _HeaderTextTemplate As DataTemplate

    ''' <summary>
    ''' Parameterless constructor used by the designer; it leaves the project ID at 0.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Only stores the ID. The data load waits for Loaded, so the chart's XAML parts exist by the
    ''' time it runs.
    ''' </summary>
    Public Sub New(ByVal IDProgetto As Integer)
        InitializeComponent()
        _IDProgetto = IDProgetto
    End Sub


    ''' <summary>
    ''' Runs before the data load. It sets the two dependency toggle buttons, builds the default
    ''' month scale by calling the click handler with Nothing arguments (the handler ignores both),
    ''' and sets the bar brushes.
    ''' </summary>
    Private Sub InizializzazioneGantt()
        ' Inizializzazione Gantt
        btnDipendenze.IsChecked = True
        btnNoDipendenze.IsChecked = False

        ' activate months timeline scale
        btnMesi_Click(Nothing, Nothing)

        ' set custom style and data template for Gantt chart bars
        Gantt.StandardBarFill = New System.Windows.Media.LinearGradientBrush(System.Windows.Media.Colors.White, System.Windows.Media.Colors.Blue, 0)
        ' The bar fill is a horizontal gradient from white to blue (angle 0), and the outline is
        ' plain blue.
        Gantt.StandardBarStroke = New System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Blue)
    End Sub

    ''' <summary>
    ''' Resolves a Predecessore key to the task it points at. The deepest non-null predecessor
    ''' column decides both the ID and the level to match, and the task list is then scanned for
    ''' that level's ID. It returns Nothing when no row or no task matches.
    ''' </summary>
    Private Function GetTaskByIDPredecessore(ByVal IDPredecessore As Integer) As CustomTaskItem
        ' Con FindByIDPredecessore() non funziona... mha!
        Dim Predecessore() As PredecessoreTypedRow = _sysProgetto.Data.TypedTables.Predecessore.Select(_sysProgetto.Data.TypedTables.Predecessore.TypedColumns.IDPredecessore.ColumnName & " = " & IDPredecessore)
        If Predecessore.Length > 0 Then
            Dim IDTask, livello As Integer
            IDTask = Predecessore(0).TypedItems.IDItemPredecessore
            livello = 0
            ' The checks run from shallow to deep and each one overwrites the last, so the deepest
            ' filled column wins. Example: IDItemPredecessore 5, IDSubitem1Predecessore 12 and a
            ' null IDSubitem2Predecessore give IDTask 12 at level 1.
            If Not Predecessore(0).IsNull.IDSubitem1Predecessore Then
                IDTask = Predecessore(0).TypedItems.IDSubitem1Predecessore
                livello = 1
            End If
            If Not Predecessore(0).IsNull.IDSubitem2Predecessore Then
                IDTask = Predecessore(0).TypedItems.IDSubitem2Predecessore
                livello = 2
            End If
            ' Subitem2 tasks also carry their parent's IDSubitem1 and IDItem. Matching at level 1
            ' or 0 still returns the intended task, because a parent is added to Tasks before its
            ' children and the loop returns the first hit.
            For Each MyTask As CustomTaskItem In Tasks
                Select Case livello
                    Case 0
                        If MyTask.IDItem = IDTask Then Return MyTask
                    Case 1
                        If MyTask.IDSubitem1 = IDTask Then Return MyTask
                    Case 2
                        If MyTask.IDSubitem2 = IDTask Then Return MyTask
                End Select
            Next
        End If
        Return Nothing
    End Function


    ''' <summary>
    ''' Rebuilds the whole chart from the database. It fills a new business object, takes the first
    ''' Progetto row's start and delivery dates as the timeline page, and installs a schedule. It
    ''' then adds item, subitem1 and subitem2 tasks with dates moved onto working time, attaches
    ''' dependencies, and finally saves so those moved dates reach the database. If Fill fails, if
    ''' there is no project row, or if either project date is null, it returns quietly and leaves
    ''' the chart as it was.
    ''' </summary>
    Private Sub CaricamentoAttività()
        Try
            ' The Finally block puts the cursor back on every way out, including the Exit Sub
            ' branches and exceptions.
            Me.Cursor = Cursors.Wait
            _sysProgetto = Nothing
            ' Dropping the old instance discards any edits it still held unsaved; every later
            ' handler works on this new one.
            _sysProgetto = New Business.ProgettoBusiness(New ProgettoLoadByIDProgettoDatasetParameter(_IDProgetto))
            If _sysProgetto.Fill() Then
                If _sysProgetto.Data.TypedTables.Progetto.Rows.Count > 0 Then
                    Dim MyProgetto As ProgettoTypedRow = _sysProgetto.Data.TypedTables.Progetto.TypedRows(0)

                    Dim TimelinePageStart As Date
                    Dim TimelinePageFinish As Date
                    If Not MyProgetto.IsNull.InizioLavori Then
                        ' The project start is cut back to midnight. Every task's MinStart and
                        ' MinFinish, and the default start of an undated task, come from this
                        ' value.
                        TimelinePageStart = New Date(MyProgetto.TypedItems.InizioLavori.Year, MyProgetto.TypedItems.InizioLavori.Month, MyProgetto.TypedItems.InizioLavori.Day, 0, 0, 0)
                    Else
                        Exit Sub
                    End If
                    If Not MyProgetto.IsNull.Consegna Then
                        ' The delivery date is pushed to 23:59:59, so the whole last day lies
                        ' inside the page. A delivery on the 10th gives a page finish of the 10th
                        ' at 23:59:59.
                        TimelinePageFinish = New Date(MyProgetto.TypedItems.Consegna.Year, MyProgetto.TypedItems.Consegna.Month, MyProgetto.TypedItems.Consegna.Day, 23, 59, 59)
                    Else
                        Exit Sub
                    End If
                    ' Only the local reference is cleared. The schedule line below reads the same
                    ' first Progetto row again.
                    MyProgetto = Nothing

                    ' initialize schedule
                    Gantt.TimelinePageStart = TimelinePageStart
                    Gantt.TimelinePageFinish = TimelinePageFinish
                    ' The schedule takes the Progetto field of the project row and GetWorkTime as
                    ' its per-day working-time callback. GetNextWorkTime, used below, goes through
                    ' that callback.
                    Gantt.Schedule = New Schedule(_sysProgetto.Data.TypedTables.Progetto.TypedRows(0).TypedItems.Progetto,
                                                      AddressOf GetWorkTime)

                    ' A new collection on every load. Its change handler is attached before any
                    ' task is added, so every task's Predecessors collection gets the validation
                    ' handler.
                    Tasks = New ObservableCollection(Of CustomTaskItem)
                    AddHandler Tasks.CollectionChanged, AddressOf TaskItems_CollectionChanged

                    ' WPF does not let ItemsSource be set while Items holds entries of its own, so
                    ' the chart's item list is emptied first.
                    Gantt.Items.Clear()
                    Gantt.ItemsSource = Tasks

                    ' caricamento attività OK
                    For Each MyItem As ItemTypedRow In _sysProgetto.Data.TypedTables.Item.Rows
                        'Item
                        Dim NewTask As New CustomTaskItem
                        ' The task goes into the bound list before its fields are filled in. The
                        ' handler attached above hooks its Predecessors collection at this point.
                        Tasks.Add(NewTask)
                        NewTask.Indentation = 0
                        ' Every task is kept inside the project window: its start and finish may
                        ' move only between the page start and the page finish.
                        NewTask.MinStart = TimelinePageStart
                        NewTask.MaxStart = TimelinePageFinish
                        NewTask.MinFinish = TimelinePageStart
                        NewTask.MaxFinish = TimelinePageFinish
                        NewTask.IDItem = MyItem.TypedItems.IDItem
                        ' 0 means "no sub-level". The save code tests these fields with <>
                        ' Nothing, which for an Integer is a test against 0.
                        NewTask.IDSubitem1 = 0
                        NewTask.IDSubitem2 = 0
                        If Not MyItem.IsNull.Codice Then
                            NewTask.WBSCode = MyItem.TypedItems.Codice
                        End If
                        If Not MyItem.IsNull.CodiceCliente Then
                            NewTask.ClientCode = MyItem.TypedItems.CodiceCliente
                        End If
                        If Not MyItem.IsNull.Descrizione Then
                            NewTask.Content = MyItem.TypedItems.Descrizione
                        End If
                        ' The bar colour is copied only when all three components are present. If
                        ' any one is null, the task keeps its own default colour.
                        If Not MyItem.IsNull.ColoreBarreR AndAlso Not MyItem.IsNull.ColoreBarreG AndAlso Not MyItem.IsNull.ColoreBarreB Then
                            NewTask.ColoreBarreR = MyItem.TypedItems.ColoreBarreR
                            NewTask.ColoreBarreG = MyItem.TypedItems.ColoreBarreG
                            NewTask.ColoreBarreB = MyItem.TypedItems.ColoreBarreB
                        End If
                        If Not MyItem.IsNull.Notes Then
                            NewTask.Notes = MyItem.TypedItems.Notes
                        End If

                        Dim MyDateTimeStart, MyDateTimeFinish As Date
                        ' Dates are assigned only when the item has no subitem1 children. Items
                        ' with children get no Start or Finish from this code.
                        If _sysProgetto.Data.TypedTables.Subitem1.Select(_sysProgetto.Data.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & MyItem.TypedItems.IDItem).Length = 0 Then
                            ' non ci sono subitem1, quindi considero le date di incarico
                            ' start
                            If Not MyItem.IsNull.DataInizio Then
                                MyDateTimeStart = New Date(MyItem.TypedItems.DataInizio.Year, MyItem.TypedItems.DataInizio.Month, MyItem.TypedItems.DataInizio.Day, 0, 0, 0)
                            Else
                                ' An undated item starts at the project start.
                                MyDateTimeStart = TimelinePageStart
                            End If
                            ' finish
                            If Not MyItem.IsNull.DataFine Then
                                MyDateTimeFinish = New Date(MyItem.TypedItems.DataFine.Year, MyItem.TypedItems.DataFine.Month, MyItem.TypedItems.DataFine.Day, 23, 59, 59)
                            Else
                                ' Without an end date the task finishes at the end of its start
                                ' day, giving a one-day bar.
                                MyDateTimeFinish = New Date(MyDateTimeStart.Year, MyDateTimeStart.Month, MyDateTimeStart.Day, 23, 59, 59)
                            End If
                            ' controlliamo che l'orario di inizio sia orario lavorativo, altrimenti lo spostiamo al giorno successivo
                            If MyDateTimeStart <> Gantt.Schedule.GetNextWorkTime(MyDateTimeStart) Then
                                ' se c'è sfasamento, calcoliamo prima la durata da salvare...
                                Dim MyDurata As TimeSpan = MyDateTimeFinish.Subtract(MyDateTimeStart)
                                ' ...poi spostiamo l'inizio al giorno successivo
                                MyDateTimeStart = Gantt.Schedule.GetNextWorkTime(MyDateTimeStart)
                                ' Cuts the moved start back to midnight, whatever time of day
                                ' GetNextWorkTime returned.
                                MyDateTimeStart = New Date(MyDateTimeStart.Year, MyDateTimeStart.Month, MyDateTimeStart.Day, 0, 0, 0)
                                ' e poi calcoliamo la fine in base alla durata...
                                MyDateTimeFinish = MyDateTimeStart.Add(MyDurata)
                                ' ...che poi corregiamo per considerare il tempo lavorativo
                                MyDateTimeFinish = Gantt.Schedule.GetNextWorkTime(MyDateTimeFinish)
                                ' Sets the moved finish to 23:59:59 of whatever day it landed on,
                                ' matching the end-of-day rule used everywhere else.
                                MyDateTimeFinish = New Date(MyDateTimeFinish.Year, MyDateTimeFinish.Month, MyDateTimeFinish.Day, 23, 59, 59)
                            End If

                            ' Start and Finish are assigned after all the adjustments, so the task
                            ' receives only the final values.
                            NewTask.Start = MyDateTimeStart
                            NewTask.Finish = MyDateTimeFinish
                        End If

                        ' Uses the same filter as the child check above. Each subitem1 row of this
                        ' item becomes an Indentation 1 task placed right after the item.
                        For Each MySubitem1 As Subitem1TypedRow In _sysProgetto.Data.TypedTables.Subitem1.Select(_sysProgetto.Data.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & MyItem.TypedItems.IDItem)
                            'Subitem1
                            Dim NewTaskSubitem1 As New CustomTaskItem
                            Tasks.Add(NewTaskSubitem1)
                            NewTaskSubitem1.Indentation = 1
                            NewTaskSubitem1.MinStart = TimelinePageStart
                            NewTaskSubitem1.MaxStart = TimelinePageFinish
                            NewTaskSubitem1.MinFinish = TimelinePageStart
                            NewTaskSubitem1.MaxFinish = TimelinePageFinish
                            NewTaskSubitem1.IDItem = MySubitem1.TypedItems.IDItem
                            NewTaskSubitem1.IDSubitem1 = MySubitem1.TypedItems.IDSubitem1
                            NewTaskSubitem1.IDSubitem2 = 0
                            ' Builds the WBS as "item.sub". A null part leaves an empty segment
                            ' but keeps the dot: item code "3" with no sub code gives "3.".
                            Dim wbs As String = ""
                            If Not MyItem.IsNull.Codice Then
                                wbs = MyItem.TypedItems.Codice
                            End If
                            wbs = wbs & "."
                            If Not MySubitem1.IsNull.Codice Then
                                wbs = wbs & MySubitem1.TypedItems.Codice
                            End If
                            NewTaskSubitem1.WBSCode = wbs
                            If Not MySubitem1.IsNull.CodiceCliente Then
                                NewTaskSubitem1.ClientCode = MySubitem1.TypedItems.CodiceCliente
                            End If
                            NewTaskSubitem1.Content = MySubitem1.TypedItems.Descrizione
                            ' The same three-component rule as at item level: a partial colour is
                            ' ignored.
                            If Not MySubitem1.IsNull.ColoreBarreR AndAlso Not MySubitem1.IsNull.ColoreBarreG AndAlso Not MySubitem1.IsNull.ColoreBarreB Then
                                NewTaskSubitem1.ColoreBarreR = MySubitem1.TypedItems.ColoreBarreR
                                NewTaskSubitem1.ColoreBarreG = MySubitem1.TypedItems.ColoreBarreG
                                NewTaskSubitem1.ColoreBarreB = MySubitem1.TypedItems.ColoreBarreB
                            End If
                            If Not MySubitem1.IsNull.Notes Then
                                NewTaskSubitem1.Notes = MySubitem1.TypedItems.Notes
                            End If

                            Dim MyDateTimeStartS1, MyDateTimeFinishS1 As Date
                            ' A subitem1 gets its own dates only when it has no subitem2 children,
                            ' using the same defaults and working-time shift as items.
                            If _sysProgetto.Data.TypedTables.Subitem2.Select(_sysProgetto.Data.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & MySubitem1.TypedItems.IDSubitem1).Length = 0 Then
                                ' non ci sono subitem2, quindi considero le date di incarico
                                ' start
                                If Not MySubitem1.IsNull.DataInizio Then
                                    MyDateTimeStartS1 = New Date(MySubitem1.TypedItems.DataInizio.Year, MySubitem1.TypedItems.DataInizio.Month, MySubitem1.TypedItems.DataInizio.Day, 0, 0, 0)
                                Else
                                    ' An undated subitem1 starts at the project start.
                                    MyDateTimeStartS1 = TimelinePageStart
                                End If
                                ' finish
                                If Not MySubitem1.IsNull.DataFine Then
                                    MyDateTimeFinishS1 = New Date(MySubitem1.TypedItems.DataFine.Year, MySubitem1.TypedItems.DataFine.Month, MySubitem1.TypedItems.DataFine.Day, 23, 59, 59)
                                Else
                                    MyDateTimeFinishS1 = New Date(MyDateTimeStartS1.Year, MyDateTimeStartS1.Month, MyDateTimeStartS1.Day, 23, 59, 59)
                                End If
                                ' controlliamo che l'orario di inizio sia orario lavorativo, altrimenti lo spostiamo al giorno successivo
                                If MyDateTimeStartS1 <> Gantt.Schedule.GetNextWorkTime(MyDateTimeStartS1) Then
                                    ' se c'è sfasamento, calcoliamo prima la durata da salvare...
                                    Dim MyDurata As TimeSpan = MyDateTimeFinishS1.Subtract(MyDateTimeStartS1)
                                    ' ...poi spostiamo l'inizio al giorno successivo
                                    MyDateTimeStartS1 = Gantt.Schedule.GetNextWorkTime(MyDateTimeStartS1)
                                    MyDateTimeStartS1 = New Date(MyDateTimeStartS1.Year, MyDateTimeStartS1.Month, MyDateTimeStartS1.Day, 0, 0, 0)
                                    ' e poi calcoliamo la fine in base alla durata...
                                    MyDateTimeFinishS1 = MyDateTimeStartS1.Add(MyDurata)
                                    ' ...che poi corregiamo per considerare il tempo lavorativo
                                    MyDateTimeFinishS1 = Gantt.Schedule.GetNextWorkTime(MyDateTimeFinishS1)
                                    MyDateTimeFinishS1 = New Date(MyDateTimeFinishS1.Year, MyDateTimeFinishS1.Month, MyDateTimeFinishS1.Day, 23, 59, 59)
                                End If
                                NewTaskSubitem1.Start = MyDateTimeStartS1
                                NewTaskSubitem1.Finish = MyDateTimeFinishS1
                            End If

                            ' Subitem2 rows are the deepest level, so each one gets dates
                            ' unconditionally.
                            For Each MySubitem2 As Subitem2TypedRow In _sysProgetto.Data.TypedTables.Subitem2.Select(_sysProgetto.Data.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & MySubitem1.TypedItems.IDSubitem1)
                                'Subitem2
                                Dim NewTaskSubitem2 As New CustomTaskItem
                                Tasks.Add(NewTaskSubitem2)
                                NewTaskSubitem2.Indentation = 2
                                ' The limits are read back from the chart, which was given the
                                ' same page start and finish at the top of this method.
                                NewTaskSubitem2.MinStart = Gantt.TimelinePageStart
                                NewTaskSubitem2.MaxStart = Gantt.TimelinePageFinish
                                NewTaskSubitem2.MinFinish = Gantt.TimelinePageStart
                                NewTaskSubitem2.MaxFinish = Gantt.TimelinePageFinish
                                ' IDItem comes from the parent subitem1 and IDSubitem1 from the
                                ' subitem2 row itself. Both are set so this task can match lookups
                                ' at its parents' levels.
                                NewTaskSubitem2.IDItem = MySubitem1.TypedItems.IDItem
                                NewTaskSubitem2.IDSubitem1 = MySubitem2.TypedItems.IDSubitem1
                                NewTaskSubitem2.IDSubitem2 = MySubitem2.TypedItems.IDSubitem2
                                ' Three-part WBS "item.sub1.sub2". Missing codes give empty
                                ' segments, e.g. "3..7" when only the middle code is null.
                                Dim wbs2 As String = ""
                                If Not MyItem.IsNull.Codice Then
                                    wbs2 = MyItem.TypedItems.Codice
                                End If
                                wbs2 = wbs2 & "."
                                If Not MySubitem1.IsNull.Codice Then
                                    wbs2 = wbs2 & MySubitem1.TypedItems.Codice
                                End If
                                wbs2 = wbs2 & "."
                                If Not MySubitem2.IsNull.Codice Then
                                    wbs2 = wbs2 & MySubitem2.TypedItems.Codice
                                End If
                                NewTaskSubitem2.WBSCode = wbs2
                                If Not MySubitem2.IsNull.CodiceCliente Then
                                    NewTaskSubitem2.ClientCode = MySubitem2.TypedItems.CodiceCliente
                                End If
                                NewTaskSubitem2.Content = MySubitem2.TypedItems.Descrizione
                                If Not MySubitem2.IsNull.ColoreBarreR AndAlso Not MySubitem2.IsNull.ColoreBarreG AndAlso Not MySubitem2.IsNull.ColoreBarreB Then
                                    NewTaskSubitem2.ColoreBarreR = MySubitem2.TypedItems.ColoreBarreR
                                    NewTaskSubitem2.ColoreBarreG = MySubitem2.TypedItems.ColoreBarreG
                                    NewTaskSubitem2.ColoreBarreB = MySubitem2.TypedItems.ColoreBarreB
                                End If
                                If Not MySubitem2.IsNull.Notes Then
                                    NewTaskSubitem2.Notes = MySubitem2.TypedItems.Notes
                                End If
                                ' The same start and finish defaults as the upper levels: project
                                ' start, and end of the start day.
                                Dim MyDateTimeStart2, MyDateTimeFinish2 As Date
                                ' start
                                If Not MySubitem2.IsNull.DataInizio Then
                                    MyDateTimeStart2 = New Date(MySubitem2.TypedItems.DataInizio.Year, MySubitem2.TypedItems.DataInizio.Month, MySubitem2.TypedItems.DataInizio.Day, 0, 0, 0)
                                Else
                                    MyDateTimeStart2 = TimelinePageStart
                                End If
                                ' finish
                                If Not MySubitem2.IsNull.DataFine Then
                                    MyDateTimeFinish2 = New Date(MySubitem2.TypedItems.DataFine.Year, MySubitem2.TypedItems.DataFine.Month, MySubitem2.TypedItems.DataFine.Day, 23, 59, 59)
                                Else
                                    MyDateTimeFinish2 = New Date(MyDateTimeStart2.Year, MyDateTimeStart2.Month, MyDateTimeStart2.Day, 23, 59, 59)
                                End If
                                ' controlliamo che l'orario di inizio sia orario lavorativo, altrimenti lo spostiamo al giorno successivo
                                If MyDateTimeStart2 <> Gantt.Schedule.GetNextWorkTime(MyDateTimeStart2) Then
                                    ' se c'è sfasamento, calcoliamo prima la durata da salvare...
                                    Dim MyDurata As TimeSpan = MyDateTimeFinish2.Subtract(MyDateTimeStart2)
                                    ' ...poi spostiamo l'inizio al giorno successivo
                                    MyDateTimeStart2 = Gantt.Schedule.GetNextWorkTime(MyDateTimeStart2)
                                    MyDateTimeStart2 = New Date(MyDateTimeStart2.Year, MyDateTimeStart2.Month, MyDateTimeStart2.Day, 0, 0, 0)
                                    ' e poi calcoliamo la fine in base alla durata...
                                    MyDateTimeFinish2 = MyDateTimeStart2.Add(MyDurata)
                                    ' ...che poi corregiamo per considerare il tempo lavorativo
                                    MyDateTimeFinish2 = Gantt.Schedule.GetNextWorkTime(MyDateTimeFinish2)
                                    MyDateTimeFinish2 = New Date(MyDateTimeFinish2.Year, MyDateTimeFinish2.Month, MyDateTimeFinish2.Day, 23, 59, 59)
                                End If
                                NewTaskSubitem2.Start = MyDateTimeStart2
                                NewTaskSubitem2.Finish = MyDateTimeFinish2
                            Next
                        Next
                    Next

                    ' caricamento dipendenze OK
                    For Each TaskCustom As CustomTaskItem In Tasks
                        Dim sWhere As String = ""
                        ' The dependent task is matched on its own level's column only: IDItem for
                        ' items, IDSubitem1 for subitem1 tasks and IDSubitem2 for subitem2 tasks.
                        Select Case TaskCustom.Indentation
                            Case 0
                                sWhere = _sysProgetto.Data.TypedTables.Predecessore.TypedColumns.IDItem.ColumnName & " = " & TaskCustom.IDItem
                            Case 1
                                sWhere = _sysProgetto.Data.TypedTables.Predecessore.TypedColumns.IDSubitem1.ColumnName & " = " & TaskCustom.IDSubitem1
                            Case 2
                                sWhere = _sysProgetto.Data.TypedTables.Predecessore.TypedColumns.IDSubitem2.ColumnName & " = " & TaskCustom.IDSubitem2
                        End Select
                        For Each MyPredecessore As PredecessoreTypedRow In _sysProgetto.Data.TypedTables.Predecessore.Select(sWhere)
                            'Predecessors
                            Dim MyDependencyType As DependencyType
                            Dim MyLag As TimeSpan
                            ' Relazione codes 0 to 3 stand for finish-to-start, start-to-start,
                            ' finish-to-finish and start-to-finish. Ritardo is read as whole days.
                            Select Case MyPredecessore.TypedItems.Relazione
                                Case 0
                                    MyDependencyType = DependencyType.FinishToStart
                                    ' Only finish-to-start adds one second, which carries a
                                    ' 23:59:59 finish over to midnight of the next day. The save
                                    ' uses Lag.Days, so a Ritardo of 2 becomes 2 days 00:00:01
                                    ' here and is written back as 2.
                                    MyLag = New TimeSpan(MyPredecessore.TypedItems.Ritardo, 0, 0, 1)
                                Case 1
                                    MyDependencyType = DependencyType.StartToStart
                                    MyLag = New TimeSpan(MyPredecessore.TypedItems.Ritardo, 0, 0, 0)
                                Case 2
                                    MyDependencyType = DependencyType.FinishToFinish
                                    MyLag = New TimeSpan(MyPredecessore.TypedItems.Ritardo, 0, 0, 0)
                                Case 3
                                    MyDependencyType = DependencyType.StartToFinish
                                    MyLag = New TimeSpan(MyPredecessore.TypedItems.Ritardo, 0, 0, 0)
                            End Select
                            ' Adding to Predecessors raises the collection-changed handler, which
                            ' queues a check that may remove this dependency again.
                            TaskCustom.Predecessors.Add(New PredecessorItem(GetTaskByIDPredecessore(MyPredecessore.TypedItems.IDPredecessore), MyDependencyType, MyLag))
                        Next
                    Next

                    ' salvo tutte le attività e le dipendenze.
                    SalvaTasksSuDatabase()

                End If
            End If
        Catch ex As Exception
            ' Reports any load failure with the exception's message and source on separate lines
            ' (Chr(13)). The control stays up with whatever was loaded before the error.
            MessageBox.Show( _
                    "Errore durante il caricamento dati dal database:" & Chr(13) & ex.Message & Chr(13) & ex.Source & Chr(13), _
                    "Errore", MessageBoxButton.OK, MessageBoxImage.Error)
        Finally
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub

    ''' <summary>
    ''' Copies every task's dates, duration, colours and notes into its matching row, setting the
    ''' flag only where a value differs or was null. It then syncs dependencies: matching rows are
    ''' flagged Found and updated, missing ones are inserted, and unflagged rows are deleted. Update
    ''' runs only if something changed, and the return value reports that.
    ''' </summary>
    Private Function SalvaTasksSuDatabase() As Boolean
        Dim Modificato As Boolean = False

        ' A temporary Boolean column. Existing rows start as DBNull in it, so any row not reached
        ' by the loop below counts as "not found" and gets deleted.
        _sysProgetto.Data.TypedTables.Predecessore.Columns.Add(New DataColumn("Found", System.Type.GetType("System.Boolean")))

        ' Loop di controllo attività per determinare se si sono verificate modifiche:
        ' Item
        For Each MyTaskCustom As CustomTaskItem In Tasks
            ' Each level looks up its own table by its own key. A task whose row is missing is
            ' skipped for field updates but still has its dependencies processed.
            Select Case MyTaskCustom.Indentation
                Case 0
                    'PROGETTO
                    Dim MyItems() As ItemTypedRow = _sysProgetto.Data.TypedTables.Item.Select(_sysProgetto.Data.TypedTables.Item.TypedColumns.IDItem.ColumnName & " = " & MyTaskCustom.IDItem)
                    If MyItems.Length > 0 Then
                        ' aggiornamento DataInizio e DataFine
                        If MyItems(0).IsNull.DataInizio OrElse MyItems(0).TypedItems.DataInizio <> MyTaskCustom.Start Then
                            MyItems(0).TypedItems.DataInizio = New Date(MyTaskCustom.Start.Year, MyTaskCustom.Start.Month, MyTaskCustom.Start.Day, 0, 0, 0)
                            Modificato = True
                        End If
                        ' Finish is stored as 23:59:59 of its day, the same form the loader
                        ' produces, so an unmoved finish compares equal.
                        If MyItems(0).IsNull.DataFine OrElse MyItems(0).TypedItems.DataFine <> MyTaskCustom.Finish Then
                            MyItems(0).TypedItems.DataFine = New Date(MyTaskCustom.Finish.Year, MyTaskCustom.Finish.Month, MyTaskCustom.Finish.Day, 23, 59, 59)
                            Modificato = True
                        End If
                        ' aggiornamento durata
                        If MyItems(0).IsNull.Durata OrElse MyItems(0).TypedItems.Durata <> MyTaskCustom.DurationDays Then
                            MyItems(0).TypedItems.Durata = MyTaskCustom.DurationDays
                            Modificato = True
                        End If
                        ' colore barre
                        If MyItems(0).IsNull.ColoreBarreR OrElse MyItems(0).TypedItems.ColoreBarreR <> MyTaskCustom.ColoreBarreR Then
                            MyItems(0).TypedItems.ColoreBarreR = MyTaskCustom.ColoreBarreR
                            Modificato = True
                        End If
                        If MyItems(0).IsNull.ColoreBarreG OrElse MyItems(0).TypedItems.ColoreBarreG <> MyTaskCustom.ColoreBarreG Then
                            MyItems(0).TypedItems.ColoreBarreG = MyTaskCustom.ColoreBarreG
                            Modificato = True
                        End If
                        If MyItems(0).IsNull.ColoreBarreB OrElse MyItems(0).TypedItems.ColoreBarreB <> MyTaskCustom.ColoreBarreB Then
                            MyItems(0).TypedItems.ColoreBarreB = MyTaskCustom.ColoreBarreB
                            Modificato = True
                        End If
                        ' note
                        If MyItems(0).IsNull.Notes OrElse MyItems(0).TypedItems.Notes <> MyTaskCustom.Notes Then
                            MyItems(0).TypedItems.Notes = MyTaskCustom.Notes
                            Modificato = True
                        End If
                    End If
                Case 1
                    'LAVORO
                    Dim MySubitems1() As Subitem1TypedRow = _sysProgetto.Data.TypedTables.Subitem1.Select(_sysProgetto.Data.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & MyTaskCustom.IDSubitem1)
                    If MySubitems1.Length > 0 Then
                        ' aggiornamento DataInizio e DataFine
                        If MySubitems1(0).IsNull.DataInizio OrElse MySubitems1(0).TypedItems.DataInizio <> MyTaskCustom.Start Then
                            MySubitems1(0).TypedItems.DataInizio = New Date(MyTaskCustom.Start.Year, MyTaskCustom.Start.Month, MyTaskCustom.Start.Day, 0, 0, 0)
                            Modificato = True
                        End If
                        If MySubitems1(0).IsNull.DataFine OrElse MySubitems1(0).TypedItems.DataFine <> MyTaskCustom.Finish Then
                            MySubitems1(0).TypedItems.DataFine = New Date(MyTaskCustom.Finish.Year, MyTaskCustom.Finish.Month, MyTaskCustom.Finish.Day, 23, 59, 59)
                            Modificato = True
                        End If
                        ' aggiornamento durata
                        If MySubitems1(0).IsNull.Durata OrElse MySubitems1(0).TypedItems.Durata <> MyTaskCustom.DurationDays Then
                            MySubitems1(0).TypedItems.Durata = MyTaskCustom.DurationDays
                            Modificato = True
                        End If
                        ' colore barre
                        If MySubitems1(0).IsNull.ColoreBarreR OrElse MySubitems1(0).TypedItems.ColoreBarreR <> MyTaskCustom.ColoreBarreR Then
                            MySubitems1(0).TypedItems.ColoreBarreR = MyTaskCustom.ColoreBarreR
                            Modificato = True
                        End If
                        If MySubitems1(0).IsNull.ColoreBarreG OrElse MySubitems1(0).TypedItems.ColoreBarreG <> MyTaskCustom.ColoreBarreG Then
                            MySubitems1(0).TypedItems.ColoreBarreG = MyTaskCustom.ColoreBarreG
                            Modificato = True
                        End If
                        If MySubitems1(0).IsNull.ColoreBarreB OrElse MySubitems1(0).TypedItems.ColoreBarreB <> MyTaskCustom.ColoreBarreB Then
                            MySubitems1(0).TypedItems.ColoreBarreB = MyTaskCustom.ColoreBarreB
                            Modificato = True
                        End If
                        ' note
                        If MySubitems1(0).IsNull.Notes OrElse MySubitems1(0).TypedItems.Notes <> MyTaskCustom.Notes Then
                            MySubitems1(0).TypedItems.Notes = MyTaskCustom.Notes
                            Modificato = True
                        End If
                    End If
                Case 2
                    'SOTTOLAVORO
                    Dim MySubitems2() As Subitem2TypedRow = _sysProgetto.Data.TypedTables.Subitem2.Select(_sysProgetto.Data.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & MyTaskCustom.IDSubitem2)
                    If MySubitems2.Length > 0 Then
                        ' aggiornamento DataInizio e DataFine
                        If MySubitems2(0).IsNull.DataInizio OrElse MySubitems2(0).TypedItems.DataInizio <> MyTaskCustom.Start Then
                            MySubitems2(0).TypedItems.DataInizio = New Date(MyTaskCustom.Start.Year, MyTaskCustom.Start.Month, MyTaskCustom.Start.Day, 0, 0, 0)
                            Modificato = True
                        End If
                        If MySubitems2(0).IsNull.DataFine OrElse MySubitems2(0).TypedItems.DataFine <> MyTaskCustom.Finish Then
                            MySubitems2(0).TypedItems.DataFine = New Date(MyTaskCustom.Finish.Year, MyTaskCustom.Finish.Month, MyTaskCustom.Finish.Day, 23, 59, 59)
                            Modificato = True
                        End If
                        ' aggiornamento durata
                        If MySubitems2(0).IsNull.Durata OrElse MySubitems2(0).TypedItems.Durata <> MyTaskCustom.DurationDays Then
                            MySubitems2(0).TypedItems.Durata = MyTaskCustom.DurationDays
                            Modificato = True
                        End If
                        ' colore barre
                        If MySubitems2(0).IsNull.ColoreBarreR OrElse MySubitems2(0).TypedItems.ColoreBarreR <> MyTaskCustom.ColoreBarreR Then
                            MySubitems2(0).TypedItems.ColoreBarreR = MyTaskCustom.ColoreBarreR
                            Modificato = True
                        End If
                        If MySubitems2(0).IsNull.ColoreBarreG OrElse MySubitems2(0).TypedItems.ColoreBarreG <> MyTaskCustom.ColoreBarreG Then
                            MySubitems2(0).TypedItems.ColoreBarreG = MyTaskCustom.ColoreBarreG
                            Modificato = True
                        End If
                        If MySubitems2(0).IsNull.ColoreBarreB OrElse MySubitems2(0).TypedItems.ColoreBarreB <> MyTaskCustom.ColoreBarreB Then
                            MySubitems2(0).TypedItems.ColoreBarreB = MyTaskCustom.ColoreBarreB
                            Modificato = True
                        End If
                        ' note
                        If MySubitems2(0).IsNull.Notes OrElse MySubitems2(0).TypedItems.Notes <> MyTaskCustom.Notes Then
                            MySubitems2(0).TypedItems.Notes = MyTaskCustom.Notes
                            Modificato = True
                        End If
                    End If
            End Select
            ' controllo e inserimento dipendenze
            For Each MyPredecessore As PredecessorItem In MyTaskCustom.Predecessors
                Dim sWhere As String = ""
                ' Comparing an Integer with Nothing compares it with 0, so these tests mean "this
                ' level is set".
                If MyTaskCustom.IDItem <> Nothing Then
                    sWhere = "(IDItem = " & MyTaskCustom.IDItem & ")"
                End If
                If MyTaskCustom.IDSubitem1 <> Nothing Then
                    sWhere = "(IDSubitem1 = " & MyTaskCustom.IDSubitem1 & ")"
                End If
                If MyTaskCustom.IDSubitem2 <> Nothing Then
                    sWhere = "(IDSubitem2 = " & MyTaskCustom.IDSubitem2 & ")"
                End If
                ' The predecessor side instead ANDs every non-zero ID of the predecessor task. A
                ' row matches only if each of those Predecessore columns agrees and the deeper
                ' sub-level columns are null.
                With CType(MyPredecessore.TaskItem, CustomTaskItem)
                    ' Continuing the example, an item task with IDItem 2 as predecessor adds " AND
                    ' (IDItemPredecessore = 2) AND (IDSubitem1Predecessore IS NULL) AND
                    ' (IDSubitem2Predecessore IS NULL)".
                    If .IDItem <> Nothing Then
                        sWhere &= " AND (IDItemPredecessore = " & .IDItem & ")"
                    End If
                    If .IDSubitem1 <> Nothing Then
                        sWhere &= " AND (IDSubitem1Predecessore = " & .IDSubitem1 & ")"
                    Else
                        sWhere &= " AND (IDSubitem1Predecessore IS NULL)"
                    End If
                    If .IDSubitem2 <> Nothing Then
                        sWhere &= " AND (IDSubitem2Predecessore = " & .IDSubitem2 & ")"
                    Else
                        sWhere &= " AND (IDSubitem2Predecessore IS NULL)"
                    End If
                End With

                Dim Relazione As Integer
                ' The inverse of the loader's mapping, so a dependency read as code 2 is saved as
                ' code 2.
                Select Case MyPredecessore.DependencyType
                    Case DependencyType.FinishToStart
                        Relazione = 0
                    Case DependencyType.StartToStart
                        Relazione = 1
                    Case DependencyType.FinishToFinish
                        Relazione = 2
                    Case DependencyType.StartToFinish
                        Relazione = 3
                End Select
                ' Days drops the extra second that the loader adds to finish-to-start lags, so the
                ' stored value round-trips unchanged.
                Dim Ritardo As Integer = MyPredecessore.Lag.Days

                ' cerco se la dipendenza esiste sul database
                Dim Predecessore() As PredecessoreTypedRow = _sysProgetto.Data.TypedTables.Predecessore.Select(sWhere)
                ' Only the first matching row is flagged and updated. Any other rows matching the
                ' same filter keep a null Found and are deleted below.
                If Predecessore.Length > 0 Then
                    ' se sì allora controllo i campi
                    Predecessore(0).Item("Found") = True
                    If Predecessore(0).IsNull.Ritardo OrElse Predecessore(0).TypedItems.Ritardo <> Ritardo Then
                        Predecessore(0).TypedItems.Ritardo = Ritardo
                        Modificato = True
                    End If
                    If Predecessore(0).IsNull.Relazione OrElse Predecessore(0).TypedItems.Relazione <> Relazione Then
                        Predecessore(0).TypedItems.Relazione = Relazione
                        Modificato = True
                    End If
                Else
                    ' se non esiste una dipendenza allora la inserisco
                    Dim MyNewRowPredecessore As PredecessoreTypedRow = _sysProgetto.Data.TypedTables.Predecessore.NewRow
                    MyNewRowPredecessore.BeginEdit()
                    If MyTaskCustom.IDSubitem2 <> Nothing Then
                        MyNewRowPredecessore.TypedItems.IDSubitem2 = MyTaskCustom.IDSubitem2
                    ElseIf MyTaskCustom.IDSubitem1 <> Nothing Then
                        MyNewRowPredecessore.TypedItems.IDSubitem1 = MyTaskCustom.IDSubitem1
                    ElseIf MyTaskCustom.IDItem <> Nothing Then
                        MyNewRowPredecessore.TypedItems.IDItem = MyTaskCustom.IDItem
                    End If
                    With CType(MyPredecessore.TaskItem, CustomTaskItem)
                        If .IDItem <> Nothing Then
                            MyNewRowPredecessore.TypedItems.IDItemPredecessore = .IDItem
                        End If
                        If .IDSubitem1 <> Nothing Then
                            MyNewRowPredecessore.TypedItems.IDSubitem1Predecessore = .IDSubitem1
                        End If
                        If .IDSubitem2 <> Nothing Then
                            MyNewRowPredecessore.TypedItems.IDSubitem2Predecessore = .IDSubitem2
                        End If
                    End With

                    MyNewRowPredecessore.TypedItems.Ritardo = Ritardo
                    MyNewRowPredecessore.TypedItems.Relazione = Relazione
                    ' Flagged at once, so the deletion pass keeps the row it has just added.
                    MyNewRowPredecessore.Item("Found") = True
                    MyNewRowPredecessore.EndEdit()
                    ' Added to the table only after EndEdit, so the row enters complete.
                    _sysProgetto.Data.TypedTables.Predecessore.Rows.Add(MyNewRowPredecessore)
                    Modificato = True
                End If
            Next
        Next

        ' Cancellazione NON Predecessori
        For I As Integer = _sysProgetto.Data.TypedTables.Predecessore.Rows.Count - 1 To 0 Step -1
            With _sysProgetto.Data.TypedTables.Predecessore.Rows(I)
                ' DBNull means the loop never reached the row, and False is treated the same way.
                ' Either way no task dependency matches it any more.
                If IsDBNull(.Item("Found")) OrElse .Item("Found") = False Then
                    .Delete()
                    Modificato = True
                End If
            End With
        Next
        ' The helper column is dropped before Update, so it is never sent to the database.
        _sysProgetto.Data.TypedTables.Predecessore.Columns.Remove("Found")

        ' Aggiornamento DB
        If Modificato AndAlso Not _sysProgetto.Update() Then
            ' After the message the control goes on, with the edits still unsaved in the data set.
            MessageBox.Show( _
                    "Errore durante l'aggiornamento dati nel database:" & Chr(13) & _sysProgetto.DBException.Message & Chr(13) & _sysProgetto.DBException.Source & Chr(13), _
                    "Errore", MessageBoxButton.OK, MessageBoxImage.Error, MessageBoxResult.OK)
        End If

        ' Reports whether anything changed, even when Update failed. The callers in this control
        ' ignore the value.
        Return Modificato

    End Function

    ''' <summary>
    ''' The order matters: the scales built in InizializzazioneGantt use the header template, and
    ''' loading installs the schedule and the tasks on a chart that already has its scales.
    ''' </summary>
    Private Sub GanttLavoriControl_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Must be read before InizializzazioneGantt, which builds the month scale through
        ' btnMesi_Click.
        _HeaderTextTemplate = CType(Resources("HeaderTextTemplate"), DataTemplate)

        InizializzazioneGantt()

        CaricamentoAttività()

    End Sub

    ''' <summary>
    ''' Hooks validation onto the Predecessors collection of each task added to Tasks. Predecessors
    ''' added during loading or in the edit dialog then go through Predecessors_CollectionChanged.
    ''' </summary>
    Private Sub TaskItems_CollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        If e.NewItems IsNot Nothing Then
            For Each NewTaskItem As CustomTaskItem In e.NewItems
                AddHandler NewTaskItem.Predecessors.CollectionChanged, AddressOf Predecessors_CollectionChanged
            Next
        End If
    End Sub

    ''' <summary>
    ''' Checks newly added predecessors after the current change has finished, by queuing the work
    ''' on the dispatcher. A dependency is kept only if some managed task in the chart holds a
    ''' Predecessor with a non-null Task whose Item is the added entry; otherwise it is removed and
    ''' the user is warned.
    ''' </summary>
    Private Sub Predecessors_CollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
        ' The sender is the PredecessorItemCollection that raised the event, and its
        ' ParentTaskItem names the dependent task in the warning.
        Dim MyPredecessorCollection As CustomTaskItem.PredecessorItemCollection = TryCast(sender, CustomTaskItem.PredecessorItemCollection)

        If Not IsNothing(e.NewItems) Then
            ' Remove any added predecessor found invalid.
            Me.Dispatcher.BeginInvoke(CType(Sub()
                                                For Each AddedPredecessor As PredecessorItem In e.NewItems
                                                    Dim Localizza = From t In Me.Gantt.ManagedTasks.OfType(Of Task)()
                                                    ' The chart's own Predecessor objects are the test:
                                                    ' a PredecessorItem with no live counterpart among
                                                    ' the managed tasks is treated as invalid.
                                                    If Not Localizza.Any(Function(ManagedTask) ManagedTask.Predecessors.Any(Function(p) TryCast(p, Predecessor).Task IsNot Nothing AndAlso p.Item Is AddedPredecessor)) Then
                                                        ' Removing raises this handler again, but that event
                                                        ' has no NewItems, so the check is not repeated.
                                                        MyPredecessorCollection.Remove(AddedPredecessor)

                                                        ' Single expects exactly one managed task whose item
                                                        ' is the predecessor's task; the message shows that
                                                        ' task and the dependent task.
                                                        Dim predecessorTaskItem As TaskItem = TryCast(Localizza.Single(Function(t) t.Item Is AddedPredecessor.TaskItem).Item, TaskItem)
                                                        Dim dependentTaskItem As TaskItem = MyPredecessorCollection.ParentTaskItem
                                                        MessageBox.Show(String.Format("La dipendenza da '{0}' verso '{1}' non è valida ed è stata eliminata.", predecessorTaskItem, dependentTaskItem), "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation)
                                                    End If
                                                Next
                                            End Sub, Action))
        End If
    End Sub

    ''' <summary>
    ''' Opens TaskWindow for the selected task with the page limits, the data set and the task list.
    ''' On OK it saves everything. Items and subitem1 tasks that have children are refused with a
    ''' warning, so only leaf tasks are edited.
    ''' </summary>
    Private Sub btnModifica_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        If Gantt.SelectedItems.Count > 0 Then
            Dim item As CustomTaskItem = DirectCast(Gantt.SelectedItems(0), CustomTaskItem)

            ' The three level checks are separate Ifs, but Indentation holds one value, so at most
            ' one branch runs.
            If item.Indentation = 0 Then
                If _sysProgetto.Data.TypedTables.Subitem1.Select(_sysProgetto.Data.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & item.IDItem).Length > 0 Then
                    MessageBox.Show("Rilevate altre attività sotto l'attività selezionata " & item.Content & ": impossibile modificare.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Warning)
                Else
                    ' The dialog is handed the shared data set and task list, so whatever it
                    ' changes is there when the save runs.
                    Dim dialog As New TaskWindow(Gantt.TimelinePageStart, Gantt.TimelinePageFinish, _sysProgetto, Tasks, item)
                    If dialog.ShowDialog() Then
                        ' aggiornare il task e il databases
                        ' salvataggio AUTOMATICO di tasks
                        SalvaTasksSuDatabase()
                    End If
                    dialog = Nothing
                End If
            End If
            If item.Indentation = 1 Then
                ' A subitem1 task counts as having children when any subitem2 row points at its
                ' IDSubitem1.
                If _sysProgetto.Data.TypedTables.Subitem2.Select(_sysProgetto.Data.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & item.IDSubitem1).Length > 0 Then
                    MessageBox.Show("Rilevate altre attività sotto l'attività selezionata " & item.Content & ": impossibile modificare.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Warning)
                Else
                    Dim dialog As New TaskWindow(Gantt.TimelinePageStart, Gantt.TimelinePageFinish, _sysProgetto, Tasks, item)
                    If dialog.ShowDialog() Then
                        ' aggiornare il task e il databases
                        ' salvataggio AUTOMATICO di tasks
                        SalvaTasksSuDatabase()
                    End If
                    dialog = Nothing
                End If
            End If

            ' Subitem2 tasks have no children, so they open the dialog without a check.
            If item.Indentation = 2 Then
                Dim dialog As New TaskWindow(Gantt.TimelinePageStart, Gantt.TimelinePageFinish, _sysProgetto, Tasks, item)
                If dialog.ShowDialog() Then
                    ' aggiornare il task e il databases
                    ' salvataggio AUTOMATICO di tasks
                    SalvaTasksSuDatabase()
                End If
                dialog = Nothing
            End If

        Else
            ' With nothing selected the user only hears a beep.
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' After the calendar dialog is accepted, a new schedule using GetWorkTimeFromDatabase is
    ''' installed and the tasks are saved. Task dates are not recalculated here, so the values saved
    ''' are those already on the tasks.
    ''' </summary>
    Private Sub btnCalendario_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Dim MyDialog As New CalendarioWindow(_sysProgetto)
        If MyDialog.ShowDialog Then
            ' The schedule is rebuilt rather than changed in place, so the chart asks the callback
            ' for working time again against holidays the dialog may have changed.
            Gantt.Schedule = New Schedule(_sysProgetto.Data.TypedTables.Progetto.TypedRows(0).TypedItems.Progetto,
                                          AddressOf GetWorkTimeFromDatabase)
            ' salvataggio AUTOMATICO di tasks
            SalvaTasksSuDatabase()
        End If
        MyDialog = Nothing
    End Sub

    Private Sub btnEspandi_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Try
            Me.Cursor = Cursors.Wait
            ' ExpandAll can take a while on long lists, so the wait cursor is shown and restored
            ' in Finally.
            Gantt.ExpandAll()
        Finally
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub

    Private Sub btnComprimi_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Try
            Me.Cursor = Cursors.Wait
            ' Same pattern as expand: wait cursor around CollapseAll, always restored.
            Gantt.CollapseAll()
        Finally
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub

    ''' <summary>
    ''' Two-level scale: weeks on top, days below. HourWidth 3.5 makes one day 3.5 × 24 = 84 pixels
    ''' wide.
    ''' </summary>
    Private Sub btnGiorni_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        ' predispongo una scala giorni a due livelli
        Try
            Me.Cursor = Cursors.Wait
            btnGiorni.IsChecked = True
            btnSettimane.IsChecked = False
            btnMesi.IsChecked = False
            ' The previous scales are cleared first, so switching views replaces the headers
            ' instead of stacking them.
            Gantt.Scales.Clear()
            Dim ts As New GanttChartViewScale
            ts.TimeScale = TimeScale.Weeks
            ts.HeaderTextFormat = TimeScaleTextFormat.WeekStartShortDate
            ts.HeaderBorderBrush = SystemColors.ControlDarkBrush
            ts.HeaderBorderThickness = New Thickness(0, 0, 1, 1)
            ts.HeaderTextTemplate = _HeaderTextTemplate
            ' Only the upper scale draws vertical bars, marking week boundaries across the chart
            ' area.
            ts.AreVerticalBarsVisible = True
            ts.VerticalBarBorderBrush = SystemColors.ControlDarkBrush
            Gantt.Scales.Add(ts)
            Dim ds As New GanttChartViewScale
            ds.TimeScale = TimeScale.Days
            ds.HeaderTextFormat = TimeScaleTextFormat.DayOfWeekInitial
            ds.HeaderBorderBrush = SystemColors.ControlDarkBrush
            ds.HeaderBorderThickness = New Thickness(0, 0, 1, 1)
            ds.HeaderTextTemplate = _HeaderTextTemplate
            Gantt.Scales.Add(ds)

            ' Imposto il fattore di scala orizzontale
            Gantt.HourWidth = 3.5
        Finally
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub


    ''' <summary>
    ''' Two-level scale: months on top, weeks below. HourWidth 1.3 gives 31.2 pixels per day and
    ''' about 218 per week.
    ''' </summary>
    Private Sub btnSettimane_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        ' predispongo una scala settimane a due livelli
        Try
            Me.Cursor = Cursors.Wait
            btnGiorni.IsChecked = False
            btnSettimane.IsChecked = True
            btnMesi.IsChecked = False
            Gantt.Scales.Clear()
            Dim ms As New GanttChartViewScale
            ms.TimeScale = TimeScale.Months
            ms.HeaderTextFormat = TimeScaleTextFormat.YearMonth
            ms.HeaderBorderBrush = SystemColors.ControlDarkBrush
            ms.HeaderBorderThickness = New Thickness(0, 0, 1, 1)
            ms.HeaderTextTemplate = _HeaderTextTemplate
            ms.AreVerticalBarsVisible = True
            ms.VerticalBarBorderBrush = SystemColors.ControlDarkBrush
            Gantt.Scales.Add(ms)
            Dim ws As New GanttChartViewScale
            ws.TimeScale = TimeScale.Weeks
            ws.HeaderTextFormat = TimeScaleTextFormat.WeekStartShortDate
            ws.HeaderBorderBrush = SystemColors.ControlDarkBrush
            ws.HeaderBorderThickness = New Thickness(0, 0, 1, 1)
            ws.HeaderTextTemplate = _HeaderTextTemplate
            Gantt.Scales.Add(ws)

            ' Imposto il fattore di scala orizzontale
            Gantt.HourWidth = 1.3
        Finally
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub


    ''' <summary>
    ''' Two-level scale: years on top, months below. HourWidth 0.15 gives 3.6 pixels per day, about
    ''' 108 for a 30-day month. This is also the starting view.
    ''' </summary>
    Private Sub btnMesi_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        ' predispongo una scala mesi a due livelli
        Try
            Me.Cursor = Cursors.Wait
            btnGiorni.IsChecked = False
            btnSettimane.IsChecked = False
            btnMesi.IsChecked = True
            Gantt.Scales.Clear()
            Dim ys As New GanttChartViewScale
            ys.TimeScale = TimeScale.Years
            ys.HeaderTextFormat = TimeScaleTextFormat.Year
            ys.HeaderBorderBrush = SystemColors.ControlDarkBrush
            ys.HeaderBorderThickness = New Thickness(0, 0, 1, 1)
            ys.HeaderTextTemplate = _HeaderTextTemplate
            ys.AreVerticalBarsVisible = True
            ys.VerticalBarBorderBrush = SystemColors.ControlDarkBrush
            Gantt.Scales.Add(ys)
            Dim ms As New GanttChartViewScale
            ms.TimeScale = TimeScale.Months
            ms.HeaderTextFormat = TimeScaleTextFormat.Month
            ms.HeaderBorderBrush = SystemColors.ControlDarkBrush
            ms.HeaderBorderThickness = New Thickness(0, 0, 1, 1)
            ms.HeaderTextTemplate = _HeaderTextTemplate
            Gantt.Scales.Add(ms)

            ' Imposto il fattore di scala orizzontale
            Gantt.HourWidth = 0.15
        Finally
            Me.Cursor = Cursors.Arrow
        End Try
    End Sub

    ''' <summary>
    ''' Shows dependency lines and puts back the saved column. Columns.Add appends it at the end of
    ''' the grid rather than at its old position.
    ''' </summary>
    Private Sub btnDipendenze_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        ' mostro le colonne delle dipendenze
        If Not Gantt.GanttChartView.AreTaskDependenciesVisible Then
            Gantt.GanttChartView.AreTaskDependenciesVisible = True
            CType(Gantt.View, GridView).Columns.Add(_DependenciesColumn)
        End If
        btnDipendenze.IsChecked = True
        btnNoDipendenze.IsChecked = False
    End Sub

    ''' <summary>
    ''' Hides dependency lines and takes out the grid column at index 8, saving it in
    ''' _DependenciesColumn so the show handler can add it back.
    ''' </summary>
    Private Sub btnNoDipendenze_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        ' nascondo le colonne delle dipendenze
        If Gantt.GanttChartView.AreTaskDependenciesVisible Then
            Gantt.GanttChartView.AreTaskDependenciesVisible = False
            ' Index 8 is taken to be the dependencies column as the grid is laid out in XAML;
            ' reordering the columns would change which one is removed.
            _DependenciesColumn = CType(Gantt.View, GridView).Columns(8)
            CType(Gantt.View, GridView).Columns.RemoveAt(8)
        End If
        btnDipendenze.IsChecked = False
        btnNoDipendenze.IsChecked = True
    End Sub

    Private Sub btnEsporta_Click(sender As Object, e As System.Windows.RoutedEventArgs)
    End Sub

    ''' <summary>
    ''' Activating a bar or row selects just that task and reuses the edit button's handler, so the
    ''' same level rules and save apply.
    ''' </summary>
    Private Sub Gantt_TaskActivated(sender As Object, e As TaskActivatedEventArgs) Handles Gantt.TaskActivated
        Gantt.SelectedItems.Clear()
        ' The Task's Index is used as its position in Items to find the matching CustomTaskItem.
        Gantt.SelectedItems.Add(Gantt.Items(CType(e.Task, Task).Index))
        btnModifica_Click(Nothing, Nothing)
    End Sub

    ' evitiamo il richiamo del popup con il mouse sinistro
    Private Sub Gantt_ContextMenuOpening(sender As Object, e As ContextMenuEventArgs)
        ' Marking the event handled stops the context menu from opening for every trigger that
        ' reaches this handler.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Builds a paginator over the chart and its task list, and shows its Source in a modal
    ''' print-preview window.
    ''' </summary>
    Private Sub btnPreview_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        ' preview di stampa
        Dim documentPaginator As New GanttChartTaskListViewDocumentPaginator(Gantt)
        Dim printPreviewWindow As New PrintPreview()
        printPreviewWindow.Document = documentPaginator.Source
        printPreviewWindow.ShowDialog()
    End Sub

    ''' <summary>
    ''' Per-day working-time callback for the schedule. A date listed in Festivo returns Nothing,
    ''' meaning no working time that day; any other date gets one interval from that moment up to
    ''' the same moment a day later.
    ''' </summary>
    Private Function GetWorkTime(_Data As Date) As TimeIntervalCollection
        ' restituisce un array di orari di lavoro riferiti al giorno attivo
        If _sysProgetto.Data.TypedTables.Festivo.Select(_sysProgetto.Data.TypedTables.Festivo.TypedColumns.Data.ColumnName & "=#" _
                                                        & String.Format("{0:MM/dd/yyyy}", _Data) & "#").Length > 0 Then
            Return Nothing
        Else
            Dim intervals As New TimeIntervalCollection
            ' Parsing "00:00:00" adds zero, so the interval starts exactly at the date passed in
            ' and lasts 24 hours.
            intervals.Add(New TimeInterval(_Data.Add([TimeSpan].Parse("00:00:00")), _Data.AddDays(1)))
            Return intervals
        End If
    End Function

    ''' <summary>
    ''' Callback installed after the calendar dialog. It gives Nothing for Festivo dates and one
    ''' 24-hour interval for any other day, reading the Festivo rows the dialog may have changed in
    ''' the shared data set.
    ''' </summary>
    Private Function GetWorkTimeFromDatabase(_Data As Date) As TimeIntervalCollection
        ' restituisce un array di orari di lavoro riferiti al giorno attivo
        If _sysProgetto.Data.TypedTables.Festivo.Select(_sysProgetto.Data.TypedTables.Festivo.TypedColumns.Data.ColumnName & "=#" _
                                                        & String.Format("{0:MM/dd/yyyy}", _Data) & "#").Length > 0 Then
            Return Nothing
        Else
            Dim intervals As New TimeIntervalCollection
            ' As in GetWorkTime, a non-holiday day is one interval from the date passed in to 24
            ' hours later.
            intervals.Add(New TimeInterval(_Data.Add([TimeSpan].Parse("00:00:00")), _Data.AddDays(1)))
            Return intervals
        End If
    End Function

End Class
