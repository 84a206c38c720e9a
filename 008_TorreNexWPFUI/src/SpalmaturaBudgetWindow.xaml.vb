' Dialog that spreads the planned cost of one activity across consecutive months as Budget rows,
' with matching NonOrdinato rows derived from a K value, at either subitem1 or subitem2 level. The
' constructor stores the caller's dataset, the start month and the IDs. The Loaded handler loads
' the activity with its project and existing rows, and shows the remaining budget. btnOK_Click
' validates the inputs and computes one value per month in absolute, percentage or work-schedule
' mode, replacing any row already on that month. It then saves and, on success, reloads the
' caller's budget tables before closing with DialogResult True.
Imports System.ComponentModel
Imports System.Windows
Imports TorreNex.Business
Imports TorreNex.Parameters

Public Class SpalmaturaBudgetWindow

#Region " Private variables "
    ''' <summary>
    ''' Start of the period: it is shown in txtPeriodo as month and year, and btnOK_Click reads it
    ''' back from that text rather than from this field.
    ''' </summary>
    Private _Data As Date
    Private _IDSubitem1 As Integer
    ''' <summary>
    ''' Zero means the window works on the subitem1 in _IDSubitem1; any other value selects subitem2
    ''' level and decides which loader, rows and IDs every method below uses.
    ''' </summary>
    Private _IDSubitem2 As Integer
    ''' <summary>
    ''' Created only in the Loaded handler, so btnOK_Click and CalcolaNonLavorativiIntervallo need
    ''' the window to have loaded first; they read the Item, Subitem and Progetto tables through row
    ''' 0, so the load must return at least one row for each.
    ''' </summary>
    Private _sysSpalmaturaBudget As SpalmaturaBudgetBusiness

    ''' <summary>
    ''' Caller's dataset; only its Budget and NonOrdinato tables are rewritten, and only after a
    ''' successful save.
    ''' </summary>
    Private _dsLavoriFinanzioario As Data.LavoriFinanziarioDataSet
#End Region

#Region " Private methods "
    ''' <summary>
    ''' Counts the holiday rows of the activity's project whose date falls between DataInizio and
    ''' DataFine, both ends included; callers subtract the count from a calendar-day count to get
    ''' working days. The holidays are loaded again on every call, using the project ID of the first
    ''' Item row.
    ''' </summary>
    Private Function CalcolaNonLavorativiIntervallo(DataInizio As Date, DataFine As Date) As Integer
        Dim sysFestivi As Business.FestiviBusiness 'variabile per caricamento festivi

        'Carico il business dei festivi
        sysFestivi = New FestiviBusiness(New FestiviLoadByIDProgettoDatasetParameter(_sysSpalmaturaBudget.Data.TypedTables.Item.TypedRows(0).TypedItems.IDProgetto))
        sysFestivi.Fill(Framework.Business.BusinessLoadEnum.Standard, "", True, 0)

        ' The bounds keep only the date parts, formatted month first as DataTable expression date
        ' literals expect, so a holiday stored at midnight on the last day still counts.
        Return sysFestivi.Data.TypedTables.Festivo.Select(sysFestivi.Data.TypedTables.Festivo.TypedColumns.Data.ColumnName & ">=#" & DataInizio.ToString("MM/dd/yyyy") & "# AND " & sysFestivi.Data.TypedTables.Festivo.TypedColumns.Data.ColumnName & "<=#" & DataFine.ToString("MM/dd/yyyy") & "#").Length
    End Function
#End Region

#Region " Events methods "
    Private Sub SpalmaturaBudgetWindow_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        'Carica subitem indicato
        If _IDSubitem2 = 0 Then
            _sysSpalmaturaBudget = New SpalmaturaBudgetBusiness(New SpalmaturaBudgetLoadByIDSubitem1DatasetParameter(_IDSubitem1))
        Else
            _sysSpalmaturaBudget = New SpalmaturaBudgetBusiness(New SpalmaturaBudgetLoadByIDSubitem2DatasetParameter(_IDSubitem2))
        End If
        ' Every value read below comes from the tables this Fill loads, so it must run first.
        _sysSpalmaturaBudget.Fill(Framework.Business.BusinessLoadEnum.Standard, "", True, 0)

        'Definisce attività
        txtAttivita.Text = "[" & _sysSpalmaturaBudget.Data.TypedTables.Item.TypedRows(0).TypedItems.Codice & If(_sysSpalmaturaBudget.Data.TypedTables.Item.TypedRows(0).IsNull.CodiceCliente, "", " - " & _sysSpalmaturaBudget.Data.TypedTables.Item.TypedRows(0).TypedItems.CodiceCliente) & "] " & _sysSpalmaturaBudget.Data.TypedTables.Item.TypedRows(0).TypedItems.Descrizione & vbCrLf & _
                             "   [" & _sysSpalmaturaBudget.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.Codice & If(_sysSpalmaturaBudget.Data.TypedTables.Subitem1.TypedRows(0).IsNull.CodiceCliente, "", " - " & _sysSpalmaturaBudget.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.CodiceCliente) & "] " & _sysSpalmaturaBudget.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.Descrizione
        ' A third, deeper-indented line is added only at subitem2 level; each line reads [Codice -
        ' CodiceCliente] Descrizione, and the client code part is dropped when it is null.
        If _IDSubitem2 <> 0 Then
            txtAttivita.Text &= vbCrLf & _
                             "      [" & _sysSpalmaturaBudget.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.Codice & If(_sysSpalmaturaBudget.Data.TypedTables.Subitem2.TypedRows(0).IsNull.CodiceCliente, "", " - " & _sysSpalmaturaBudget.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.CodiceCliente) & "] " & _sysSpalmaturaBudget.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.Descrizione
        End If
        ' btnOK_Click validates this month-and-year text and parses it back as the start date, so
        ' an edit to this box changes which months are written.
        txtPeriodo.Text = _Data.ToString("MMMM yyyy")

        'Definisce costi
        Dim Speso As Double = 0.0
        If _IDSubitem2 = 0 Then
            txtBudget.Text = _sysSpalmaturaBudget.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.CostoPrevisto.ToString("#,##0.00")
            ' SUM over an empty Budget table returns DBNull, so Speso stays 0 when nothing has
            ' been spread yet; the sum covers every loaded Budget row.
            If Not IsDBNull(_sysSpalmaturaBudget.Data.TypedTables.Budget.Compute("SUM(" & _sysSpalmaturaBudget.Data.TypedTables.Budget.TypedColumns.Valore.ColumnName & ")", "")) Then Speso = CDbl(_sysSpalmaturaBudget.Data.TypedTables.Budget.Compute("SUM(" & _sysSpalmaturaBudget.Data.TypedTables.Budget.TypedColumns.Valore.ColumnName & ")", ""))
            ' Remaining budget is planned cost minus spent, e.g. 10,000 - 2,500 shows 7,500.00;
            ' percentage mode later parses this text back.
            txtResto.Text = (_sysSpalmaturaBudget.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.CostoPrevisto - Speso).ToString("#,##0.00")
        Else
            txtBudget.Text = _sysSpalmaturaBudget.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.CostoPrevisto.ToString("#,##0.00")
            ' Same as the subitem1 branch, but it reads the planned cost from the subitem2 row.
            If Not IsDBNull(_sysSpalmaturaBudget.Data.TypedTables.Budget.Compute("SUM(" & _sysSpalmaturaBudget.Data.TypedTables.Budget.TypedColumns.Valore.ColumnName & ")", "")) Then Speso = CDbl(_sysSpalmaturaBudget.Data.TypedTables.Budget.Compute("SUM(" & _sysSpalmaturaBudget.Data.TypedTables.Budget.TypedColumns.Valore.ColumnName & ")", ""))
            txtResto.Text = (_sysSpalmaturaBudget.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.CostoPrevisto - Speso).ToString("#,##0.00")
        End If
    End Sub

    Private Sub optValoreAssoluto_Checked(sender As Object, e As RoutedEventArgs)
        ' Checked can be raised while the XAML is still loading, before the text boxes exist,
        ' hence the null test.
        If Not IsNothing(txtValoreAssoluto) AndAlso Not IsNothing(txtValorePercentuale) Then
            txtValoreAssoluto.IsEnabled = optValoreAssoluto.IsChecked
            txtValorePercentuale.IsEnabled = optValorePercentuale.IsChecked
            ' Both boxes are cleared on every switch, so a value typed under the other option is
            ' never used.
            txtValoreAssoluto.Text = ""
            txtValorePercentuale.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Validation stops at the first failing check, in the order period, absolute value,
    ''' percentage, schedule dates, months; nothing is changed until all of them pass.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As RoutedEventArgs)
        Dim GiorniLavorativi As Integer
        Dim GiorniLavorativiSpalmare As Integer

        'Controlli
        If Not IsDate(txtPeriodo.Text.Trim) Then
            MessageBox.Show("Il 'Periodo' specificato non è valido:" & vbCrLf & _
                            "impossibile completare l'operazione", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            txtPeriodo.Focus()
            Exit Sub
        ElseIf optValoreAssoluto.IsChecked AndAlso (txtValoreAssoluto.Text.Trim = "" OrElse Not IsNumeric(txtValoreAssoluto.Text.Trim)) Then
            MessageBox.Show("Il 'Valore assoluto' specificato non è valido:" & vbCrLf & _
                            "impossibile completare l'operazione", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            txtValoreAssoluto.Focus()
            Exit Sub
        ElseIf optValorePercentuale.IsChecked AndAlso (txtValorePercentuale.Text.Trim = "" OrElse Not IsNumeric(txtValorePercentuale.Text.Trim)) Then
            MessageBox.Show("Il 'Valore percentuale' specificato non è valido:" & vbCrLf & _
                            "impossibile completare l'operazione", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            txtValorePercentuale.Focus()
            Exit Sub
        ElseIf optValoreDaProgrammaLavori.IsChecked AndAlso _
          (_IDSubitem2 = 0 AndAlso (_sysSpalmaturaBudget.Data.TypedTables.Subitem1.TypedRows(0).IsNull.DataInizio OrElse _sysSpalmaturaBudget.Data.TypedTables.Subitem1.TypedRows(0).IsNull.DataFine) OrElse _
          (_IDSubitem2 <> 0 AndAlso (_sysSpalmaturaBudget.Data.TypedTables.Subitem2.TypedRows(0).IsNull.DataInizio OrElse _sysSpalmaturaBudget.Data.TypedTables.Subitem2.TypedRows(0).IsNull.DataFine))) Then
            ' Schedule mode needs both DataInizio and DataFine on the selected subitem row; a null
            ' on either blocks the operation.
            MessageBox.Show("Questa attività non è stata pianificata nel programma lavori:" & vbCrLf & _
                            "impossibile completare l'operazione", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            Exit Sub
        ElseIf txtMesi.Text.Trim = "" OrElse Not IsNumeric(txtMesi.Text.Trim) Then
            MessageBox.Show("Il numero di 'mesi' di ripetizione specificato non è valido:" & vbCrLf & _
                            "impossibile completare l'operazione", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            txtMesi.Focus()
            Exit Sub
        End If

        'Determina k di lavoro
        Dim kCalcoloOreStandardLavoro As Double = 0 'Inizializzo a zero affinche al primo passo mi controlla dall'inizio
        ' K comes from the subitem row when set, otherwise from the project row; when both are
        ' null it stays 0, and a stored 0 is treated the same as a missing one.
        If _IDSubitem2 = 0 Then
            If _sysSpalmaturaBudget.Data.TypedTables.Subitem1.TypedRows(0).IsNull.KCalcoloOreStandard Then
                If Not _sysSpalmaturaBudget.Data.TypedTables.Progetto.TypedRows(0).IsNull.KCalcoloOreStandard Then
                    kCalcoloOreStandardLavoro = _sysSpalmaturaBudget.Data.TypedTables.Progetto.TypedRows(0).TypedItems.KCalcoloOreStandard
                End If
            Else
                If Not _sysSpalmaturaBudget.Data.TypedTables.Subitem1.TypedRows(0).IsNull.KCalcoloOreStandard Then
                    kCalcoloOreStandardLavoro = _sysSpalmaturaBudget.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.KCalcoloOreStandard
                End If
            End If
        Else
            If _sysSpalmaturaBudget.Data.TypedTables.Subitem2.TypedRows(0).IsNull.KCalcoloOreStandard Then
                If Not _sysSpalmaturaBudget.Data.TypedTables.Progetto.TypedRows(0).IsNull.KCalcoloOreStandard Then
                    kCalcoloOreStandardLavoro = _sysSpalmaturaBudget.Data.TypedTables.Progetto.TypedRows(0).TypedItems.KCalcoloOreStandard
                End If
            Else
                If Not _sysSpalmaturaBudget.Data.TypedTables.Subitem2.TypedRows(0).IsNull.KCalcoloOreStandard Then
                    kCalcoloOreStandardLavoro = _sysSpalmaturaBudget.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.KCalcoloOreStandard
                End If
            End If
        End If
        ' The NonOrdinato value divides by K, so a zero K needs confirmation; No is the default
        ' answer and leaves before any row is touched.
        If kCalcoloOreStandardLavoro = 0 Then
            If MessageBox.Show("Il valore del K per questo elemento non è valorizzato, e non potrà quindi essere calcolato e spalmato il NOR." & vbCrLf & _
                               "Procedere ugualmente alla spalmatura del budget?", "Conferma", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.No Then Exit Sub
        End If

        'Spalmatura dei costi sui mesi programmati
        For Mese As Integer = 0 To CInt(txtMesi.Text.Trim) - 1
            ' Each month starts at 0, so a month for which the chosen mode yields nothing ends
            ' with its old rows deleted and none added.
            Dim Valore As Double = 0.0
            If optValoreAssoluto.IsChecked Then
                ' Absolute mode writes the same amount to every month.
                Valore = CDbl(txtValoreAssoluto.Text.Trim)
            ElseIf optValorePercentuale.IsChecked Then
                ' Percentage is taken of the remaining budget shown at load, which the loop does
                ' not update, so every month gets the same amount: 10% of 7,500.00 is 750 per
                ' month.
                Valore = CDbl(txtResto.Text.Trim) / 100.0 * CDbl(txtValorePercentuale.Text.Trim)
            ElseIf optValoreDaProgrammaLavori.IsChecked Then
                ' DataInizioIntervallo holds the start of month Mese after the period, and
                ' DataFineIntervallo holds one second before the same day of the following
                ' month. If the period parses to the 1st, this is a calendar month, such as 1
                ' March 00:00 to 31 March 23:59:59.
                Dim DataInizioIntervallo As Date = CDate(txtPeriodo.Text).AddMonths(Mese)
                Dim DataFineIntervallo As Date = CDate(txtPeriodo.Text).AddMonths(Mese + 1).AddDays(-1).AddHours(23).AddMinutes(59).AddSeconds(59)
                If _IDSubitem2 = 0 Then
                    ' Only months that overlap the activity's dates get a value; the interval is
                    ' then clipped to the activity, e.g. an activity from 15 March to 30 April
                    ' gives 15 to 31 March on the March pass.
                    If _sysSpalmaturaBudget.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.DataInizio <= DataFineIntervallo AndAlso _sysSpalmaturaBudget.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.DataFine >= DataInizioIntervallo Then
                        If _sysSpalmaturaBudget.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.DataInizio > DataInizioIntervallo Then DataInizioIntervallo = _sysSpalmaturaBudget.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.DataInizio
                        If _sysSpalmaturaBudget.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.DataFine < DataFineIntervallo Then DataFineIntervallo = _sysSpalmaturaBudget.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.DataFine
                        ' Working days over the whole activity are calendar days, both ends
                        ' included, less holidays. For 1 March to 30 April with 3 holidays, that
                        ' is 61 - 3 = 58. Only the date parts are counted: the Gantt stores
                        ' DataFine at 23:59:59, and the fraction would round the count up a day.
                        GiorniLavorativi = _sysSpalmaturaBudget.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.DataFine.Date.Subtract(_sysSpalmaturaBudget.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.DataInizio.Date).TotalDays + 1 - CalcolaNonLavorativiIntervallo(_sysSpalmaturaBudget.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.DataInizio, _sysSpalmaturaBudget.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.DataFine)
                        GiorniLavorativiSpalmare = DataFineIntervallo.Date.Subtract(DataInizioIntervallo.Date).TotalDays + 1 - CalcolaNonLavorativiIntervallo(DataInizioIntervallo, DataFineIntervallo)
                        Dim CostoPrevisto As Double = 0.0
                        If Not _sysSpalmaturaBudget.Data.TypedTables.Subitem1.TypedRows(0).IsNull.CostoPrevisto Then CostoPrevisto = _sysSpalmaturaBudget.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.CostoPrevisto
                        ' A clipped interval made only of holidays gives 0 days and a value of 0.
                        If GiorniLavorativiSpalmare = 0 Then
                            Valore = 0
                        Else
                            ' Cost is shared in proportion to working days: with no holidays,
                            ' 4,700 over 47 days (15 March to 30 April) gives the 17 March days
                            ' 4,700 / 47 * 17 = 1,700.
                            Valore = CostoPrevisto / GiorniLavorativi * GiorniLavorativiSpalmare
                        End If
                    End If
                Else
                    ' Same computation as the subitem1 branch, on the subitem2 row.
                    If _sysSpalmaturaBudget.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.DataInizio <= DataFineIntervallo AndAlso _sysSpalmaturaBudget.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.DataFine >= DataInizioIntervallo Then
                        If _sysSpalmaturaBudget.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.DataInizio > DataInizioIntervallo Then DataInizioIntervallo = _sysSpalmaturaBudget.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.DataInizio
                        If _sysSpalmaturaBudget.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.DataFine < DataFineIntervallo Then DataFineIntervallo = _sysSpalmaturaBudget.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.DataFine
                        GiorniLavorativi = _sysSpalmaturaBudget.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.DataFine.Date.Subtract(_sysSpalmaturaBudget.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.DataInizio.Date).TotalDays + 1 - CalcolaNonLavorativiIntervallo(_sysSpalmaturaBudget.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.DataInizio, _sysSpalmaturaBudget.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.DataFine)
                        GiorniLavorativiSpalmare = DataFineIntervallo.Date.Subtract(DataInizioIntervallo.Date).TotalDays + 1 - CalcolaNonLavorativiIntervallo(DataInizioIntervallo, DataFineIntervallo)
                        Dim CostoPrevisto As Double = 0.0
                        If Not _sysSpalmaturaBudget.Data.TypedTables.Subitem2.TypedRows(0).IsNull.CostoPrevisto Then CostoPrevisto = _sysSpalmaturaBudget.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.CostoPrevisto
                        If GiorniLavorativiSpalmare = 0 Then
                            Valore = 0
                        Else
                            Valore = CostoPrevisto / GiorniLavorativi * GiorniLavorativiSpalmare
                        End If
                    End If
                End If
            End If

            'Elimina il costo (eventualmente) già esistente per lo stesso periodo
            For Each rBudget As Data.BudgetTypedRow In _sysSpalmaturaBudget.Data.TypedTables.Budget.Rows
                ' Deleted rows are skipped because reading their fields throws; the match is on
                ' the month's start date, the same value the new row gets as Giorno.
                If rBudget.RowState <> DataRowState.Deleted AndAlso rBudget.TypedItems.Giorno = CDate(txtPeriodo.Text).AddMonths(Mese) Then
                    rBudget.Delete()
                    ' Leaving right after Delete matters: deleting a row added in this session
                    ' removes it from Rows, and going on with For Each over the changed collection
                    ' would throw. Only the first match per month is removed.
                    Exit For
                End If
            Next

            'Aggiunge il costo
            If Valore > 0 Then
                ' Rows are added only for a positive value.
                Dim rBudget As Data.BudgetTypedRow = _sysSpalmaturaBudget.Data.TypedTables.Budget.NewRow
                With rBudget
                    .BeginEdit()
                    .TypedItems.Giorno = CDate(txtPeriodo.Text).AddMonths(Mese)
                    ' At subitem2 level the row also carries the parent subitem1 ID taken from the
                    ' loaded subitem2 row; at subitem1 level IDSubitem2 is set to null.
                    If _IDSubitem2 = 0 Then
                        .TypedItems.IDSubitem1 = _IDSubitem1
                        .SetNull.IDSubitem2()
                    Else
                        .TypedItems.IDSubitem1 = _sysSpalmaturaBudget.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.IDSubitem1
                        .TypedItems.IDSubitem2 = _IDSubitem2
                    End If
                    .TypedItems.Valore = Valore
                    .EndEdit()
                End With
                _sysSpalmaturaBudget.Data.TypedTables.Budget.Rows.Add(rBudget)
            End If

            'Elimina il kOreStandard (eventualmente) già esistente per lo stesso periodo
            For Each rNonOrdinato As Data.NonOrdinatoTypedRow In _sysSpalmaturaBudget.Data.TypedTables.NonOrdinato.Rows
                ' Same replacement rule as for Budget: the month's NonOrdinato row is removed even
                ' when no new one follows, as when K is 0.
                If rNonOrdinato.RowState <> DataRowState.Deleted AndAlso rNonOrdinato.TypedItems.Giorno = CDate(txtPeriodo.Text).AddMonths(Mese) Then
                    rNonOrdinato.Delete()
                    Exit For
                End If
            Next

            'Aggiunge il kOreStandard
            If Valore > 0 AndAlso kCalcoloOreStandardLavoro <> 0 Then
                Dim rNonOrdinato As Data.NonOrdinatoTypedRow = _sysSpalmaturaBudget.Data.TypedTables.NonOrdinato.NewRow
                With rNonOrdinato
                    .BeginEdit()
                    .TypedItems.Giorno = CDate(txtPeriodo.Text).AddMonths(Mese)
                    If _IDSubitem2 = 0 Then
                        .TypedItems.IDSubitem1 = _IDSubitem1
                        .SetNull.IDSubitem2()
                    Else
                        .TypedItems.IDSubitem1 = _sysSpalmaturaBudget.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.IDSubitem1
                        .TypedItems.IDSubitem2 = _IDSubitem2
                    End If
                    ' Value divided by K, e.g. 1,700 / 42.5 gives 40.
                    .TypedItems.Valore = Valore / kCalcoloOreStandardLavoro
                    .EndEdit()
                End With
                _sysSpalmaturaBudget.Data.TypedTables.NonOrdinato.Rows.Add(rNonOrdinato)
            End If
        Next

        'Aggiorna i cambiamenti
        If _sysSpalmaturaBudget.Update(Framework.Business.BusinessLoadEnum.Standard, "") Then
            'Aggiorna dati collegati sulla filiera
            _dsLavoriFinanzioario.TypedTables.Budget.Clear()
            _dsLavoriFinanzioario.TypedTables.NonOrdinato.Clear()

            ' The caller's two tables were just cleared; this business object is given the
            ' caller's dataset as its Data before Fill, so the reload by project ID fills the
            ' caller's tables.
            Dim sysLavoriFinanziario As New LavoriFinanziarioBusiness(New LavoriFinanziarioReloadBudgetAndNonOrdinatoByIDProgettoDatasetParameter(_dsLavoriFinanzioario.TypedTables.Progetto.TypedRows(0).TypedItems.IDProgetto))
            sysLavoriFinanziario.Data = _dsLavoriFinanzioario
            sysLavoriFinanziario.Fill(Framework.Business.BusinessLoadEnum.Standard, "", True, 0)

            'Uscita dalla finestra di spalmatura dei costi
            Me.DialogResult = True
            Me.Close()
        Else
            'Errore durante l'aggiornamento dati
            MessageBox.Show("Errore durante l'aggiornamento dati nel database:" & vbCr & _
                            _sysSpalmaturaBudget.DBException.Message & vbCr & _
                            _sysSpalmaturaBudget.DBException.Source & vbCr, "Errore", MessageBoxButton.OK, MessageBoxImage.Error)
        End If
    End Sub

    Private Sub btnAnnulla_Click(sender As Object, e As RoutedEventArgs)
        ' Nothing has been changed or saved at this point, since every edit happens in
        ' btnOK_Click.
        Me.DialogResult = False
        Me.Close()
    End Sub
#End Region

#Region " Public properties "
    ''' <summary>
    ''' Returns the dataset passed to the constructor, which holds the reloaded budget tables after
    ''' a successful save.
    ''' </summary>
    Public ReadOnly Property dsLavoriFinanzioario() As Data.LavoriFinanziarioDataSet
        Get
            Return Me._dsLavoriFinanzioario
        End Get
    End Property
#End Region

#Region " Constructors "
    Public Sub New(ByVal dsLavoriFinanzioario As Data.LavoriFinanziarioDataSet, ByVal Data As Date, ByVal IDSubitem1 As Integer, Optional ByVal IDSubitem2 As Integer = 0)
        ' Chiamata necessaria per la finestra di progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        _dsLavoriFinanzioario = dsLavoriFinanzioario

        _Data = Data
        _IDSubitem1 = IDSubitem1
        ' IDSubitem2 defaults to 0, which selects subitem1 level.
        _IDSubitem2 = IDSubitem2
    End Sub
#End Region

    Private Sub RadioButton1_Checked(sender As Object, e As RoutedEventArgs)

    End Sub

    Private Sub optValoreDaProgrammaLavori_Checked(sender As Object, e As RoutedEventArgs)

    End Sub
End Class
