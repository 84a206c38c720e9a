' A WPF dialog for marking a project's non-working days on a calendar, editing the Festivo table
' of a shared ProgettoBusiness dataset. On load the calendar is limited to the project span, and
' each Festivo row becomes a one-day blackout. Double-clicking a day inside that span toggles both
' its blackout and its Festivo row, so the two stay in step. The recurrence dialog edits the same
' business object, and the blackouts are then rebuilt from the table.
Imports TorreNex.Business
Imports System.Windows
Imports System.Windows.Controls
Imports TorreNex.Data
Imports System.Windows.Shapes
Imports System.Windows.Input

Public Class CalendarioWindow

#Region "Members"
    Private _Dati As ProgettoBusiness
    Private _DatasetAnnullamento As ProgettoDataSet

    ''' <summary>
    ''' Both bounds keep the default Date value when the matching project column is null; they hold
    ''' dates without a time, so range checks compare whole days.
    ''' </summary>
    Private _DataInizioProgetto As Date
    Private _DataFineProgetto As Date

#End Region

#Region "Costruttore"
    ''' <summary>
    ''' Works on the caller's business object, so the holidays marked here go into its dataset; the
    ''' copy taken now is what Annulla puts back. The project runs from InizioLavori to Consegna of
    ''' the first Progetto row, the bounds the Gantt gives its timeline.
    ''' </summary>
    Public Sub New(ByVal Dati As ProgettoBusiness)
        InitializeComponent()
        _Dati = Dati
        _DatasetAnnullamento = CType(_Dati.Data.Copy(), ProgettoDataSet)
        ' Assumes the dataset already holds at least one Progetto row.
        Dim MyProgetto As ProgettoTypedRow = _Dati.Data.TypedTables.Progetto.TypedRows(0)
        If Not MyProgetto.IsNull.InizioLavori Then _DataInizioProgetto = MyProgetto.TypedItems.InizioLavori.Date
        If Not MyProgetto.IsNull.Consegna Then _DataFineProgetto = MyProgetto.TypedItems.Consegna.Date
    End Sub
#End Region

#Region "Calendario"

    Private Sub AggiornaCalendario()
        ' Cleared first so a rebuild after the recurrence dialog neither duplicates days nor keeps
        ' days that were removed.
        Calendar1.BlackoutDates.Clear()

        ' An empty filter and sort with CurrentRows returns every row not marked deleted, so days
        ' deleted here but not yet saved are left out.
        Dim festivi = _Dati.Data.TypedTables.Festivo.Select("", "", DataViewRowState.CurrentRows)
        For Each festivo As FestivoTypedRow In festivi
            Dim newRange As CalendarDateRange = New CalendarDateRange()
            newRange.End = festivo.TypedItems.Data
            newRange.Start = festivo.TypedItems.Data

            Calendar1.BlackoutDates.Add(newRange)
        Next
    End Sub

    Private Sub GiorniFestiviWindow_Loaded(sender As Object, e As RoutedEventArgs)
        Calendar1.SelectionMode = CalendarSelectionMode.MultipleRange

        Calendar1.DisplayDateStart = _DataInizioProgetto
        Calendar1.DisplayDateEnd = _DataFineProgetto

        AggiornaCalendario()
    End Sub

    Private Sub Calendar1_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles Calendar1.MouseDoubleClick

        Dim p = TryCast(e.OriginalSource, Path)

        If p IsNot Nothing Then
            Dim data As Date = CType(p.DataContext, Date)

            ' Example: with a project from 01/03 to 31/03, 15/03 toggles and 02/04 only shows the
            ' message.
            If _DataInizioProgetto <= data And data <= _DataFineProgetto Then
                Dim range As CalendarDateRange = Nothing

                ' Finds the blackout whose Start..End holds the clicked day; the ranges added here
                ' span one day.
                For Each x As CalendarDateRange In Calendar1.BlackoutDates.ToList()
                    Dim rangeDate As Date = x.Start
                    If (rangeDate.Date <= data And data <= x.End.Date) Then
                        range = x
                        Exit For
                    End If
                Next

                If range IsNot Nothing Then
                    Calendar1.BlackoutDates.Remove(range)

                    ' DataTable expression dates sit between # signs and are read month first;
                    ' only the first match is deleted, which drops it from CurrentRows until
                    ' Update.
                    Dim festivi = CType(_Dati.Data.TypedTables.Festivo.Select("Data=#" + data.ToString("MM/dd/yyyy") + "#"), FestivoTypedRow())
                    If festivi.Length > 0 Then
                        festivi(0).Delete()
                    End If

                Else
                    Calendar1.BlackoutDates.Add(New CalendarDateRange(data))
                    ' The new holiday is tied to the same single project row the window reads its
                    ' dates from.
                    Dim idProgetto = _Dati.Data.TypedTables.Progetto.TypedRows(0).TypedItems.IDProgetto
                    Dim newRow As FestivoTypedRow = _Dati.Data.TypedTables.Festivo.NewRow()
                    newRow.TypedItems.Data = data.Date
                    newRow.TypedItems.IDProgetto = idProgetto
                    _Dati.Data.TypedTables.Festivo.Rows.Add(newRow)
                End If

            Else
                MessageBox.Show(String.Format("La data deve essere compresa fra la data inizio progetto ({0:dd/MM/yyyy}) e la data fine ({1:dd/MM/yyyy}).", _DataInizioProgetto, _DataFineProgetto))
            End If
        End If
    End Sub
#End Region

#Region "Event Handlers"
    Private Sub btnRicorrenza_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Dim ricWin = New ModificaFestiviWindow(_Dati)
        ' ShowDialog returns a nullable Boolean; a closed or cancelled dialog counts as False and
        ' the calendar is left as it was.
        If ricWin.ShowDialog() Then
            AggiornaCalendario()
        End If
        ricWin = Nothing
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' On failure DBException carries the error and the window stays open, so the user can
        ' retry or cancel.
        If _Dati.Update() Then
            DialogResult = True
            Close()
        Else
            MessageBox.Show("Errore durante l'aggiornamento dati nel database:" & ControlChars.Cr & _Dati.DBException.Message & ControlChars.Cr & _Dati.DBException.Source & ControlChars.Cr, "Errore", MessageBoxButton.OK, MessageBoxImage.Error)
        End If
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        _Dati.Data = _DatasetAnnullamento
        DialogResult = False
        Close()
    End Sub
#End Region

End Class
