' Edits one project's three-level work breakdown, held in the Item, Subitem1 and Subitem2 tables
' of a business object that the Loaded handler fills from the database. Three list boxes show the
' levels through DataViews sorted by Ordine. Selecting a row in an upper list reloads the list
' below, filtered by that row's ID, and each reload clears every lower list. Inserts, edits,
' reorders and cascaded deletes change only the in-memory dataset and set _Modificato. Salva
' writes the changes back through Update, and the close, cancel and print paths check _Modificato
' before losing or printing unsaved work.
Imports System.ComponentModel
Imports System.Windows
Imports TorreNex.Data

Public Class StrutturaWindow

    ''' <summary>
    ''' Project whose structure is edited; it goes into the load parameter in the Loaded handler and
    ''' is copied into each new macro-activity row.
    ''' </summary>
    Private _IDProgetto As Integer

    ''' <summary>
    ''' Holds the project's dataset and is shared by every handler, so none of them can work before
    ''' Loaded has created and filled it.
    ''' </summary>
    Private _sysProgetto As TorreNex.Business.ProgettoBusiness

    ''' <summary>
    ''' Set True at the start of the Loaded handler and back to False once the macro list is bound.
    ''' </summary>
    Private _Loading As Boolean

    ''' <summary>
    ''' True while the dataset holds changes that Salva has not yet written; the close, cancel and
    ''' print handlers prompt on it.
    ''' </summary>
    Private _Modificato As Boolean = False
    ''' <summary>
    ''' Becomes True after a successful Salva and is never reset, so a window closed with Annulla
    ''' after a save made from the print path still reports True to its caller.
    ''' </summary>
    Private _DialogResult As Boolean = False

    ''' <summary>
    ''' Only stores the project ID; no data is read until the Loaded event.
    ''' </summary>
    Public Sub New(ByVal IDProgetto As Integer)
        MyBase.New()
        Me.InitializeComponent()

        _IDProgetto = IDProgetto
    End Sub

    ''' <summary>
    ''' Rebinds the macro list to all current Item rows ordered by Ordine and empties both lower
    ''' lists, whose contents belonged to the previous selection. IDItem -1 means no reselection;
    ''' any other value is selected and scrolled into view.
    ''' </summary>
    Private Sub CaricaListaMacroAttivita(Optional ByVal IDItem As Integer = -1)
        Me.lstMacroAttivita.ItemsSource = New DataView(_sysProgetto.Data.TypedTables.Item, _
                                                       "", _
                                                       _sysProgetto.Data.TypedTables.Item.TypedColumns.Ordine.ColumnName, _
                                                       DataViewRowState.CurrentRows)

        ' ItemsSource must be cleared before Items.Clear, because WPF refuses direct changes to
        ' Items while a source is bound.
        Me.lstAttivita.ItemsSource = Nothing
        Me.lstAttivita.Items.Clear()

        Me.lstSubAttivita.ItemsSource = Nothing
        Me.lstSubAttivita.Items.Clear()

        If IDItem <> -1 Then
            Me.lstMacroAttivita.SelectedValue = IDItem
            Me.lstMacroAttivita.ScrollIntoView(Me.lstMacroAttivita.SelectedItem)
        End If
    End Sub

    ''' <summary>
    ''' Shows the Subitem1 rows whose IDItem equals the given parent, ordered by Ordine, and clears
    ''' the sub-activity list. For example IDItem 7 gives the filter "IDItem = 7", built from the
    ''' typed column name. IDSubitem1 -1 leaves nothing selected.
    ''' </summary>
    Private Sub CaricaListaAttivita(ByVal IDItem As Integer, _
                                    Optional ByVal IDSubitem1 As Integer = -1)
        Me.lstAttivita.ItemsSource = New DataView(_sysProgetto.Data.TypedTables.Subitem1, _
                                                  _sysProgetto.Data.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & IDItem.ToString, _
                                                  _sysProgetto.Data.TypedTables.Subitem1.TypedColumns.Ordine.ColumnName, _
                                                  DataViewRowState.CurrentRows)

        Me.lstSubAttivita.ItemsSource = Nothing
        Me.lstSubAttivita.Items.Clear()

        If IDSubitem1 <> -1 Then
            Me.lstAttivita.SelectedValue = IDSubitem1
            Me.lstAttivita.ScrollIntoView(Me.lstAttivita.SelectedItem)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern one level down, with Subitem2 rows filtered by IDSubitem1; there is no lower
    ''' list to clear.
    ''' </summary>
    Private Sub CaricaListaSubAttivita(ByVal IDSubitem1 As Integer, _
                                       Optional ByVal IDSubitem2 As Integer = -1)
        Me.lstSubAttivita.ItemsSource = New DataView(_sysProgetto.Data.TypedTables.Subitem2, _
                                                     _sysProgetto.Data.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & IDSubitem1.ToString, _
                                                     _sysProgetto.Data.TypedTables.Subitem2.TypedColumns.Ordine.ColumnName, _
                                                     DataViewRowState.CurrentRows)

        If IDSubitem2 <> -1 Then
            Me.lstSubAttivita.SelectedValue = IDSubitem2
            Me.lstSubAttivita.ScrollIntoView(Me.lstSubAttivita.SelectedItem)
        End If

    End Sub

    ''' <summary>
    ''' Adds Variazione to the Ordine of the row at position Index in the macro list, reaching the
    ''' typed row through the DataRowView's Row. It changes one value only; callers pair calls to
    ''' swap neighbours or to shift followers after a delete.
    ''' </summary>
    Private Sub CambiaOrdineMacroAttivita(ByVal Index As Integer, _
                                          ByVal Variazione As Integer)
        With DirectCast(Me.lstMacroAttivita.Items(Index).Row, ItemTypedRow).TypedItems
            .Ordine = .Ordine + Variazione
        End With
    End Sub

    ''' <summary>
    ''' Same as CambiaOrdineMacroAttivita, for the activity list.
    ''' </summary>
    Private Sub CambiaOrdineAttivita(ByVal Index As Integer, _
                                     ByVal Variazione As Integer)
        With DirectCast(Me.lstAttivita.Items(Index).Row, TorreNex.Data.Subitem1TypedRow).TypedItems
            .Ordine = .Ordine + Variazione
        End With
    End Sub

    ''' <summary>
    ''' Same as CambiaOrdineMacroAttivita, for the sub-activity list.
    ''' </summary>
    Private Sub CambiaOrdineSubAttivita(ByVal Index As Integer, _
                                        ByVal Variazione As Integer)
        With DirectCast(Me.lstSubAttivita.Items(Index).Row, TorreNex.Data.Subitem2TypedRow).TypedItems
            .Ordine = .Ordine + Variazione
        End With
    End Sub

    ''' <summary>
    ''' Writes all pending dataset changes through Update. On success it clears _Modificato and
    ''' records that a save happened. On failure it shows the DBException message and source and
    ''' returns False, leaving the changes in memory so the user can retry.
    ''' </summary>
    Private Function Salva() As Boolean
        If _sysProgetto.Update Then
            Salva = True
            _Modificato = False
            _DialogResult = True
        Else
            MessageBox.Show("Errore durante l'aggiornamento dati nel database:" & vbCr & _
                            _sysProgetto.DBException.Message & vbCr & _
                            _sysProgetto.DBException.Source & vbCr, _
                            "Errore", MessageBoxButton.OK, MessageBoxImage.Error, MessageBoxResult.OK)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Switches the macro level between editable and read-only. When Abilita is False, its five
    ''' buttons are hidden and emptying the whole structure is disabled. The list is 529 wide beside
    ''' the buttons and widens to 555 to fill the space they leave.
    ''' </summary>
    Private Sub ModificaMacroAttivita(ByVal Abilita As Boolean)
        Me.btnSvuota.IsEnabled = Abilita

        Me.lstMacroAttivita.Width = IIf(Abilita, 529, 555)

        Me.btnNuovaMacroAttivita.Visibility = IIf(Abilita, Visibility.Visible, Visibility.Hidden)
        Me.btnModificaMacroAttivita.Visibility = IIf(Abilita, Visibility.Visible, Visibility.Hidden)
        Me.btnEliminaMacroAttivita.Visibility = IIf(Abilita, Visibility.Visible, Visibility.Hidden)
        Me.btnSuMacroAttivita.Visibility = IIf(Abilita, Visibility.Visible, Visibility.Hidden)
        Me.btnGiuMacroAttivita.Visibility = IIf(Abilita, Visibility.Visible, Visibility.Hidden)
    End Sub

    ''' <summary>
    ''' Deletes a macro-activity with its whole subtree. Each Subitem1 row under it goes first, and
    ''' each of those first deletes its own Subitem2 rows; the Item row goes last, so children are
    ''' always marked before their parent.
    ''' </summary>
    Private Sub EliminaMacroAttivita(ByVal IDItem As Integer)

        ' Select returns an array, so deleting rows inside the loop does not disturb the
        ' iteration.
        For Each R As TorreNex.Data.Subitem1TypedRow In _
            _sysProgetto.Data.TypedTables.Subitem1.Select(_sysProgetto.Data.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & IDItem.ToString)
            EliminaAttivita(R.TypedItems.IDSubitem1)
        Next

        With _sysProgetto.Data.TypedTables.Item.Select(_sysProgetto.Data.TypedTables.Item.TypedColumns.IDItem.ColumnName & " = " & IDItem.ToString)(0)
            ' Skips a row already marked deleted, on which Delete would throw. A row added in this
            ' session and never saved leaves the table at once; a saved row is only marked, and
            ' the next Update removes it from the database.
            If .RowState <> DataRowState.Deleted Then
                .Delete()
            End If
        End With

        _Modificato = True
    End Sub

    ''' <summary>
    ''' Deletes an activity after deleting each sub-activity that refers to it, using the same
    ''' row-state check.
    ''' </summary>
    Private Sub EliminaAttivita(ByVal IDSubitem1 As Integer)

        For Each R As TorreNex.Data.Subitem2TypedRow In _
            _sysProgetto.Data.TypedTables.Subitem2.Select(_sysProgetto.Data.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & IDSubitem1.ToString)
            EliminaSubAttivita(R.TypedItems.IDSubitem2)
        Next

        With _sysProgetto.Data.TypedTables.Subitem1.Select(_sysProgetto.Data.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName & " = " & IDSubitem1.ToString)(0)
            If .RowState <> DataRowState.Deleted Then
                .Delete()
            End If
        End With

        _Modificato = True
    End Sub

    ''' <summary>
    ''' Deletes a single sub-activity row, the leaf of the cascade.
    ''' </summary>
    Private Sub EliminaSubAttivita(ByVal IDSubitem2 As Integer)

        With _sysProgetto.Data.TypedTables.Subitem2.Select(_sysProgetto.Data.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName & " = " & IDSubitem2.ToString)(0)
            If .RowState <> DataRowState.Deleted Then
                .Delete()
            End If
        End With

        _Modificato = True
    End Sub

#Region "Gestione Form"

    ''' <summary>
    ''' Recreates the business object for _IDProgetto and fills it. If loading fails, the error is
    ''' shown and the window closes before any list is bound.
    ''' </summary>
    Private Sub StrutturaWindow_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        _Loading = True
        _Modificato = False
        Try
            _sysProgetto = Nothing
            _sysProgetto _
                = New TorreNex.Business.ProgettoBusiness( _
                        New TorreNex.Parameters.ProgettoLoadByIDProgettoDatasetParameter(_IDProgetto))
            _sysProgetto.Fill(, , True)
        Catch ex As Exception
            MessageBox.Show("Errore durante il caricamento dati dal database:" & vbCr & _
                            ex.Message & vbCr & _
                            ex.Source & vbCr, _
                            "Errore", MessageBoxButton.OK, MessageBoxImage.Error)
            Me.Close()
            Exit Sub
        End Try
        ' Needs at least one Progetto row; the first row's ModificaMacroAttivita flag decides
        ' whether the macro level can be changed.
        ModificaMacroAttivita(_sysProgetto.Data.TypedTables.Progetto.TypedRows(0).TypedItems.ModificaMacroAttivita)
        CaricaListaMacroAttivita()
        _Loading = False
    End Sub

#End Region

    ''' <summary>
    ''' Closes only when the save succeeds. Salva has already cleared _Modificato, so Window_Closing
    ''' does not ask again.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        If Salva() Then
            Me.DialogResult = _DialogResult
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Cancels any close, including the title-bar one, while unsaved changes exist and the user
    ''' answers No, which is also the default button.
    ''' </summary>
    Private Sub Window_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs)
        If _Modificato AndAlso
           MessageBox.Show("Sono state apportate modifiche alla WBS del progetto:" & vbCrLf & _
                           "chiudere senza salvare le modifiche?", _
                           "Conferma", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.No Then

            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Answering No keeps the window open. Otherwise _Modificato is cleared first so the Closing
    ''' handler does not repeat the question, and the dialog result is True only if a save already
    ''' happened.
    ''' </summary>
    Private Sub btnAnnula_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        If _Modificato AndAlso
           MessageBox.Show("Sono state apportate modifiche alla WBS del progetto:" & vbCrLf & _
                           "chiudere senza salvare le modifiche?", _
                           "Conferma", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.No Then
            'Non chiude senza salvare
        Else
            _Modificato = False
            Me.DialogResult = _DialogResult
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Rewrites every Codice from its position. Macro-activities get letters in Ordine order, and
    ''' activities and sub-activities get numbers from 1 within their parent. For example the third
    ''' macro-activity becomes C and its second activity becomes 2. Ordine itself is left unchanged.
    ''' </summary>
    Private Sub btnAggiornaNumerazione_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        If MessageBox.Show("Applicare la rinumerazione predefinita alla WBS del progetto?", _
                           "Conferma", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.Yes Then

            Dim MacroAttivita As New DataView(_sysProgetto.Data.TypedTables.Item, "", _
                                              _sysProgetto.Data.TypedTables.Item.TypedColumns.Ordine.ColumnName, _
                                              DataViewRowState.CurrentRows)
            Dim R As TorreNex.Data.ItemTypedRow
            Dim Attivita As DataView
            Dim S As TorreNex.Data.Subitem1TypedRow
            Dim SubAttivita As DataView
            Dim T As TorreNex.Data.Subitem2TypedRow
            For i As Long = 0 To MacroAttivita.Count - 1
                R = MacroAttivita(i).Row
                R.BeginEdit()
                ' Index 0 gives A and 1 gives B; index 20, the last one allowed by the 21-row cap
                ' on adding, gives U.
                R.TypedItems.Codice = Chr(Asc("A") + i)
                R.EndEdit()

                ' Each parent gets a fresh filtered view, so child numbering restarts at 1 for
                ' every parent.
                Attivita = New DataView(_sysProgetto.Data.TypedTables.Subitem1, _
                                        _sysProgetto.Data.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & R.TypedItems.IDItem, _
                                        _sysProgetto.Data.TypedTables.Subitem1.TypedColumns.Ordine.ColumnName, _
                                        DataViewRowState.CurrentRows)

                For j As Long = 0 To Attivita.Count - 1
                    S = Attivita(j).Row
                    S.BeginEdit()
                    S.TypedItems.Codice = (j + 1).ToString
                    S.EndEdit()

                    SubAttivita = New DataView(_sysProgetto.Data.TypedTables.Subitem2, _
                                               _sysProgetto.Data.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & S.TypedItems.IDSubitem1, _
                                               _sysProgetto.Data.TypedTables.Subitem1.TypedColumns.Ordine.ColumnName, _
                                               DataViewRowState.CurrentRows)

                    For k As Long = 0 To SubAttivita.Count - 1
                        T = SubAttivita(k).Row
                        T.BeginEdit()
                        T.TypedItems.Codice = (k + 1).ToString
                        T.EndEdit()
                    Next
                Next
            Next
            _Modificato = True

            ' Reloads without a selection because codes have changed at every level.
            CaricaListaMacroAttivita()
        End If
    End Sub

    ''' <summary>
    ''' After one confirmation, marks every macro-activity and its subtree deleted; the button is
    ''' enabled only when the macro level is editable.
    ''' </summary>
    Private Sub btnSvuota_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        If MessageBox.Show("Eliminare tutta la WBS del progetto?", _
                           "Conferma", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.Yes Then

            ' Walks backwards because deleting a never-saved row removes it from Rows and shifts
            ' the later indexes; rows only marked deleted stay in Rows and are skipped.
            For i As Long = _sysProgetto.Data.TypedTables.Item.Rows.Count - 1 To 0 Step -1
                If _sysProgetto.Data.TypedTables.Item.Rows(i).RowState <> DataRowState.Deleted Then
                    EliminaMacroAttivita(_sysProgetto.Data.TypedTables.Item.TypedRows(i).TypedItems.IDItem)
                End If
            Next
            _Modificato = True

            CaricaListaMacroAttivita()
        End If
    End Sub

    ''' <summary>
    ''' With unsaved changes the user may save first, and a failed save cancels the print. Answering
    ''' No prints without saving. The report receives the project ID, not the in-memory dataset.
    ''' </summary>
    Private Sub btnStampa_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        If _Modificato AndAlso
           MessageBox.Show("Sono state apportate modifiche alla WBS del progetto:" & vbCrLf & _
                           "salvare le modifiche prima della stampa?", _
                           "Conferma", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.Yes Then
            If Not Salva() Then Exit Sub
        End If

        Dim Rep As New ReportForm(ReportForm.enumReports.Struttura, _sysProgetto.Data.TypedTables.Progetto.TypedRows(0).TypedItems.IDProgetto, Nothing)
        Rep.ShowDialog()
        ' The report form is disposed once its modal display ends.
        Rep.Dispose()
        Rep = Nothing
    End Sub

    ''' <summary>
    ''' Reloads the activities of the selected macro-activity. A cleared selection gives
    ''' SelectedValue Nothing, which converts to 0, so the filter then matches only rows whose
    ''' IDItem is 0.
    ''' </summary>
    Private Sub lstMacroAttivita_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        CaricaListaAttivita(Me.lstMacroAttivita.SelectedValue)
    End Sub

    ''' <summary>
    ''' Same as for the macro list: reloads the sub-activities of the selected activity, and a
    ''' cleared selection filters on 0.
    ''' </summary>
    Private Sub lstAttivita_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        CaricaListaSubAttivita(Me.lstAttivita.SelectedValue)
    End Sub

#Region "Gestione MacroAttività"

    ''' <summary>
    ''' Creates a macro-activity from the detail dialog, allowing at most 21 per project and
    ''' counting only rows not marked deleted. The new Ordine is one more than the last row's in the
    ''' Ordine-sorted list, so the row goes to the end; after Ordine 1, 2 and 5 it gets 6.
    ''' </summary>
    Private Sub btnNuovaMacroAttivita_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        Dim dv As New DataView(_sysProgetto.Data.TypedTables.Item, "", "", DataViewRowState.CurrentRows)
        If dv.Count >= 21 Then
            MessageBox.Show("Impossibile aggiungere la macro-attività: raggiunto il numero massimo di macro-attività per questo progetto.", _
                            "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            Exit Sub
        End If

        Dim f As New DettaglioStrutturaWindow("", "", "Nuova macro-attività")
        If f.ShowDialog Then
            Dim NuovaRiga As TorreNex.Data.ItemTypedRow = DirectCast(_sysProgetto.Data.TypedTables.Item.NewRow(), TorreNex.Data.ItemTypedRow)
            With NuovaRiga
                .BeginEdit()
                .TypedItems.IDProgetto = _IDProgetto
                .TypedItems.Codice = f.Codice
                .TypedItems.CodiceCliente = f.CodiceCliente
                .TypedItems.Descrizione = f.Descrizione
                If Me.lstMacroAttivita.Items.Count = 0 Then
                    .TypedItems.Ordine = 1
                Else
                    .TypedItems.Ordine = DirectCast(Me.lstMacroAttivita.Items(Me.lstMacroAttivita.Items.Count - 1).row, TorreNex.Data.ItemTypedRow).TypedItems.Ordine + 1
                End If
                .EndEdit()

                ' The row joins the table only after EndEdit, with every field already set.
                _sysProgetto.Data.TypedTables.Item.Rows.Add(NuovaRiga)

                _Modificato = True

                ' Rebinds the list and selects the new row by the IDItem it holds once added.
                CaricaListaMacroAttivita(.TypedItems.IDItem)
            End With
        End If
        f = Nothing
    End Sub

    Private Sub btnModificaMacroAttivita_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        ' Returns at once when the button is disabled or hidden, so the macro level stays
        ' read-only after ModificaMacroAttivita hides its buttons.
        If Not btnModificaMacroAttivita.IsEnabled Or Not btnModificaMacroAttivita.Visibility = Visibility.Visible Then Exit Sub

        If Me.lstMacroAttivita.SelectedItems.Count > 0 Then

            Dim Codice As String = ""
            ' Null columns are passed to the dialog as empty strings.
            If Not DirectCast(Me.lstMacroAttivita.SelectedItem.Row, TorreNex.Data.ItemTypedRow).IsNull.Codice Then
                Codice = DirectCast(Me.lstMacroAttivita.SelectedItem.Row, TorreNex.Data.ItemTypedRow).TypedItems.Codice
            End If
            Dim CodiceCliente As String = ""
            If Not DirectCast(Me.lstMacroAttivita.SelectedItem.Row, TorreNex.Data.ItemTypedRow).IsNull.CodiceCliente Then
                CodiceCliente = DirectCast(Me.lstMacroAttivita.SelectedItem.Row, TorreNex.Data.ItemTypedRow).TypedItems.CodiceCliente
            End If
            Dim Descrizione As String = ""
            If Not DirectCast(Me.lstMacroAttivita.SelectedItem.Row, TorreNex.Data.ItemTypedRow).IsNull.Descrizione Then
                Descrizione = DirectCast(Me.lstMacroAttivita.SelectedItem.Row, TorreNex.Data.ItemTypedRow).TypedItems.Descrizione
            End If

            Dim f As New DettaglioStrutturaWindow(Codice, CodiceCliente, Descrizione)
            If f.ShowDialog Then
                With DirectCast(Me.lstMacroAttivita.SelectedItem.Row, TorreNex.Data.ItemTypedRow)
                    .BeginEdit()
                    .TypedItems.Codice = f.Codice
                    .TypedItems.CodiceCliente = f.CodiceCliente
                    .TypedItems.Descrizione = f.Descrizione
                    .EndEdit()
                End With
                _Modificato = True
            End If
            f = Nothing
        Else
            Beep()
        End If

    End Sub

    ''' <summary>
    ''' Both confirmations must be answered Yes. Before the delete, every row after the selected one
    ''' loses 1 from its Ordine, keeping the sequence free of gaps; deleting Ordine 2 from 1 to 4
    ''' leaves 1, 2, 3.
    ''' </summary>
    Private Sub btnEliminaMacroAttivita_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        If Me.lstMacroAttivita.SelectedItems.Count > 0 Then
            If MessageBox.Show("Eliminare la macro-attività selezionata?", _
                               "Conferma", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.Yes AndAlso
               MessageBox.Show("Esistono attività correlate alla macro-attività selezionata: eliminare ugualmente?", _
                               "Conferma", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.Yes Then

                For i As Integer = Me.lstMacroAttivita.SelectedIndex + 1 To Me.lstMacroAttivita.Items.Count - 1
                    CambiaOrdineMacroAttivita(i, -1)
                Next

                EliminaMacroAttivita(DirectCast(Me.lstMacroAttivita.SelectedItem.Row, TorreNex.Data.ItemTypedRow).TypedItems.IDItem)
                _Modificato = True

                CaricaListaMacroAttivita()
            End If
        Else
            Beep()
        End If
    End Sub

    Private Sub btnSuMacroAttivita_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        ' Adds 1 to the Ordine of the row above and subtracts 1 from the selected row's, so Ordine
        ' 2 and 3 become 3 and 2. The first row cannot move up. Reloading with the same IDItem
        ' keeps the row selected at its new place.
        If Me.lstMacroAttivita.SelectedItems.Count > 0 AndAlso Me.lstMacroAttivita.SelectedIndex > 0 Then
            CambiaOrdineMacroAttivita(Me.lstMacroAttivita.SelectedIndex - 1, 1)
            CambiaOrdineMacroAttivita(Me.lstMacroAttivita.SelectedIndex, -1)
            _Modificato = True

            CaricaListaMacroAttivita(Me.lstMacroAttivita.SelectedValue)
        Else
            Beep()
        End If
    End Sub

    Private Sub btnGiuMacroAttivita_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        ' Mirror of the up button: the row below loses 1 and the selected row gains 1. The last
        ' row cannot move down.
        If Me.lstMacroAttivita.SelectedItems.Count > 0 AndAlso Me.lstMacroAttivita.SelectedIndex < Me.lstMacroAttivita.Items.Count - 1 Then
            CambiaOrdineMacroAttivita(Me.lstMacroAttivita.SelectedIndex + 1, -1)
            CambiaOrdineMacroAttivita(Me.lstMacroAttivita.SelectedIndex, 1)
            _Modificato = True

            CaricaListaMacroAttivita(Me.lstMacroAttivita.SelectedValue)
        Else
            Beep()
        End If
    End Sub

#End Region

#Region "Gestione Attività"

    ''' <summary>
    ''' Needs a selected macro-activity as parent. The new activity goes last in that parent's list
    ''' and starts with zero CostoPrevisto, CostoImprevisto and NonOrdinato.
    ''' </summary>
    Private Sub btnNuovaAttivita_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        If Me.lstMacroAttivita.SelectedItems.Count > 0 Then
            Dim f As New DettaglioStrutturaWindow("", "", "Nuova attività")
            If f.ShowDialog Then
                Dim NuovaRiga As TorreNex.Data.Subitem1TypedRow = DirectCast(_sysProgetto.Data.TypedTables.Subitem1.NewRow(), TorreNex.Data.Subitem1TypedRow)
                With NuovaRiga
                    .BeginEdit()
                    .TypedItems.IDItem = Me.lstMacroAttivita.SelectedValue
                    .TypedItems.Codice = f.Codice
                    .TypedItems.CodiceCliente = f.CodiceCliente
                    .TypedItems.Descrizione = f.Descrizione
                    If Me.lstAttivita.Items.Count = 0 Then
                        .TypedItems.Ordine = 1
                    Else
                        .TypedItems.Ordine = DirectCast(Me.lstAttivita.Items(Me.lstAttivita.Items.Count - 1).row, TorreNex.Data.Subitem1TypedRow).TypedItems.Ordine + 1
                    End If
                    .TypedItems.CostoPrevisto = 0
                    .TypedItems.CostoImprevisto = 0
                    .TypedItems.NonOrdinato = 0
                    .EndEdit()

                    _sysProgetto.Data.TypedTables.Subitem1.Rows.Add(NuovaRiga)

                    _Modificato = True

                    ' Reloads the parent's activities and selects the new one.
                    CaricaListaAttivita(Me.lstMacroAttivita.SelectedValue, .TypedItems.IDSubitem1)
                End With
            End If
            f = Nothing
        Else
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the macro-activity edit, applied to the selected activity's Subitem1 row.
    ''' </summary>
    Private Sub btnModificaAttivita_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        If Not btnModificaAttivita.IsEnabled Or Not btnModificaAttivita.Visibility = Visibility.Visible Then Exit Sub

        If Me.lstAttivita.SelectedItems.Count > 0 Then

            Dim Codice As String = ""
            If Not DirectCast(Me.lstAttivita.SelectedItem.Row, TorreNex.Data.Subitem1TypedRow).IsNull.Codice Then
                Codice = DirectCast(Me.lstAttivita.SelectedItem.Row, TorreNex.Data.Subitem1TypedRow).TypedItems.Codice
            End If
            Dim CodiceCliente As String = ""
            If Not DirectCast(Me.lstAttivita.SelectedItem.Row, TorreNex.Data.Subitem1TypedRow).IsNull.CodiceCliente Then
                CodiceCliente = DirectCast(Me.lstAttivita.SelectedItem.Row, TorreNex.Data.Subitem1TypedRow).TypedItems.CodiceCliente
            End If
            Dim Descrizione As String = ""
            If Not DirectCast(Me.lstAttivita.SelectedItem.Row, TorreNex.Data.Subitem1TypedRow).IsNull.Descrizione Then
                Descrizione = DirectCast(Me.lstAttivita.SelectedItem.Row, TorreNex.Data.Subitem1TypedRow).TypedItems.Descrizione
            End If

            Dim f As New DettaglioStrutturaWindow(Codice, CodiceCliente, Descrizione)
            If f.ShowDialog Then
                With DirectCast(Me.lstAttivita.SelectedItem.Row, TorreNex.Data.Subitem1TypedRow)
                    .BeginEdit()
                    .TypedItems.Codice = f.Codice
                    .TypedItems.CodiceCliente = f.CodiceCliente
                    .TypedItems.Descrizione = f.Descrizione
                    .EndEdit()
                    _Modificato = True
                End With
            End If
            f = Nothing
        Else
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Same shift-then-delete order as for macro-activities; deleting the activity also deletes its
    ''' sub-activities.
    ''' </summary>
    Private Sub btnEliminaAttivita_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        If Me.lstAttivita.SelectedItems.Count > 0 Then
            If MessageBox.Show("Eliminare l'attività selezionata?", _
                               "Conferma", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.Yes AndAlso
               MessageBox.Show("Esistono sub-attività correlate all'attività selezionata: eliminare ugualmente?", _
                               "Conferma", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.Yes Then

                For i As Integer = Me.lstAttivita.SelectedIndex + 1 To Me.lstAttivita.Items.Count - 1
                    CambiaOrdineAttivita(i, -1)
                Next

                EliminaAttivita(DirectCast(Me.lstAttivita.SelectedItem.Row, TorreNex.Data.Subitem1TypedRow).TypedItems.IDSubitem1)
                _Modificato = True

                CaricaListaAttivita(Me.lstMacroAttivita.SelectedValue)
            End If
        Else
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Exchanges Ordine with the activity above, then reloads the same parent's list, keeping the
    ''' moved row selected.
    ''' </summary>
    Private Sub btnSuAttivita_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        If Me.lstAttivita.SelectedItems.Count > 0 AndAlso Me.lstAttivita.SelectedIndex > 0 Then
            CambiaOrdineAttivita(Me.lstAttivita.SelectedIndex - 1, 1)
            CambiaOrdineAttivita(Me.lstAttivita.SelectedIndex, -1)
            _Modificato = True

            CaricaListaAttivita(Me.lstMacroAttivita.SelectedValue, Me.lstAttivita.SelectedValue)
        Else
            Beep()
        End If

    End Sub

    ''' <summary>
    ''' Mirror of the up button for activities; the last activity cannot move down.
    ''' </summary>
    Private Sub btnGiuAttivita_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        If Me.lstAttivita.SelectedItems.Count > 0 AndAlso Me.lstAttivita.SelectedIndex < Me.lstAttivita.Items.Count - 1 Then
            CambiaOrdineAttivita(Me.lstAttivita.SelectedIndex + 1, -1)
            CambiaOrdineAttivita(Me.lstAttivita.SelectedIndex, 1)
            _Modificato = True

            CaricaListaAttivita(Me.lstMacroAttivita.SelectedValue, Me.lstAttivita.SelectedValue)
        Else
            Beep()
        End If
    End Sub

#End Region

#Region "Gestione Sub-Attività"

    ''' <summary>
    ''' Needs a selected activity as parent. The new sub-activity goes last under it, with zero
    ''' costs.
    ''' </summary>
    Private Sub btnNuovaSubAttivita_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        If Me.lstAttivita.SelectedItems.Count > 0 Then
            Dim f As New DettaglioStrutturaWindow("", "", "Nuova sub-attività")
            If f.ShowDialog Then
                Dim NuovaRiga As TorreNex.Data.Subitem2TypedRow = DirectCast(_sysProgetto.Data.TypedTables.Subitem2.NewRow(), TorreNex.Data.Subitem2TypedRow)
                With NuovaRiga
                    .BeginEdit()
                    .TypedItems.IDSubitem1 = Me.lstAttivita.SelectedValue
                    .TypedItems.Codice = f.Codice
                    .TypedItems.CodiceCliente = f.CodiceCliente
                    .TypedItems.Descrizione = f.Descrizione
                    If Me.lstSubAttivita.Items.Count = 0 Then
                        .TypedItems.Ordine = 1
                    Else
                        .TypedItems.Ordine = DirectCast(Me.lstSubAttivita.Items(Me.lstSubAttivita.Items.Count - 1).row, TorreNex.Data.Subitem2TypedRow).TypedItems.Ordine + 1
                    End If
                    .TypedItems.CostoPrevisto = 0
                    .TypedItems.CostoImprevisto = 0
                    .TypedItems.NonOrdinato = 0
                    .EndEdit()

                    _sysProgetto.Data.TypedTables.Subitem2.Rows.Add(NuovaRiga)

                    _Modificato = True

                    CaricaListaSubAttivita(Me.lstAttivita.SelectedValue, .TypedItems.IDSubitem2)
                End With
            End If
            f = Nothing
        Else
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Same edit flow, applied to the selected sub-activity's Subitem2 row.
    ''' </summary>
    Private Sub btnModificaSubAttivita_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        If Not btnModificaSubAttivita.IsEnabled Or Not btnModificaSubAttivita.Visibility = Visibility.Visible Then Exit Sub

        If Me.lstSubAttivita.SelectedItems.Count > 0 Then

            Dim Codice As String = ""
            If Not DirectCast(Me.lstSubAttivita.SelectedItem.Row, TorreNex.Data.Subitem2TypedRow).IsNull.Codice Then
                Codice = DirectCast(Me.lstSubAttivita.SelectedItem.Row, TorreNex.Data.Subitem2TypedRow).TypedItems.Codice
            End If
            Dim CodiceCliente As String = ""
            If Not DirectCast(Me.lstSubAttivita.SelectedItem.Row, TorreNex.Data.Subitem2TypedRow).IsNull.CodiceCliente Then
                CodiceCliente = DirectCast(Me.lstSubAttivita.SelectedItem.Row, TorreNex.Data.Subitem2TypedRow).TypedItems.CodiceCliente
            End If
            Dim Descrizione As String = ""
            If Not DirectCast(Me.lstSubAttivita.SelectedItem.Row, TorreNex.Data.Subitem2TypedRow).IsNull.Descrizione Then
                Descrizione = DirectCast(Me.lstSubAttivita.SelectedItem.Row, TorreNex.Data.Subitem2TypedRow).TypedItems.Descrizione
            End If

            Dim f As New DettaglioStrutturaWindow(Codice, CodiceCliente, Descrizione)
            If f.ShowDialog Then
                With DirectCast(Me.lstSubAttivita.SelectedItem.Row, TorreNex.Data.Subitem2TypedRow)
                    .BeginEdit()
                    .TypedItems.Codice = f.Codice
                    .TypedItems.CodiceCliente = f.CodiceCliente
                    .TypedItems.Descrizione = f.Descrizione
                    .EndEdit()
                End With
                _Modificato = True
            End If
            f = Nothing
        Else
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Asks only once, since a sub-activity has no children; later siblings still lose 1 from
    ''' Ordine before the delete.
    ''' </summary>
    Private Sub btnEliminaSubAttivita_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        If Me.lstSubAttivita.SelectedItems.Count > 0 Then
            If MessageBox.Show("Eliminare la sub-attività selezionata?", _
                               "Conferma", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.Yes Then

                For i As Integer = Me.lstSubAttivita.SelectedIndex + 1 To Me.lstSubAttivita.Items.Count - 1
                    CambiaOrdineSubAttivita(i, -1)
                Next

                EliminaSubAttivita(DirectCast(Me.lstSubAttivita.SelectedItem.Row, TorreNex.Data.Subitem2TypedRow).TypedItems.IDSubitem2)
                _Modificato = True

                CaricaListaSubAttivita(Me.lstAttivita.SelectedValue)
            End If
        Else
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Exchanges Ordine with the sub-activity above and reloads the list, keeping the selection.
    ''' </summary>
    Private Sub btnSuSubAttivita_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        If Me.lstSubAttivita.SelectedItems.Count > 0 AndAlso Me.lstSubAttivita.SelectedIndex > 0 Then
            CambiaOrdineSubAttivita(Me.lstSubAttivita.SelectedIndex - 1, 1)
            CambiaOrdineSubAttivita(Me.lstSubAttivita.SelectedIndex, -1)
            _Modificato = True

            CaricaListaSubAttivita(Me.lstAttivita.SelectedValue, Me.lstSubAttivita.SelectedValue)
        Else
            Beep()
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the up button for sub-activities; the last one cannot move down.
    ''' </summary>
    Private Sub btnGiuSubAttivita_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        If Me.lstSubAttivita.SelectedItems.Count > 0 AndAlso Me.lstSubAttivita.SelectedIndex < Me.lstSubAttivita.Items.Count - 1 Then
            CambiaOrdineSubAttivita(Me.lstSubAttivita.SelectedIndex + 1, -1)
            CambiaOrdineSubAttivita(Me.lstSubAttivita.SelectedIndex, 1)
            _Modificato = True

            CaricaListaSubAttivita(Me.lstAttivita.SelectedValue, Me.lstSubAttivita.SelectedValue)
        Else
            Beep()
        End If

    End Sub

#End Region

End Class
