Imports System.Windows
Imports TorreNex.Business
Imports TorreNex.Data

''' <summary>
''' Logica di interazione per CalcoloDurataAttivitaWindow.xaml: works out a task's start and
''' finish from a start date and a number of working days, skipping the project's holidays.
''' </summary>
Partial Public Class CalcoloDurataAttivitaWindow
    Inherits System.Windows.Window

    Private _DataInizio As Date
    Private _DataFine As Date
    Private _sysProgetto As ProgettoBusiness
    Private _Task As CustomTaskItem

    ''' <summary>
    ''' The project's holidays, date parts only, taken from the Festivo rows of the project's
    ''' dataset as CalendarioWindow shows them.
    ''' </summary>
    Private _Festivi As New HashSet(Of Date)

    ''' <summary>
    ''' DataInizio is the start proposed to the user; Task is the task being edited, whose own
    ''' dates give the working days proposed and whose bounds limit the result.
    ''' </summary>
    Sub New(ByVal DataInizio As Date, ByVal sysProgetto As ProgettoBusiness, ByVal Task As CustomTaskItem)

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        _DataInizio = DataInizio.Date
        _sysProgetto = sysProgetto
        _Task = Task

        ' CurrentRows leaves out holidays removed in this session.
        For Each festivo As FestivoTypedRow In _sysProgetto.Data.TypedTables.Festivo.Select("", "", DataViewRowState.CurrentRows)
            _Festivi.Add(festivo.TypedItems.Data.Date)
        Next

    End Sub

#Region "Calcolo"
    ''' <summary>
    ''' Working days from Inizio to Fine, both days included.
    ''' </summary>
    Private Function ContaGiorniLavorativi(ByVal Inizio As Date, ByVal Fine As Date) As Integer
        Dim Giorni As Integer = 0
        Dim Giorno As Date = Inizio.Date
        Do While Giorno <= Fine.Date
            If Not _Festivi.Contains(Giorno) Then Giorni += 1
            Giorno = Giorno.AddDays(1)
        Loop
        Return Giorni
    End Function

    ''' <summary>
    ''' A start on a holiday moves to the next working day, as the Gantt does on loading; the
    ''' finish is the day on which the last of GiorniLavorativi working days falls. Only Festivo
    ''' days are non-working, as in the Gantt's schedule: a Monday start with 5 working days and
    ''' that Wednesday a holiday ends on the Saturday.
    ''' </summary>
    Private Sub CalcolaDate(ByVal Inizio As Date, ByVal GiorniLavorativi As Integer)
        Dim Giorno As Date = Inizio.Date
        Do While _Festivi.Contains(Giorno)
            Giorno = Giorno.AddDays(1)
        Loop
        _DataInizio = Giorno

        Dim Contati As Integer = 1
        Do While Contati < GiorniLavorativi
            Giorno = Giorno.AddDays(1)
            If Not _Festivi.Contains(Giorno) Then Contati += 1
        Loop
        _DataFine = Giorno
    End Sub
#End Region

#Region "Eventi"
    Private Sub CalcoloDurataAttivitaWindow_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' The calendar opens only over the range the task allows for its start, as in TaskWindow.
        dtDataInizio.DisplayDateStart = _Task.MinStart
        dtDataInizio.DisplayDateEnd = _Task.MaxStart
        dtDataInizio.SelectedDate = _DataInizio
        txtGiorniLavorativi.Text = Math.Max(1, ContaGiorniLavorativi(_Task.Start, _Task.Finish)).ToString()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim GiorniLavorativi As Integer
        If Not dtDataInizio.SelectedDate.HasValue Then
            MessageBox.Show("Il valore del campo 'DATA INIZIO' non è una data valida:" & vbCrLf & _
                            "impossibile calcolare.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            dtDataInizio.Focus()
        ElseIf Not Integer.TryParse(txtGiorniLavorativi.Text.Trim(), GiorniLavorativi) OrElse GiorniLavorativi < 1 Then
            MessageBox.Show("Il valore del campo 'GIORNI LAVORATIVI' deve essere un numero intero maggiore di zero:" & vbCrLf & _
                            "impossibile calcolare.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            txtGiorniLavorativi.Focus()
        Else
            CalcolaDate(dtDataInizio.SelectedDate.Value, GiorniLavorativi)
            ' The task must still end within the project.
            If _DataFine > _Task.MaxFinish Then
                MessageBox.Show(String.Format("La data fine calcolata ({0:dd/MM/yyyy}) supera la fine del progetto:" & vbCrLf & _
                                              "impossibile calcolare.", _DataFine), "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
                txtGiorniLavorativi.Focus()
            Else
                Me.DialogResult = True
                Me.Close()
            End If
        End If
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Me.DialogResult = False
        Me.Close()
    End Sub
#End Region

#Region "Proprietà"
    ''' <summary>
    ''' The computed start, always a working day; read by the caller after ShowDialog returns True.
    ''' </summary>
    Public ReadOnly Property DataInizio As Date
        Get
            Return _DataInizio
        End Get
    End Property

    ''' <summary>
    ''' The computed finish, the day of the last working day.
    ''' </summary>
    Public ReadOnly Property DataFine As Date
        Get
            Return _DataFine
        End Get
    End Property
#End Region
End Class
