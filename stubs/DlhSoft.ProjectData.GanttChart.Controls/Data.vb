' Stand-in for DlhSoft.Windows.Data (DlhSoft's Gantt chart library): the task item, the dependency
' item and the dependency kinds that GanttLavoriControl, TaskWindow, CustomTaskItem and
' CustomPredecessorItem use. Only the members 008 calls.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.Windows

Namespace DlhSoft.Windows.Data

    ''' <summary>
    ''' Kinds of link between two tasks: the first word is the end of the predecessor that the
    ''' dependent task waits for, the second the end of the dependent task that waits.
    ''' </summary>
    Public Enum DependencyType
        FinishToStart
        StartToStart
        FinishToFinish
        StartToFinish
    End Enum

    ''' <summary>
    ''' One task of the chart. Its values are dependency properties, so the list that shows them
    ''' follows every change. A new task starts and finishes today.
    ''' </summary>
    Public Class TaskItem
        Inherits DependencyObject

#Region "Proprietà di dipendenza"

        Friend Shared ReadOnly ContentProperty As DependencyProperty = DependencyProperty.Register("Content", GetType(Object), GetType(TaskItem))
        Friend Shared ReadOnly StartProperty As DependencyProperty = DependencyProperty.Register("Start", GetType(Date), GetType(TaskItem), New PropertyMetadata(Date.Today))
        Friend Shared ReadOnly FinishProperty As DependencyProperty = DependencyProperty.Register("Finish", GetType(Date), GetType(TaskItem), New PropertyMetadata(Date.Today))
        Private Shared ReadOnly DurationPropertyKey As DependencyPropertyKey = DependencyProperty.RegisterReadOnly("Duration", GetType(TimeSpan), GetType(TaskItem), New PropertyMetadata(TimeSpan.Zero))
        Friend Shared ReadOnly DurationProperty As DependencyProperty = DurationPropertyKey.DependencyProperty
        Friend Shared ReadOnly IndentationProperty As DependencyProperty = DependencyProperty.Register("Indentation", GetType(Integer), GetType(TaskItem), New PropertyMetadata(0))
        Friend Shared ReadOnly MinStartProperty As DependencyProperty = DependencyProperty.Register("MinStart", GetType(Date?), GetType(TaskItem))
        Friend Shared ReadOnly MaxStartProperty As DependencyProperty = DependencyProperty.Register("MaxStart", GetType(Date?), GetType(TaskItem))
        Friend Shared ReadOnly MinFinishProperty As DependencyProperty = DependencyProperty.Register("MinFinish", GetType(Date?), GetType(TaskItem))
        Friend Shared ReadOnly MaxFinishProperty As DependencyProperty = DependencyProperty.Register("MaxFinish", GetType(Date?), GetType(TaskItem))
        Friend Shared ReadOnly PredecessorsStringProperty As DependencyProperty = DependencyProperty.Register("PredecessorsString", GetType(String), GetType(TaskItem), New PropertyMetadata(String.Empty))

#End Region

        Private _Predecessors As ObservableCollection(Of PredecessorItem)

        ''' <summary>
        ''' Raised when the dates, the level or the dependencies change, so that the chart can
        ''' refresh its summary tasks and its dependency texts.
        ''' </summary>
        Friend Event Cambiato As EventHandler

        Public Sub New()
            Me.Predecessors = New ObservableCollection(Of PredecessorItem)
        End Sub

#Region "Proprietà"

        Public Property Content As Object
            Get
                Return Me.GetValue(ContentProperty)
            End Get
            Set(value As Object)
                Me.SetValue(ContentProperty, value)
            End Set
        End Property

        Public Property Start As Date
            Get
                Return CDate(Me.GetValue(StartProperty))
            End Get
            Set(value As Date)
                Me.SetValue(StartProperty, value)
            End Set
        End Property

        Public Property Finish As Date
            Get
                Return CDate(Me.GetValue(FinishProperty))
            End Get
            Set(value As Date)
                Me.SetValue(FinishProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' Calendar time from Start to Finish: a task from 00:00 to 23:59:59 of the same day lasts
        ''' one second less than a day.
        ''' </summary>
        Public ReadOnly Property Duration As TimeSpan
            Get
                Return CType(Me.GetValue(DurationProperty), TimeSpan)
            End Get
        End Property

        ''' <summary>
        ''' Level in the outline: 0 for a top task; a task followed by tasks of a higher level is
        ''' their summary.
        ''' </summary>
        Public Property Indentation As Integer
            Get
                Return CInt(Me.GetValue(IndentationProperty))
            End Get
            Set(value As Integer)
                Me.SetValue(IndentationProperty, value)
            End Set
        End Property

        Public Property MinStart As Date?
            Get
                Return CType(Me.GetValue(MinStartProperty), Date?)
            End Get
            Set(value As Date?)
                Me.SetValue(MinStartProperty, value)
            End Set
        End Property

        Public Property MaxStart As Date?
            Get
                Return CType(Me.GetValue(MaxStartProperty), Date?)
            End Get
            Set(value As Date?)
                Me.SetValue(MaxStartProperty, value)
            End Set
        End Property

        Public Property MinFinish As Date?
            Get
                Return CType(Me.GetValue(MinFinishProperty), Date?)
            End Get
            Set(value As Date?)
                Me.SetValue(MinFinishProperty, value)
            End Set
        End Property

        Public Property MaxFinish As Date?
            Get
                Return CType(Me.GetValue(MaxFinishProperty), Date?)
            End Get
            Set(value As Date?)
                Me.SetValue(MaxFinishProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' Text of the dependencies, one entry per predecessor joined by ", ": the predecessor's
        ''' 1-based row, its kind (none for finish-to-start, else SS, FF or SF) and a non-zero lag
        ''' in hours after + or -, e.g. "3", "5SS+48". The chart writes it from Predecessors
        ''' whenever they change; a text set here is kept until then.
        ''' </summary>
        Public Property PredecessorsString As String
            Get
                Return CStr(Me.GetValue(PredecessorsStringProperty))
            End Get
            Set(value As String)
                Me.SetValue(PredecessorsStringProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' The tasks this one depends on. A collection set here replaces the previous one and is
        ''' watched from then on.
        ''' </summary>
        Public Property Predecessors As ObservableCollection(Of PredecessorItem)
            Get
                Return _Predecessors
            End Get
            Set(value As ObservableCollection(Of PredecessorItem))
                If _Predecessors IsNot Nothing Then
                    RemoveHandler _Predecessors.CollectionChanged, AddressOf Predecessors_CollectionChanged
                    For Each Predecessore As PredecessorItem In _Predecessors
                        RemoveHandler Predecessore.Cambiato, AddressOf Predecessore_Cambiato
                    Next
                End If
                _Predecessors = value
                If _Predecessors IsNot Nothing Then
                    AddHandler _Predecessors.CollectionChanged, AddressOf Predecessors_CollectionChanged
                    For Each Predecessore As PredecessorItem In _Predecessors
                        AddHandler Predecessore.Cambiato, AddressOf Predecessore_Cambiato
                    Next
                End If
                RaiseEvent Cambiato(Me, EventArgs.Empty)
            End Set
        End Property

#End Region

#Region "Notifiche"

        ''' <summary>
        ''' Keeps Duration equal to Finish - Start and tells the chart about changed dates or level.
        ''' </summary>
        Protected Overrides Sub OnPropertyChanged(ByVal e As DependencyPropertyChangedEventArgs)
            MyBase.OnPropertyChanged(e)
            If e.Property Is StartProperty OrElse e.Property Is FinishProperty Then
                Me.SetValue(DurationPropertyKey, Me.Finish - Me.Start)
            End If
            If e.Property Is StartProperty OrElse e.Property Is FinishProperty OrElse e.Property Is IndentationProperty Then
                RaiseEvent Cambiato(Me, EventArgs.Empty)
            End If
        End Sub

        ''' <summary>
        ''' A Clear (Reset) gives no old items, so their handlers stay; a later change to one of
        ''' them only refreshes the chart once more.
        ''' </summary>
        Private Sub Predecessors_CollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs)
            If e.OldItems IsNot Nothing Then
                For Each Predecessore As PredecessorItem In e.OldItems
                    RemoveHandler Predecessore.Cambiato, AddressOf Predecessore_Cambiato
                Next
            End If
            If e.NewItems IsNot Nothing Then
                For Each Predecessore As PredecessorItem In e.NewItems
                    AddHandler Predecessore.Cambiato, AddressOf Predecessore_Cambiato
                Next
            End If
            RaiseEvent Cambiato(Me, EventArgs.Empty)
        End Sub

        Private Sub Predecessore_Cambiato(sender As Object, e As EventArgs)
            RaiseEvent Cambiato(Me, EventArgs.Empty)
        End Sub

#End Region

        ''' <summary>
        ''' The task's text, as shown in the list and in messages.
        ''' </summary>
        Public Overrides Function ToString() As String
            If Me.Content Is Nothing Then Return String.Empty
            Return Me.Content.ToString()
        End Function

    End Class

    ''' <summary>
    ''' A dependency of a task on the task given as TaskItem, with its kind and its lag.
    ''' </summary>
    Public Class PredecessorItem

        Private _TaskItem As TaskItem
        Private _DependencyType As DependencyType
        Private _Lag As TimeSpan

        ''' <summary>
        ''' Raised when the kind or the lag changes.
        ''' </summary>
        Friend Event Cambiato As EventHandler

        ''' <summary>
        ''' A finish-to-start dependency with no task and no lag.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(ByVal Attivita As TaskItem, ByVal Tipo As DependencyType, ByVal Ritardo As TimeSpan)
            _TaskItem = Attivita
            _DependencyType = Tipo
            _Lag = Ritardo
        End Sub

        ''' <summary>
        ''' The task depended on; Nothing when none was given.
        ''' </summary>
        Public ReadOnly Property TaskItem As TaskItem
            Get
                Return _TaskItem
            End Get
        End Property

        Public Property DependencyType As DependencyType
            Get
                Return _DependencyType
            End Get
            Set(value As DependencyType)
                _DependencyType = value
                RaiseEvent Cambiato(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property Lag As TimeSpan
            Get
                Return _Lag
            End Get
            Set(value As TimeSpan)
                _Lag = value
                RaiseEvent Cambiato(Me, EventArgs.Empty)
            End Set
        End Property

    End Class

End Namespace
