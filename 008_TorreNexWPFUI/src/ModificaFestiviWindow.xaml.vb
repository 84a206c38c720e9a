' A WPF dialog that generates a series of dates within the project span and marks them as
' holidays, or clears them back to working days, in the calendar's shared dataset. The constructor
' takes an undo snapshot and reads the project bounds, and Loaded limits both date pickers to
' those bounds. OK checks the chosen dates, then AggiornaDati builds candidate rows and adds or
' deletes Festivo rows before Update saves them. Annulla puts the snapshot back. The radio
' handlers only switch the options tab and enable either the end date or the occurrence count.
Imports TorreNex.Data
Imports TorreNex.Business
Imports System.Windows
Imports System.Windows.Controls.Primitives
Partial Public Class ModificaFestiviWindow

    Private _Dati As ProgettoBusiness
    Private _DatasetAnnullamento As ProgettoDataSet
    ''' <summary>
    ''' Each bound keeps the Date default when its column is null, and every range check below
    ''' compares against these two fields.
    ''' </summary>
    Private _DataInizioProgetto As Date
    Private _DataFineProgetto As Date

    ''' <summary>
    ''' Works on the calendar's business object, so the generated holidays go into its dataset; the
    ''' copy taken now is what Annulla puts back. The project runs from InizioLavori to Consegna of
    ''' the first Progetto row, as in CalendarioWindow.
    ''' </summary>
    Public Sub New(ByVal Dati As ProgettoBusiness)
        InitializeComponent()
        _Dati = Dati
        _DatasetAnnullamento = CType(_Dati.Data.Copy(), ProgettoDataSet)
        Dim MyProgetto As ProgettoTypedRow = _Dati.Data.TypedTables.Progetto.TypedRows(0)
        If Not MyProgetto.IsNull.InizioLavori Then _DataInizioProgetto = MyProgetto.TypedItems.InizioLavori.Date
        If Not MyProgetto.IsNull.Consegna Then _DataFineProgetto = MyProgetto.TypedItems.Consegna.Date
    End Sub

    Private Sub AggiornaDati()
        Dim ListaNuoveDateFestive As New List(Of FestivoTypedRow)
        Dim NuovoFestivo As FestivoTypedRow
        Dim IDProgetto As Integer
        ' Number of days after the start date over which candidates are generated, counted
        ' inclusively from offset 0.
        Dim GiorniRicorrenza As Integer = 0

        IDProgetto = _Dati.Data.TypedTables.Progetto.TypedRows(0).TypedItems.IDProgetto

        If rdFineData.IsChecked = True Then
            ' Example: start 3 Jan and end 10 Jan give 7, so the loops visit offsets 0 to 7,
            ' covering both ends.
            GiorniRicorrenza = dtDataFine.SelectedDate.Value.Date.Subtract(dtDataInizio.SelectedDate.Value.Date).Days
        End If
        If rdFineOccorrenze.IsChecked = True Then
            If rdoGiorno.IsChecked = True Then
                ' Example: 4 occurrences every 3 days give 12, so offsets 0, 3, 6, 9 and 12 are
                ' possible, but the count check stops the loop after the fourth row.
                GiorniRicorrenza = txtNumeroOccorrenze.Value.Value * txtRipetizioneGiorni.Value.Value
            End If

            If rdoSettimana.IsChecked = True Then
                ' The window is one week per occurrence. With 3 occurrences and only Monday
                ' checked, the 22 days visited can hold up to four Mondays, and the count check
                ' keeps three.
                GiorniRicorrenza = txtNumeroOccorrenze.Value.Value * 7
            End If
        End If

        If rdoGiorno.IsChecked = True Then
            Dim i As Integer
            For i = 0 To GiorniRicorrenza Step txtRipetizioneGiorni.Value.Value
                ' NewRow gives a detached row. Only rows later passed to Rows.Add become part of
                ' the table, so unused candidates are simply dropped.
                NuovoFestivo = CType(_Dati.Data.TypedTables.Festivo.NewRow, FestivoTypedRow)
                NuovoFestivo.TypedItems.IDProgetto = IDProgetto
                NuovoFestivo.TypedItems.Data = dtDataInizio.SelectedDate.Value.Date.AddDays(i)

                ListaNuoveDateFestive.Add(NuovoFestivo)

                ' In occurrence mode, stops as soon as the requested count of candidates exists.
                ' In end-date mode, the loop runs to the end of the window.
                If rdFineOccorrenze.IsChecked AndAlso ListaNuoveDateFestive.Count >= txtNumeroOccorrenze.Value.Value Then
                    Exit For
                End If

            Next
        End If


        If rdoSettimana.IsChecked = True Then
            ' If no weekday box is checked, this list stays empty and the weekly mode produces no
            ' candidates.
            Dim ListaGiorniSelezionati As New List(Of DayOfWeek)
            If chkLunedi.IsChecked = True Then
                ListaGiorniSelezionati.Add(DayOfWeek.Monday)
            End If
            If chkMartedi.IsChecked = True Then
                ListaGiorniSelezionati.Add(DayOfWeek.Tuesday)
            End If
            If chkMercoledì.IsChecked = True Then
                ListaGiorniSelezionati.Add(DayOfWeek.Wednesday)
            End If
            If chkGiovedi.IsChecked = True Then
                ListaGiorniSelezionati.Add(DayOfWeek.Thursday)
            End If
            If chkVenerdì.IsChecked = True Then
                ListaGiorniSelezionati.Add(DayOfWeek.Friday)
            End If
            If chkSabato.IsChecked = True Then
                ListaGiorniSelezionati.Add(DayOfWeek.Saturday)
            End If
            If chkDomenica.IsChecked = True Then
                ListaGiorniSelezionati.Add(DayOfWeek.Sunday)
            End If
            Dim i As Integer
            For i = 0 To GiorniRicorrenza
                If ListaGiorniSelezionati.IndexOf(dtDataInizio.SelectedDate.Value.AddDays(i).DayOfWeek) >= 0 Then
                    NuovoFestivo = CType(_Dati.Data.TypedTables.Festivo.NewRow, FestivoTypedRow)
                    NuovoFestivo.TypedItems.IDProgetto = IDProgetto
                    NuovoFestivo.TypedItems.Data = dtDataInizio.SelectedDate.Value.Date.AddDays(i)

                    ListaNuoveDateFestive.Add(NuovoFestivo)

                    If rdFineOccorrenze.IsChecked AndAlso ListaNuoveDateFestive.Count >= txtNumeroOccorrenze.Value.Value Then
                        Exit For
                    End If
                End If
            Next
        End If

        For Each FestivoCorrente As FestivoTypedRow In ListaNuoveDateFestive
            Dim DataCorrente As Date
            DataCorrente = FestivoCorrente.TypedItems.Data
            ' Candidates outside the project span are skipped without any message.
            If _DataInizioProgetto <= DataCorrente And DataCorrente <= _DataFineProgetto Then
                Dim EsitoRicerca As FestivoTypedRow()
                ' DataColumn filter expressions read a date literal between # signs in
                ' month/day/year order. CurrentRows excludes rows already deleted, so a date
                ' removed earlier in this session counts as absent.
                EsitoRicerca = CType(_Dati.Data.TypedTables.Festivo.Select("Data=#" & DataCorrente.ToString("MM/dd/yyyy") & "#", "", DataViewRowState.CurrentRows), FestivoTypedRow())
                ' A date already present is only deleted, when the working-day box is checked. A
                ' missing date is only added, when the non-working box is checked. As a result, no
                ' date is ever added twice.
                If EsitoRicerca.Length > 0 Then
                    If chkTipoLavorativo.IsChecked = True Then
                        EsitoRicerca(0).Delete()
                    End If
                Else
                    If chkTipoNonLavorativo.IsChecked = True Then
                        _Dati.Data.TypedTables.Festivo.Rows.Add(FestivoCorrente)
                    End If
                End If
            End If
        Next

    End Sub

    Private Sub ModificaFestiviWindow_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Restricts what the calendars display to the project span and preselects its two ends as
        ' the default range.
        dtDataInizio.DisplayDateStart = _DataInizioProgetto
        dtDataInizio.DisplayDateEnd = _DataFineProgetto

        dtDataFine.DisplayDateStart = _DataInizioProgetto
        dtDataFine.DisplayDateEnd = _DataFineProgetto

        dtDataInizio.SelectedDate = _DataInizioProgetto
        dtDataFine.SelectedDate = _DataFineProgetto
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        ' The start date is always checked against the project span. The end date is only checked
        ' in end-date mode, because in occurrence mode its picker is disabled and the count
        ' decides the length.
        If _DataInizioProgetto <= dtDataInizio.SelectedDate.Value And dtDataInizio.SelectedDate.Value <= _DataFineProgetto Then
            If rdFineData.IsChecked Then
                If _DataInizioProgetto <= dtDataFine.SelectedDate.Value And dtDataFine.SelectedDate.Value <= _DataFineProgetto Then
                Else
                    MessageBox.Show(String.Format("La data di fine deve essere compresa fra la data inizio progetto ({0:dd/MM/yyyy}) e la data fine ({1:dd/MM/yyyy}).",
                                                  _DataInizioProgetto, _DataFineProgetto))
                    Return
                End If
            End If
            ' The recurrences are applied to the dataset first, so the save below writes them
            ' together with any pending data.
            AggiornaDati()
            ' On failure the dialog stays open, and the error text comes from DBException. The
            ' rows generated by AggiornaDati remain in the dataset until Annulla restores the
            ' snapshot.
            If _Dati.Update(Framework.Business.BusinessLoadEnum.None, "") Then
                Me.DialogResult = True
                Me.Close()
            Else
                MessageBox.Show("Errore durante l'aggiornamento dati nel database:" & ControlChars.Cr _
                                & _Dati.DBException.Message & ControlChars.Cr _
                                & _Dati.DBException.Source & ControlChars.Cr _
                                , "Errore", MessageBoxButton.OK, MessageBoxImage.Error, MessageBoxResult.OK)

            End If
        Else
            MessageBox.Show(String.Format("La data d'inizio deve essere compresa fra la data inizio progetto ({0:dd/MM/yyyy}) e la data fine ({1:dd/MM/yyyy}).",
                                          _DataInizioProgetto, _DataFineProgetto))
        End If
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        ' Swapping in the snapshot discards every row added or deleted while the dialog was open,
        ' including those left by a failed save.
        _Dati.Data = _DatasetAnnullamento
        Me.DialogResult = False
        Me.Close()
    End Sub

    Private Sub rdo_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles rdoGiorno.Checked, rdoSettimana.Checked
        ' Checked can fire while the XAML is still being loaded, before the tab control exists, so
        ' the null check avoids touching it too early.
        If tabOpzioniRicorrenze IsNot Nothing Then
            If sender Is rdoGiorno Then
                tabOpzioniRicorrenze.SelectedIndex = 0
            End If
            If sender Is rdoSettimana Then
                tabOpzioniRicorrenze.SelectedIndex = 1
            End If
        End If
    End Sub

    Private Sub rdFineOccorrenze_Checked(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles rdFineData.Checked, rdFineOccorrenze.Checked
        ' Both end-mode radios share this handler. It reads the current state rather than the
        ' sender, and it null-checks the controls for the same loading-order reason as above.
        If rdFineOccorrenze.IsChecked Then
            If Not IsNothing(txtNumeroOccorrenze) Then
                txtNumeroOccorrenze.IsEnabled = True
            End If
            If Not IsNothing(dtDataFine) Then
                dtDataFine.IsEnabled = False
            End If
        Else
            If Not IsNothing(txtNumeroOccorrenze) Then
                txtNumeroOccorrenze.IsEnabled = False
            End If
            If Not IsNothing(dtDataFine) Then
                dtDataFine.IsEnabled = True
            End If

        End If
    End Sub
End Class
