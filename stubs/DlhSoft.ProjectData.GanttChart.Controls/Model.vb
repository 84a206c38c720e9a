' Stand-in for DlhSoft.ProjectData.GanttChart.Model (DlhSoft's Gantt chart library): the managed
' task and predecessor views and the working-time schedule that GanttLavoriControl uses. Only the
' members 008 calls.
Imports System.Collections.ObjectModel

Namespace DlhSoft.ProjectData.GanttChart.Model

    ''' <summary>
    ''' The chart's view of one of its items: its row (Index), the item itself and its dependencies.
    ''' </summary>
    Public Class Task

        Private ReadOnly _Predecessori As New List(Of Predecessor)

        Friend Sub New(ByVal Indice As Integer, ByVal Elemento As Object)
            Me.Index = Indice
            Me.Item = Elemento
        End Sub

        ''' <summary>
        ''' The item's row in the chart's Items.
        ''' </summary>
        Public ReadOnly Property Index As Integer

        Public ReadOnly Property Item As Object

        Public ReadOnly Property Predecessors As IEnumerable(Of Predecessor)
            Get
                Return _Predecessori
            End Get
        End Property

        Friend Sub AggiungiPredecessore(ByVal Predecessore As Predecessor)
            _Predecessori.Add(Predecessore)
        End Sub

    End Class

    ''' <summary>
    ''' One dependency of a managed task: Item is the dependency item, Task the managed task it
    ''' points to, or Nothing when that task is not in the chart.
    ''' </summary>
    Public Class Predecessor

        Friend Sub New(ByVal Elemento As Object, ByVal Attivita As Task)
            Me.Item = Elemento
            Me.Task = Attivita
        End Sub

        Public ReadOnly Property Item As Object

        Public ReadOnly Property Task As Task

    End Class

    ''' <summary>
    ''' Working time, asked day by day of the function given to the constructor: it returns the
    ''' day's working intervals, or Nothing for a day with no working time.
    ''' </summary>
    Public Class Schedule

        Private ReadOnly _OrarioLavorativo As Func(Of Date, TimeIntervalCollection)

        ''' <summary>
        ''' The name labels the schedule in the real library; the stand-in shows it nowhere.
        ''' </summary>
        Public Sub New(ByVal Nome As String, ByVal OrarioLavorativo As Func(Of Date, TimeIntervalCollection))
            _OrarioLavorativo = OrarioLavorativo
        End Sub

        ''' <summary>
        ''' The first working moment at or after Data: Data itself when it falls inside a working
        ''' interval, else the start of the next one. Each day is asked with its midnight; days with
        ''' no working time are skipped until one has some.
        ''' </summary>
        Public Function GetNextWorkTime(ByVal Data As Date) As Date
            Dim Giorno As Date = Data.Date
            Do
                Dim Intervalli As TimeIntervalCollection = _OrarioLavorativo(Giorno)
                If Intervalli IsNot Nothing Then
                    For Each Intervallo As TimeInterval In Intervalli.OrderBy(Function(i) i.Start)
                        If Data < Intervallo.Finish Then
                            If Data > Intervallo.Start Then Return Data
                            Return Intervallo.Start
                        End If
                    Next
                End If
                Giorno = Giorno.AddDays(1)
            Loop
        End Function

    End Class

    Public Class TimeIntervalCollection
        Inherits Collection(Of TimeInterval)
    End Class

    ''' <summary>
    ''' A stretch of working time from Start (included) to Finish (excluded).
    ''' </summary>
    Public Class TimeInterval

        Public Sub New(ByVal Inizio As Date, ByVal Fine As Date)
            Me.Start = Inizio
            Me.Finish = Fine
        End Sub

        Public ReadOnly Property Start As Date

        Public ReadOnly Property Finish As Date

    End Class

End Namespace
