' Stand-in for DlhSoft.Windows.Controls (DlhSoft's Gantt chart library): the Gantt chart control
' that GanttLavoriControl hosts, its scales and its print paginator. Only the members 008 calls.
' It lists the tasks (text, dates, duration, limits, dependencies) and keeps summary tasks
' spanning their sub-tasks; it draws no Gantt bars and moves no task after its predecessors.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Documents
Imports System.Windows.Input
Imports System.Windows.Media
Imports DlhSoft.ProjectData.GanttChart.Model
Imports DlhSoft.Windows.Data

Namespace DlhSoft.Windows.Controls

    Public Enum TimeScale
        Years
        Months
        Weeks
        Days
    End Enum

    Public Enum TimeScaleTextFormat
        Year
        Month
        YearMonth
        WeekStartShortDate
        DayOfWeekInitial
    End Enum

    ''' <summary>
    ''' One header row of the timeline. The stand-in draws no timeline and only keeps the values.
    ''' </summary>
    Public Class GanttChartViewScale
        Public Property TimeScale As TimeScale
        Public Property HeaderTextFormat As TimeScaleTextFormat
        Public Property HeaderBorderBrush As Brush
        Public Property HeaderBorderThickness As Thickness
        Public Property HeaderTextTemplate As DataTemplate
        Public Property AreVerticalBarsVisible As Boolean
        Public Property VerticalBarBorderBrush As Brush
    End Class

    ''' <summary>
    ''' The chart half of the control. The stand-in draws no bars, so it only keeps whether the
    ''' dependency lines are shown (at first they are).
    ''' </summary>
    Public Class GanttChartView
        Public Property AreTaskDependenciesVisible As Boolean = True
    End Class

    Public Class TaskActivatedEventArgs
        Inherits EventArgs

        Friend Sub New(ByVal Attivita As Task)
            Me.Task = Attivita
        End Sub

        ''' <summary>
        ''' The managed task of the activated row.
        ''' </summary>
        Public ReadOnly Property Task As Task
    End Class

    ''' <summary>
    ''' List of the Gantt tasks, one row each, with the columns Attività (indented by level),
    ''' Inizio, Fine, Durata, the four date limits and, at index 8, Dipendenze. A summary task (one
    ''' followed by tasks of a higher Indentation) always starts with the earliest and finishes
    ''' with the latest of its sub-tasks. Double-clicking a row raises TaskActivated.
    ''' </summary>
    Public Class GanttChartTaskListView
        Inherits ListView

#Region "Campi"

        ''' <summary>
        ''' Left indent, in pixels, for each Indentation level in the Attività column.
        ''' </summary>
        Friend Const RIENTRO_LIVELLO As Double = 16

        Private ReadOnly _Scales As New ObservableCollection(Of GanttChartViewScale)
        Private ReadOnly _GanttChartView As New GanttChartView
        Private ReadOnly _Agganciati As New HashSet(Of TaskItem)
        Private _Compresso As Boolean
        Private _InAggiornamento As Boolean

#End Region

        ''' <summary>
        ''' Raised on a double-click on a row.
        ''' </summary>
        Public Event TaskActivated As EventHandler(Of TaskActivatedEventArgs)

        Public Sub New()
            Dim Vista As New GridView
            Vista.Columns.Add(CreaColonnaAttivita())
            Vista.Columns.Add(CreaColonna("Inizio", TaskItem.StartProperty, "d"))
            Vista.Columns.Add(CreaColonna("Fine", TaskItem.FinishProperty, "d"))
            Vista.Columns.Add(CreaColonna("Durata", TaskItem.DurationProperty, Nothing))
            Vista.Columns.Add(CreaColonna("Inizio minimo", TaskItem.MinStartProperty, "d"))
            Vista.Columns.Add(CreaColonna("Inizio massimo", TaskItem.MaxStartProperty, "d"))
            Vista.Columns.Add(CreaColonna("Fine minima", TaskItem.MinFinishProperty, "d"))
            Vista.Columns.Add(CreaColonna("Fine massima", TaskItem.MaxFinishProperty, "d"))
            Vista.Columns.Add(CreaColonna("Dipendenze", TaskItem.PredecessorsStringProperty, Nothing))
            Me.View = Vista
        End Sub

#Region "Proprietà"

        ''' <summary>
        ''' Fill of the task bars; kept only, as no bar is drawn.
        ''' </summary>
        Public Property StandardBarFill As Brush

        ''' <summary>
        ''' Outline of the task bars; kept only, as no bar is drawn.
        ''' </summary>
        Public Property StandardBarStroke As Brush

        Public Property TimelinePageStart As Date

        Public Property TimelinePageFinish As Date

        Public Property Schedule As Schedule

        Public ReadOnly Property Scales As ObservableCollection(Of GanttChartViewScale)
            Get
                Return _Scales
            End Get
        End Property

        ''' <summary>
        ''' Width of one hour on the timeline; kept only, as no timeline is drawn.
        ''' </summary>
        Public Property HourWidth As Double

        Public ReadOnly Property GanttChartView As GanttChartView
            Get
                Return _GanttChartView
            End Get
        End Property

        ''' <summary>
        ''' One managed task per item, in the order of Items, each with its dependencies. Built
        ''' afresh on every read.
        ''' </summary>
        Public ReadOnly Property ManagedTasks As IEnumerable(Of Task)
            Get
                Return CreaAttivita()
            End Get
        End Property

#End Region

#Region "Metodi"

        ''' <summary>
        ''' Shows the sub-tasks again.
        ''' </summary>
        Public Sub ExpandAll()
            _Compresso = False
            AggiornaVisibilita()
        End Sub

        ''' <summary>
        ''' Hides every task but the top-level ones (Indentation 0). Items keeps them all.
        ''' </summary>
        Public Sub CollapseAll()
            _Compresso = True
            AggiornaVisibilita()
        End Sub

#End Region

#Region "Elementi"

        Protected Overrides Sub OnItemsChanged(ByVal e As NotifyCollectionChangedEventArgs)
            MyBase.OnItemsChanged(e)
            For Each Elemento As TaskItem In Me.Items.OfType(Of TaskItem)()
                If _Agganciati.Add(Elemento) Then AddHandler Elemento.Cambiato, AddressOf Elemento_Cambiato
            Next
            AggiornaElementi()
        End Sub

        Private Sub Elemento_Cambiato(sender As Object, e As EventArgs)
            AggiornaElementi()
        End Sub

        ''' <summary>
        ''' Sets each summary task to span the sub-tasks without sub-tasks of their own (its
        ''' leaves), then rewrites every PredecessorsString from the Predecessors. Dependencies on
        ''' tasks outside Items are left out of the text. The changes it makes itself do not start
        ''' it again.
        ''' </summary>
        Private Sub AggiornaElementi()
            If _InAggiornamento Then Return
            _InAggiornamento = True
            Try
                Dim Elementi As List(Of TaskItem) = Me.Items.OfType(Of TaskItem)().ToList()

                For I As Integer = 0 To Elementi.Count - 1
                    Dim Inizio As Date? = Nothing
                    Dim Fine As Date? = Nothing
                    Dim J As Integer = I + 1
                    While J < Elementi.Count AndAlso Elementi(J).Indentation > Elementi(I).Indentation
                        Dim Foglia As Boolean = (J = Elementi.Count - 1) OrElse Elementi(J + 1).Indentation <= Elementi(J).Indentation
                        If Foglia Then
                            If Not Inizio.HasValue OrElse Elementi(J).Start < Inizio.Value Then Inizio = Elementi(J).Start
                            If Not Fine.HasValue OrElse Elementi(J).Finish > Fine.Value Then Fine = Elementi(J).Finish
                        End If
                        J += 1
                    End While
                    If Inizio.HasValue Then
                        Elementi(I).Start = Inizio.Value
                        Elementi(I).Finish = Fine.Value
                    End If
                Next

                Dim Righe As New Dictionary(Of TaskItem, Integer)
                For I As Integer = 0 To Elementi.Count - 1
                    Righe(Elementi(I)) = I
                Next
                For Each Elemento As TaskItem In Elementi
                    Elemento.PredecessorsString = String.Join(", ", From Predecessore In Elemento.Predecessors
                                                                    Where Predecessore.TaskItem IsNot Nothing AndAlso Righe.ContainsKey(Predecessore.TaskItem)
                                                                    Select DescriviPredecessore(Predecessore, Righe(Predecessore.TaskItem)))
                Next
            Finally
                _InAggiornamento = False
            End Try
        End Sub

        ''' <summary>
        ''' One entry of PredecessorsString, e.g. "3", "5SS+48" or "2FF-24" (lag in hours, at most
        ''' two decimals).
        ''' </summary>
        Private Shared Function DescriviPredecessore(ByVal Predecessore As PredecessorItem, ByVal Riga As Integer) As String
            Dim Testo As String = (Riga + 1).ToString(CultureInfo.InvariantCulture)
            Select Case Predecessore.DependencyType
                Case DependencyType.StartToStart
                    Testo &= "SS"
                Case DependencyType.FinishToFinish
                    Testo &= "FF"
                Case DependencyType.StartToFinish
                    Testo &= "SF"
            End Select
            If Predecessore.Lag > TimeSpan.Zero Then
                Testo &= "+" & Predecessore.Lag.TotalHours.ToString("0.##", CultureInfo.CurrentCulture)
            ElseIf Predecessore.Lag < TimeSpan.Zero Then
                Testo &= "-" & (-Predecessore.Lag.TotalHours).ToString("0.##", CultureInfo.CurrentCulture)
            End If
            Return Testo
        End Function

        ''' <summary>
        ''' Builds the managed tasks: Index is the row in Items; a dependency's Task is the managed
        ''' task of its TaskItem, or Nothing when that item is not in Items.
        ''' </summary>
        Private Function CreaAttivita() As List(Of Task)
            Dim Attivita As New List(Of Task)
            Dim PerElemento As New Dictionary(Of Object, Task)
            For I As Integer = 0 To Me.Items.Count - 1
                Dim NuovaAttivita As New Task(I, Me.Items(I))
                Attivita.Add(NuovaAttivita)
                PerElemento(Me.Items(I)) = NuovaAttivita
            Next
            For Each MiaAttivita As Task In Attivita
                Dim Elemento As TaskItem = TryCast(MiaAttivita.Item, TaskItem)
                If Elemento Is Nothing OrElse Elemento.Predecessors Is Nothing Then Continue For
                For Each Predecessore As PredecessorItem In Elemento.Predecessors
                    Dim AttivitaPredecessore As Task = Nothing
                    If Predecessore.TaskItem IsNot Nothing Then PerElemento.TryGetValue(Predecessore.TaskItem, AttivitaPredecessore)
                    MiaAttivita.AggiungiPredecessore(New Predecessor(Predecessore, AttivitaPredecessore))
                Next
            Next
            Return Attivita
        End Function

#End Region

#Region "Righe"

        Protected Overrides Sub PrepareContainerForItemOverride(ByVal element As DependencyObject, ByVal item As Object)
            MyBase.PrepareContainerForItemOverride(element, item)
            ImpostaVisibilita(TryCast(element, UIElement), item)
        End Sub

        Private Sub AggiornaVisibilita()
            For I As Integer = 0 To Me.Items.Count - 1
                ImpostaVisibilita(TryCast(Me.ItemContainerGenerator.ContainerFromIndex(I), UIElement), Me.Items(I))
            Next
        End Sub

        ''' <summary>
        ''' A row not yet generated (Nothing) gets its visibility when it is prepared.
        ''' </summary>
        Private Sub ImpostaVisibilita(ByVal Riga As UIElement, ByVal Elemento As Object)
            If Riga Is Nothing Then Return
            Dim Attivita As TaskItem = TryCast(Elemento, TaskItem)
            If _Compresso AndAlso Attivita IsNot Nothing AndAlso Attivita.Indentation > 0 Then
                Riga.Visibility = Visibility.Collapsed
            Else
                Riga.Visibility = Visibility.Visible
            End If
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(ByVal e As MouseButtonEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim Riga As ListViewItem = TryCast(ItemsControl.ContainerFromElement(Me, TryCast(e.OriginalSource, DependencyObject)), ListViewItem)
            If Riga Is Nothing Then Return
            Dim Indice As Integer = Me.ItemContainerGenerator.IndexFromContainer(Riga)
            If Indice < 0 Then Return
            RaiseEvent TaskActivated(Me, New TaskActivatedEventArgs(CreaAttivita()(Indice)))
        End Sub

#End Region

#Region "Colonne"

        Private Shared Function CreaColonna(ByVal Intestazione As String, ByVal Proprieta As DependencyProperty, ByVal Formato As String) As GridViewColumn
            Dim Legame As New Binding() With {.Path = New PropertyPath(Proprieta), .ConverterCulture = CultureInfo.CurrentCulture}
            If Formato IsNot Nothing Then Legame.StringFormat = Formato
            Return New GridViewColumn() With {.Header = Intestazione, .DisplayMemberBinding = Legame}
        End Function

        Private Shared Function CreaColonnaAttivita() As GridViewColumn
            Dim Testo As New FrameworkElementFactory(GetType(TextBlock))
            Testo.SetBinding(TextBlock.TextProperty, New Binding() With {.Path = New PropertyPath(TaskItem.ContentProperty)})
            Testo.SetBinding(TextBlock.MarginProperty, New Binding() With {.Path = New PropertyPath(TaskItem.IndentationProperty), .Converter = New RientroConverter()})
            Return New GridViewColumn() With {.Header = "Attività", .Width = 250, .CellTemplate = New DataTemplate() With {.VisualTree = Testo}}
        End Function

        ''' <summary>
        ''' Turns an Indentation level into the left margin of the task text.
        ''' </summary>
        Private Class RientroConverter
            Implements IValueConverter

            Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
                Return New Thickness(CInt(value) * RIENTRO_LIVELLO, 0, 0, 0)
            End Function

            Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
                Throw New NotSupportedException()
            End Function
        End Class

#End Region

    End Class

    ''' <summary>
    ''' Prints the task list as A4 pages: one line per item of the chart's Items (text indented by
    ''' level, start and finish dates). Source is the document to show or print.
    ''' </summary>
    Public Class GanttChartTaskListViewDocumentPaginator
        Inherits DocumentPaginator

        ''' <summary>
        ''' A4 at 96 dots per inch, with 1.27 cm margins.
        ''' </summary>
        Private Const LARGHEZZA_PAGINA As Double = 21 / 2.54 * 96
        Private Const ALTEZZA_PAGINA As Double = 29.7 / 2.54 * 96
        Private Const MARGINE As Double = 48
        Private Const ALTEZZA_RIGA As Double = 20

        Private ReadOnly _Documento As FixedDocument

        Public Sub New(ByVal Gantt As GanttChartTaskListView)
            _Documento = CreaDocumento(Gantt.Items.OfType(Of TaskItem)().ToList())
        End Sub

        Public Overrides ReadOnly Property Source As IDocumentPaginatorSource
            Get
                Return _Documento
            End Get
        End Property

        Public Overrides Function GetPage(ByVal pageNumber As Integer) As DocumentPage
            Return _Documento.DocumentPaginator.GetPage(pageNumber)
        End Function

        Public Overrides ReadOnly Property IsPageCountValid As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property PageCount As Integer
            Get
                Return _Documento.Pages.Count
            End Get
        End Property

        Public Overrides Property PageSize As Size
            Get
                Return _Documento.DocumentPaginator.PageSize
            End Get
            Set(value As Size)
                _Documento.DocumentPaginator.PageSize = value
            End Set
        End Property

        ''' <summary>
        ''' One page at least, each starting with the column headings.
        ''' </summary>
        Private Shared Function CreaDocumento(ByVal Elementi As List(Of TaskItem)) As FixedDocument
            Dim Documento As New FixedDocument
            Documento.DocumentPaginator.PageSize = New Size(LARGHEZZA_PAGINA, ALTEZZA_PAGINA)
            Dim RighePerPagina As Integer = CInt(Math.Floor((ALTEZZA_PAGINA - 2 * MARGINE) / ALTEZZA_RIGA)) - 1
            Dim Prossimo As Integer = 0
            Do
                Dim Pagina As New FixedPage With {.Width = LARGHEZZA_PAGINA, .Height = ALTEZZA_PAGINA}
                AggiungiTesto(Pagina, "Attività", 0, 0, FontWeights.Bold)
                AggiungiTesto(Pagina, "Inizio", 440, 0, FontWeights.Bold)
                AggiungiTesto(Pagina, "Fine", 560, 0, FontWeights.Bold)
                Dim Riga As Integer = 1
                While Prossimo < Elementi.Count AndAlso Riga <= RighePerPagina
                    Dim Elemento As TaskItem = Elementi(Prossimo)
                    Dim Y As Double = Riga * ALTEZZA_RIGA
                    AggiungiTesto(Pagina, Elemento.ToString(), Elemento.Indentation * GanttChartTaskListView.RIENTRO_LIVELLO, Y, FontWeights.Normal)
                    AggiungiTesto(Pagina, Elemento.Start.ToString("d", CultureInfo.CurrentCulture), 440, Y, FontWeights.Normal)
                    AggiungiTesto(Pagina, Elemento.Finish.ToString("d", CultureInfo.CurrentCulture), 560, Y, FontWeights.Normal)
                    Prossimo += 1
                    Riga += 1
                End While
                Dim Contenuto As New PageContent
                Contenuto.Child = Pagina
                Documento.Pages.Add(Contenuto)
            Loop While Prossimo < Elementi.Count
            Return Documento
        End Function

        ''' <summary>
        ''' X and Y are measured from the page margins; task texts are cut at the start column.
        ''' </summary>
        Private Shared Sub AggiungiTesto(ByVal Pagina As FixedPage, ByVal Testo As String, ByVal X As Double, ByVal Y As Double, ByVal Peso As FontWeight)
            Dim Blocco As New TextBlock With {.Text = Testo, .FontWeight = Peso, .TextTrimming = TextTrimming.CharacterEllipsis}
            If X < 440 Then Blocco.Width = 430 - X
            FixedPage.SetLeft(Blocco, MARGINE + X)
            FixedPage.SetTop(Blocco, MARGINE + Y)
            Pagina.Children.Add(Blocco)
        End Sub

    End Class

End Namespace
