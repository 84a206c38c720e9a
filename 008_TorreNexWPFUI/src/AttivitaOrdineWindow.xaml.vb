' Edits a single order row inside the supplied OrdineDataSet, either an existing one chosen by ID
' or a new one created on load, and manages that order's progress steps. The Loaded handler builds
' the project catalog (_sysProgetto) and the filtered order view (dvOrdine), which every later
' handler reads, so nothing else works before it runs. Three combos cascade from item to subitem1
' to subitem2, and their choices are copied into the row by hand. Steps are added or edited
' through PassoAvanzamentoWindow, and can be regenerated through SpalmaturaOrdineWindow, which
' works on a copy of the dataset. OK validates, commits pending bindings, saves the combos and
' closes with DialogResult True.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports TorreNex.Data

Public Class AttivitaOrdineWindow

    ''' <summary>
    ''' Holds -1 for a new order until Loaded creates the row, then holds that row's IDOrdine, which
    ''' is the filter key for dvOrdine.
    ''' </summary>
    Private _IDOrdine As Integer
    ''' <summary>
    ''' The dataset all edits go to; btnSpalma_Click may replace it with a different instance, so
    ''' callers should read the dsOrdine property after the dialog closes.
    ''' </summary>
    Private _dsOrdine As OrdineDataSet
    ''' <summary>
    ''' Project catalog of items and subitems, created and filled in the Loaded handler.
    ''' </summary>
    Private _sysProgetto As Business.ProgettoBusiness
    ''' <summary>
    ''' View filtered on _IDOrdine; code throughout reads dvOrdine(0) as the order row being edited.
    ''' </summary>
    Private dvOrdine As DataView

    ''' <summary>
    ''' Exposes the current dataset, which after a confirmed spread is not the instance passed to
    ''' the constructor.
    ''' </summary>
    Public ReadOnly Property dsOrdine() As OrdineDataSet
        Get
            Return _dsOrdine
        End Get
    End Property

    ''' <summary>
    ''' Only stores its arguments, and all loading waits for Loaded; ByRef affects nothing here,
    ''' because later reassignments of _dsOrdine never reach the caller's variable.
    ''' </summary>
    Public Sub New(ByRef dsOrdine As OrdineDataSet, Optional ByVal IDOrdine As Integer = -1)
        ' La chiamata è richiesta da Progettazione.
        InitializeComponent()

        _dsOrdine = dsOrdine
        _IDOrdine = IDOrdine

    End Sub

    ''' <summary>
    ''' The macro-activity combo shows every Item row, unfiltered, displaying Descrizione and
    ''' selecting by IDItem.
    ''' </summary>
    Private Sub CaricaComboItem()

        cmbMacroAttivita.ItemsSource = _sysProgetto.Data.TypedTables.Item.DefaultView
        cmbMacroAttivita.DisplayMemberPath = _sysProgetto.Data.TypedTables.Item.TypedColumns.Descrizione.ColumnName
        cmbMacroAttivita.SelectedValuePath = _sysProgetto.Data.TypedTables.Item.TypedColumns.IDItem.ColumnName

    End Sub

    ''' <summary>
    ''' Builds a fresh view on each call, so the activity combo lists only Subitem1 rows of the
    ''' given item; for example IDItem 5 gives the filter "IDItem = 5", and the default 0 shows only
    ''' rows whose IDItem is 0.
    ''' </summary>
    Private Sub CaricaComboSubitem1(Optional ByVal IDItem As Integer = 0)

        Dim dv As New DataView
        dv.Table = _sysProgetto.Data.TypedTables.Subitem1
        dv.RowFilter = _sysProgetto.Data.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & IDItem

        cmbAttivita.ItemsSource = dv
        cmbAttivita.DisplayMemberPath = _sysProgetto.Data.TypedTables.Subitem1.TypedColumns.Descrizione.ColumnName
        cmbAttivita.SelectedValuePath = _sysProgetto.Data.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName

    End Sub

    ''' <summary>
    ''' Same pattern one level down: the sub-activity combo lists Subitem2 rows whose IDSubitem1
    ''' matches the argument.
    ''' </summary>
    Private Sub CaricaComboSubitem2(Optional ByVal IDSubitem1 As Integer = 0)

        Dim dv As New DataView
        dv.Table = _sysProgetto.Data.TypedTables.Subitem2
        dv.RowFilter = _sysProgetto.Data.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & IDSubitem1

        cmbSubAttivita.ItemsSource = dv
        cmbSubAttivita.DisplayMemberPath = _sysProgetto.Data.TypedTables.Subitem2.TypedColumns.Descrizione.ColumnName
        cmbSubAttivita.SelectedValuePath = _sysProgetto.Data.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName

    End Sub

    ''' <summary>
    ''' Rebuilt after every add, edit, delete or spread so the list reflects the table; a new
    ''' DataView defaults to CurrentRows, so rows marked deleted disappear from the list.
    ''' </summary>
    Private Sub CaricaPassiAvanzamento()

        ' Carica nei controlli, se ce ne sono, i passi di avanzamento dell'ordine.

        Dim dvAvanzamentoOrdine As New DataView

        dvAvanzamentoOrdine.Table = _dsOrdine.TypedTables.AvanzamentoOrdine
        dvAvanzamentoOrdine.RowFilter = _dsOrdine.TypedTables.AvanzamentoOrdine.TypedColumns.IDOrdine.ColumnName & " = " & CType(dvOrdine(0).Row, OrdineTypedRow).TypedItems.IDOrdine

        lstPassiAvanzamento.ItemsSource = dvAvanzamentoOrdine

    End Sub

    ''' <summary>
    ''' Checks fields in a fixed order and stops at the first failure, showing a message and moving
    ''' focus to the offending control.
    ''' </summary>
    Private Function ValidaDati() As Boolean

        If cmbMacroAttivita.SelectedIndex = -1 Then
            MessageBox.Show("Nessuna 'Macro attività' selezionata:" & vbCrLf & "impossibile completare l'operazione.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            cmbMacroAttivita.Focus()
            Return False
        ElseIf cmbAttivita.SelectedIndex = -1 Then
            MessageBox.Show("Nessuna 'Attività' selezionata:" & vbCrLf & "impossibile completare l'operazione.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            cmbAttivita.Focus()
            Return False
        ElseIf cmbSubAttivita.Items.Count > 1 AndAlso cmbSubAttivita.SelectedIndex = -1 Then
            MessageBox.Show("Nessuna 'Sub-attività' selezionata:" & vbCrLf & "impossibile completare l'operazione.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            cmbSubAttivita.Focus()
            Return False
        ElseIf txtMesiRitardo.Text.Trim <> "" AndAlso Not IsNumeric(txtMesiRitardo.Text.Trim) Then
            MessageBox.Show("Il valore dei 'Mesi ritardo' specificato non è valido:" & vbCrLf & "impossibile completare l'operazione.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            txtMesiRitardo.Focus()
            Return False
        ElseIf Not IsNumeric(txtValoreOrdine.Text.Trim) Then
            MessageBox.Show("Il 'Valore ordine' specificato non è valido:" & vbCrLf & "impossibile completare l'operazione.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            txtValoreOrdine.Focus()
            Return False
        ElseIf Not IsNumeric(txtVariante.Text.Trim) Then
            MessageBox.Show("Il valore della 'Variante' specificato non è valido:" & vbCrLf & "impossibile completare l'operazione.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            txtVariante.Focus()
            Return False
        ElseIf Not IsNumeric(txtScorporo.Text.Trim) Then
            MessageBox.Show("Il valore dello 'Scorporo' specificato non è valido:" & vbCrLf & "impossibile completare l'operazione.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            txtScorporo.Focus()
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Copies both the selected IDs and the displayed texts into the order row, since the combos
    ''' are not bound to it; with no selection, CInt of Nothing gives 0 and Text is empty.
    ''' </summary>
    Private Sub SalvaValoriCombo()

        With CType(dvOrdine(0).Row, OrdineTypedRow).TypedItems

            .IDItem = CInt(cmbMacroAttivita.SelectedValue)
            .DescrizioneItem = cmbMacroAttivita.Text
            .IDSubitem1 = CInt(cmbAttivita.SelectedValue)
            .DescrizioneSubitem1 = cmbAttivita.Text

            ' With no sub-activity selected, the ID is set to null and the description cleared, so
            ' a stale earlier value does not remain.
            If cmbSubAttivita.SelectedIndex > -1 Then
                .IDSubitem2 = CInt(cmbSubAttivita.SelectedValue)
                .DescrizioneSubitem2 = cmbSubAttivita.Text
            Else
                CType(dvOrdine(0).Row, OrdineTypedRow).SetNull.IDSubitem2()
                .DescrizioneSubitem2 = ""
            End If

        End With

    End Sub

    ''' <summary>
    ''' The order of steps matters: catalog first, then the order row, then the view, then the
    ''' bindings, and finally the combo positions and steps, because each step reads what the
    ''' previous one created.
    ''' </summary>
    Private Sub AttivitaOrdineWindow_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        ' The project ID comes from the first Progetto row, so the dataset must contain one, and
        ' the new-order branch likewise needs a MacroOrdine row.
        _sysProgetto = New Business.ProgettoBusiness(New Parameters.ProgettoLoadByIDProgettoDatasetParameter(_dsOrdine.TypedTables.Progetto.TypedRows(0).TypedItems.IDProgetto))
        _sysProgetto.Fill(Framework.Business.BusinessLoadEnum.Normal, "", True, 0)

        ' A new order starts with no activity chosen and with zero delay and amounts, and is
        ' attached to the first macro order.
        If _IDOrdine = -1 Then
            Dim dr As OrdineTypedRow = CType(_dsOrdine.TypedTables.Ordine.NewRow, OrdineTypedRow)
            With dr
                .TypedItems.IDMacroOrdine = _dsOrdine.TypedTables.MacroOrdine.TypedRows(0).TypedItems.IDMacroOrdine
                .SetNull.IDItem()
                .SetNull.IDSubitem1()
                .SetNull.IDSubitem2()
                .TypedItems.MesiRitardo = 0
                .TypedItems.Critica = False
                .TypedItems.ValoreOrdine = 0
                .TypedItems.ValoreVariante = 0
                .TypedItems.ValoreScorporo = 0
            End With
            _dsOrdine.TypedTables.Ordine.Rows.Add(dr)
            ' Whatever ID the row holds after Add becomes the key used to filter dvOrdine below.
            _IDOrdine = dr.TypedItems.IDOrdine
        End If

        ' For example, _IDOrdine 12 gives the filter "IDOrdine = 12", so the view holds just that
        ' order.
        dvOrdine = New DataView(_dsOrdine.TypedTables.Ordine, _dsOrdine.TypedTables.Ordine.TypedColumns.IDOrdine.ColumnName & " = " & _IDOrdine, "", DataViewRowState.CurrentRows)

        ' Imposta sorgenti dei dati sui controlli:
        CaricaComboItem()
        cnvsMacroOrdine.DataContext = _dsOrdine.TypedTables.MacroOrdine
        cnvsOrdine.DataContext = dvOrdine

        ' Le combo sono caricate dagli item alle subitem2 in sequenza.
        ' Se ci troviamo in modifica ordine, il caricamento dei dati provvederà a completare
        ' il caricamento a cascata delle combo selezionando i valori salvati a suo tempo nell'ordine.
        ' Definire SelectedValue prima di caricare i subitem fa sì che questi si posizionino sul valore giusto.
        With CType(dvOrdine(0).Row, OrdineTypedRow)
            ' For a new order all three IDs are null, so every combo starts unselected.
            If Not .IsNull.IDItem() Then
                cmbMacroAttivita.SelectedValue = .TypedItems.IDItem
            End If
            If Not .IsNull.IDSubitem1() Then
                cmbAttivita.SelectedValue = .TypedItems.IDSubitem1
            End If
            If Not .IsNull.IDSubitem2() Then
                cmbSubAttivita.SelectedValue = .TypedItems.IDSubitem2
            End If
        End With

        ' Called last because it reads the order ID from dvOrdine(0).
        CaricaPassiAvanzamento()

    End Sub

    ''' <summary>
    ''' Nothing is written back unless validation passes.
    ''' </summary>
    Private Sub btnOK_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)

        If ValidaDati() Then

            ' Sposto il focus in modo da forzare il salvataggio dell'ultimo
            ' controllo sulla datasource e non perdere dati.
            txtDataOrdine.Focus()
            txtNumeroOrdine.Focus()

            ' Poiché le combo non sfruttano la datasource, salvo all'interno dell'ordine
            ' le scelte operate dall'utente.
            SalvaValoriCombo()

            Me.DialogResult = True
            Me.Close()

        End If
    End Sub

    ''' <summary>
    ''' Changes already made to _dsOrdine while the window was open, such as a new order row or
    ''' added steps, are not reverted here.
    ''' </summary>
    Private Sub btnAnnulla_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)

        'Predispongo la chiusura della videata senza salvataggio.
        Me.DialogResult = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the step editor limited by the project's start and delivery dates, with an empty
    ''' description, a fixed initial date and value 0.
    ''' </summary>
    Private Sub btnNuovo_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)

        Dim fAvanzamento As PassoAvanzamentoWindow
        Dim dr As AvanzamentoOrdineTypedRow

        lstPassiAvanzamento.Focus()

        fAvanzamento = New PassoAvanzamentoWindow(_sysProgetto.Data.TypedTables.Progetto.TypedRows(0).TypedItems.InizioLavori, _sysProgetto.Data.TypedTables.Progetto.TypedRows(0).TypedItems.Consegna, "", #1/1/1930#, 0)
        If fAvanzamento.ShowDialog = True Then

            dr = CType(_dsOrdine.TypedTables.AvanzamentoOrdine.NewRow, AvanzamentoOrdineTypedRow)
            dr.BeginEdit()
            ' Links the step to this order, so the filter in CaricaPassiAvanzamento shows it.
            dr.TypedItems.IDOrdine = CType(dvOrdine(0).Row, OrdineTypedRow).TypedItems.IDOrdine
            dr.TypedItems.Descrizione = fAvanzamento.Descrizione
            dr.TypedItems.Data = fAvanzamento.Data
            dr.TypedItems.Valore = fAvanzamento.Valore
            dr.EndEdit()

            _dsOrdine.TypedTables.AvanzamentoOrdine.Rows.Add(dr)

            ' Reload so the new row appears in the list.
            CaricaPassiAvanzamento()

        End If

        fAvanzamento = Nothing

    End Sub

    ''' <summary>
    ''' Edits the selected step in place, with the editor prefilled from that row's description,
    ''' date and value.
    ''' </summary>
    Private Sub btnModifica_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)

        Dim fAvanzamento As PassoAvanzamentoWindow
        Dim dr As AvanzamentoOrdineTypedRow

        If Not btnModifica.IsEnabled Then
            ' Fatto per evitare il richiamo della procedura dal doppio click
            ' se il bottone non è attivo; il doppio click infatti richiama
            ' la procedura che è associata all'evento DoubleClick della ListView,
            ' e questo, in particolare, non risente del fatto che il bottone sia attivo.
            Return
        End If

        If lstPassiAvanzamento.SelectedItems.Count > 0 Then

            lstPassiAvanzamento.Focus()

            fAvanzamento = New PassoAvanzamentoWindow(_sysProgetto.Data.TypedTables.Progetto.TypedRows(0).TypedItems.InizioLavori, _sysProgetto.Data.TypedTables.Progetto.TypedRows(0).TypedItems.Consegna, CType(lstPassiAvanzamento.SelectedItem.Row, AvanzamentoOrdineTypedRow).TypedItems.Descrizione, CType(lstPassiAvanzamento.SelectedItem.Row, AvanzamentoOrdineTypedRow).TypedItems.Data, CType(lstPassiAvanzamento.SelectedItem.Row, AvanzamentoOrdineTypedRow).TypedItems.Valore)
            If fAvanzamento.ShowDialog = True Then

                ' Finds the row whose IDAvanzamentoOrdine equals the list's SelectedValue and
                ' takes the first match of the returned array.
                dr = CType(_dsOrdine.TypedTables.AvanzamentoOrdine.Select(_dsOrdine.TypedTables.AvanzamentoOrdine.TypedColumns.IDAvanzamentoOrdine.ColumnName & " = " & lstPassiAvanzamento.SelectedValue)(0), AvanzamentoOrdineTypedRow)
                dr.BeginEdit()
                dr.TypedItems.Descrizione = fAvanzamento.Descrizione
                dr.TypedItems.Data = fAvanzamento.Data
                dr.TypedItems.Valore = fAvanzamento.Valore
                dr.EndEdit()

                CaricaPassiAvanzamento()

            End If

            fAvanzamento = Nothing

        Else
            ' Signals that no step is selected.
            Beep()
        End If

    End Sub

    ''' <summary>
    ''' After confirmation, deletes the step matched by IDAvanzamentoOrdine; the reload hides it,
    ''' because the new view shows only current rows.
    ''' </summary>
    Private Sub btnElimina_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)

        If lstPassiAvanzamento.SelectedItems.Count > 0 Then
            If MessageBox.Show("Eliminare il passo selezionato?", "Conferma", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.Yes Then
                CType(_dsOrdine.TypedTables.AvanzamentoOrdine.Select(_dsOrdine.TypedTables.AvanzamentoOrdine.TypedColumns.IDAvanzamentoOrdine.ColumnName & " = " & lstPassiAvanzamento.SelectedValue)(0), AvanzamentoOrdineTypedRow).Delete()
                CaricaPassiAvanzamento()
            End If
        Else
            Beep()
        End If

    End Sub

    ''' <summary>
    ''' Regenerates the steps; confirmation is asked only when steps already exist, and combo
    ''' choices are saved first so the copy carries them.
    ''' </summary>
    Private Sub btnSpalma_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)

        Dim fSpalmaOrdine As SpalmaturaOrdineWindow

        If lstPassiAvanzamento.Items.Count > 0 Then
            If MessageBox.Show("Ripetendo la spalmatura gli attuali passi di avanzamento verranno persi:" & vbCrLf & _
                               "procedere uguamente?", "Conferma", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.No Then
                Exit Sub
            End If
        End If

        lstPassiAvanzamento.Focus()
        SalvaValoriCombo()

        ' The spreading window works on a copy, so cancelling leaves _dsOrdine unchanged.
        fSpalmaOrdine = New SpalmaturaOrdineWindow(CType(_dsOrdine.Copy, OrdineDataSet), CType(dvOrdine(0).Row, OrdineTypedRow).TypedItems.IDOrdine)
        If fSpalmaOrdine.ShowDialog = True Then
            ' On confirm the copy replaces the dataset, and the order view, the canvas binding and
            ' the step list are rebuilt on the new instance.
            _dsOrdine = fSpalmaOrdine.dsOrdine
            dvOrdine = New DataView(_dsOrdine.TypedTables.Ordine, _dsOrdine.TypedTables.Ordine.TypedColumns.IDOrdine.ColumnName & " = " & _IDOrdine, "", DataViewRowState.CurrentRows)
            cnvsOrdine.DataContext = dvOrdine
            CaricaPassiAvanzamento()
        End If

        fSpalmaOrdine = Nothing

    End Sub

    ''' <summary>
    ''' Reloads the activity list for the chosen item, or for 0 when nothing is selected;
    ''' SelectedItem is a row view whose Row is reached late-bound.
    ''' </summary>
    Private Sub cmbMacroAttivita_SelectionChanged(sender As System.Object, e As System.Windows.Controls.SelectionChangedEventArgs)

        If cmbMacroAttivita.SelectedIndex > -1 Then
            CaricaComboSubitem1(CType(cmbMacroAttivita.SelectedItem.row, ItemTypedRow).TypedItems.IDItem)
        Else
            CaricaComboSubitem1(0)
        End If

    End Sub

    ''' <summary>
    ''' Same cascade one level down, feeding the sub-activity combo.
    ''' </summary>
    Private Sub cmbAttivita_SelectionChanged(sender As System.Object, e As System.Windows.Controls.SelectionChangedEventArgs)

        If cmbAttivita.SelectedIndex > -1 Then
            CaricaComboSubitem2(CType(cmbAttivita.SelectedItem.row, Subitem1TypedRow).TypedItems.IDSubitem1)
        Else
            CaricaComboSubitem2(0)
        End If

    End Sub

    ''' <summary>
    ''' Sorts by the clicked column's binding path; clicking the same column again toggles between
    ''' ascending and descending, while a different column restarts ascending, and only one sort is
    ''' ever kept.
    ''' </summary>
    Private Sub GridViewColumnHeader_Click(sender As Object, e As RoutedEventArgs)

        Dim s As String = CType(CType(e.Source, GridViewColumnHeader).Column.DisplayMemberBinding, Binding).Path.Path
        Dim dir As System.ComponentModel.ListSortDirection
        Dim sd As System.ComponentModel.SortDescription

        If lstPassiAvanzamento.Items.SortDescriptions.Count = 0 Then
            lstPassiAvanzamento.Items.SortDescriptions.Add(New System.ComponentModel.SortDescription(s, System.ComponentModel.ListSortDirection.Ascending))
        Else
            sd = lstPassiAvanzamento.Items.SortDescriptions(0)
            If sd.PropertyName = s Then
                sd = lstPassiAvanzamento.Items.SortDescriptions(0)
                If sd.Direction = System.ComponentModel.ListSortDirection.Ascending Then
                    dir = System.ComponentModel.ListSortDirection.Descending
                Else
                    dir = System.ComponentModel.ListSortDirection.Ascending
                End If
                lstPassiAvanzamento.Items.SortDescriptions.Clear()
                lstPassiAvanzamento.Items.SortDescriptions.Add(New System.ComponentModel.SortDescription(s, dir))
            Else
                lstPassiAvanzamento.Items.SortDescriptions.Clear()
                lstPassiAvanzamento.Items.SortDescriptions.Add(New System.ComponentModel.SortDescription(s, System.ComponentModel.ListSortDirection.Ascending))
            End If
        End If

    End Sub

End Class
