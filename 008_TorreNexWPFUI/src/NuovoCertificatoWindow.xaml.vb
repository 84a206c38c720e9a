' A dialog that gathers what the caller needs to create a new certificate: a date, a macro-order,
' a certificate code and whether this is a guarantee release. On load it fills the supplier combo
' for the project. Choosing a supplier calls CaricaOrdini, which loads that supplier's
' macro-orders, adds computed totals to each row and binds the list. Each of the two confirm
' buttons checks the date and the selection, loads the existing certificates for the chosen
' macro-order and applies its own SAL rules. On success it stores the results in the private
' fields and closes with DialogResult True, after which the caller reads the read-only properties.
Imports TorreNex.Data
Imports TorreNex.Business
Imports TorreNex.Parameters
Imports System.Linq
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data

Partial Public Class NuovoCertificatoWindow
    Inherits System.Windows.Window

    ''' <summary>
    ''' Project filter, set once by the constructor and used for both the supplier load and the
    ''' order load.
    ''' </summary>
    Private _IDProgetto As Integer
    ''' <summary>
    ''' Held for the life of the window, because its ViewFornitori view is the combo's item source.
    ''' </summary>
    Private _sysFornitore As FornitoreBusiness
    Private _IDMacroOrdine As Integer
    ''' <summary>
    ''' Stays False unless btnSvincoloGaranzia_Click succeeds. btnOK_Click sets it back to False
    ''' explicitly.
    ''' </summary>
    Private _Svincolo As Boolean = False
    Private _Data As Date
    ''' <summary>
    ''' Comes either from PrimoCodiceCPWindow, when no certificate exists yet, or from the highest
    ''' existing Codice plus one.
    ''' </summary>
    Private _Codice As Integer

    Public Sub New(ByVal IDProgetto As Integer)

        ' La chiamata è richiesta dalla finestra di progettazione.
        InitializeComponent()
        _IDProgetto = IDProgetto
        ' Inserire il codice di inizializzazione dopo la chiamata a InitializeComponents().
    End Sub

    ''' <summary>
    ''' DataTable.Compute returns DBNull when no row matches its filter, for example a macro-order
    ''' with no orders, so callers pass a default here. Only DBNull is replaced, and the result is
    ''' Object, so callers rely on implicit conversion to Double, Integer or Boolean.
    ''' </summary>
    Protected Function IfNull(ByVal Expression As Object, ByVal ValoreSeNull As Object) As Object
        If IsDBNull(Expression) Then
            Return ValoreSeNull
        Else
            Return Expression
        End If
    End Function

#Region " Metodi "

    Private Sub CaricaOrdini(ByVal Fornitore As String)
        ' Fornitore is the supplier name, because the combo's SelectedValuePath is the Fornitore
        ' column. A new business object is built on every call, so adding the extra columns below
        ' never meets a table that already has them.
        Dim _sysOrdine As New OrdineBusiness(New OrdineLoadByFornitoreAndIDProgettoDatasetParameter(_IDProgetto, Fornitore))
        _sysOrdine.Fill()
        ' These five columns are not part of the loaded data. They are added after Fill and filled
        ' in per row only for display in the list.
        _sysOrdine.Data.TypedTables.MacroOrdine.Columns.Add("Ordinato", Type.GetType("System.Double"))
        _sysOrdine.Data.TypedTables.MacroOrdine.Columns.Add("Variante", Type.GetType("System.Double"))
        _sysOrdine.Data.TypedTables.MacroOrdine.Columns.Add("Scorporo", Type.GetType("System.Double"))
        _sysOrdine.Data.TypedTables.MacroOrdine.Columns.Add("MesiRitardo", Type.GetType("System.Int32"))
        _sysOrdine.Data.TypedTables.MacroOrdine.Columns.Add("Critico", Type.GetType("System.String"))
        ' Deleted rows are skipped, since reading their values would throw.
        For Each R As MacroOrdineTypedRow In _sysOrdine.Data.TypedTables.MacroOrdine.Rows
            If R.RowState <> DataRowState.Deleted Then
                ' The filter is built by concatenating the integer ID, giving a filter such as
                ' "IDMacroOrdine = 12". For two orders worth 100 and 250, Ordinato becomes 350.
                Dim TotOrdinato As Double = IfNull(_sysOrdine.Data.TypedTables.Ordine.Compute("SUM(" & _sysOrdine.Data.TypedTables.Ordine.TypedColumns.ValoreOrdine.ColumnName & ")", _sysOrdine.Data.TypedTables.Ordine.TypedColumns.IDMacroOrdine.ColumnName & " = " & R.TypedItems.IDMacroOrdine), 0)
                Dim TotVariante As Double = IfNull(_sysOrdine.Data.TypedTables.Ordine.Compute("SUM(" & _sysOrdine.Data.TypedTables.Ordine.TypedColumns.ValoreVariante.ColumnName & ")", _sysOrdine.Data.TypedTables.Ordine.TypedColumns.IDMacroOrdine.ColumnName & " = " & R.TypedItems.IDMacroOrdine), 0)
                Dim TotScorporo As Double = IfNull(_sysOrdine.Data.TypedTables.Ordine.Compute("SUM(" & _sysOrdine.Data.TypedTables.Ordine.TypedColumns.ValoreScorporo.ColumnName & ")", _sysOrdine.Data.TypedTables.Ordine.TypedColumns.IDMacroOrdine.ColumnName & " = " & R.TypedItems.IDMacroOrdine), 0)
                ' MAX rather than SUM keeps the worst delay: orders delayed 2 and 5 months give 5.
                ' With no orders the value is 0.
                Dim TotMesiRitardo As Integer = IfNull(_sysOrdine.Data.TypedTables.Ordine.Compute("MAX(" & _sysOrdine.Data.TypedTables.Ordine.TypedColumns.MesiRitardo.ColumnName & ")", _sysOrdine.Data.TypedTables.Ordine.TypedColumns.IDMacroOrdine.ColumnName & " = " & R.TypedItems.IDMacroOrdine), 0)
                ' When the aggregate over Critica comes back DBNull because no orders match, the
                ' macro-order is treated as not critical.
                Dim MacroOrdineCritico As Boolean = IfNull(_sysOrdine.Data.TypedTables.Ordine.Compute("MAX(" & _sysOrdine.Data.TypedTables.Ordine.TypedColumns.Critica.ColumnName & ")", _sysOrdine.Data.TypedTables.Ordine.TypedColumns.IDMacroOrdine.ColumnName & " = " & R.TypedItems.IDMacroOrdine), False)
                R("Ordinato") = TotOrdinato
                R("Variante") = TotVariante
                R("Scorporo") = TotScorporo
                R("MesiRitardo") = TotMesiRitardo
                ' Shown as the text Sì or No, not as a Boolean.
                R("Critico") = IIf(MacroOrdineCritico, "Sì", "No")
            End If
        Next
        ' Binding to the DefaultView means the sort descriptions set by GridViewColumnHeader_Click
        ' reorder this view.
        Me.lstOrdini.ItemsSource = _sysOrdine.Data.TypedTables.MacroOrdine.DefaultView
    End Sub

#End Region

#Region " Gestori eventi "

    Private Sub NuovoCertificatoWindow_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' Today with no time part, so the picker starts on the current date.
        Me.txtData.SelectedDate = New Date(Now.Year, Now.Month, Now.Day)
        _sysFornitore = New FornitoreBusiness(New FornitoreLoadByIDProgettoDatasetParameter(_IDProgetto))
        _sysFornitore.Fill()
        ' The display path and the value path are the same column, so SelectedValue is the
        ' supplier name string that CaricaOrdini expects.
        Me.cmbFornitore.ItemsSource = _sysFornitore.Data.TypedTables.ViewFornitori.DefaultView
        Me.cmbFornitore.DisplayMemberPath = _sysFornitore.Data.TypedTables.ViewFornitori.TypedColumns.Fornitore.ColumnName
        Me.cmbFornitore.SelectedValuePath = _sysFornitore.Data.TypedTables.ViewFornitori.TypedColumns.Fornitore.ColumnName
    End Sub

    Private Sub cmbFornitore_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs)
        ' SelectionChanged can fire with no item selected, which gives index -1. Loading orders is
        ' skipped in that case.
        If Me.cmbFornitore.SelectedIndex > -1 Then
            Me.CaricaOrdini(Me.cmbFornitore.SelectedValue)
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim sysCertificato As CertificatoBusiness
        Me.cmbFornitore.Focus()
        Me.txtData.Focus()
        If Me.txtData.SelectedDate Is Nothing Then
            MessageBox.Show("La 'Data CP' è un dato richiesto:" & Chr(13) & Chr(10) & "impossibile completare l'operazione.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            Me.txtData.Focus()
            Exit Sub
        End If
        ' The checks run in this order, date first and then selection. Below,
        ' lstOrdini.SelectedValue is used as the macro-order ID.
        If Me.lstOrdini.SelectedItems.Count = 0 Then
            MessageBox.Show("Nessun ordine selezionato:" & Chr(13) & Chr(10) & "impossibile completare l'operazione.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            Me.lstOrdini.Focus()
            Exit Sub
        End If
        ' Controlla esistenza di un precedente certificato e in caso contrario mostra la finestra per inserire il primo codice del certificato cartaceo
        sysCertificato = New CertificatoBusiness(New CertificatoLoadByIDMacroOrdineDatasetParameter(Me.lstOrdini.SelectedValue))
        sysCertificato.Fill()
        ' With no certificate yet, the user must type the first paper code. Cancelling that dialog
        ' leaves this window open and unchanged.
        If sysCertificato.Data.TypedTables.Certificato.TypedRows.Count = 0 Then
            Dim winPrimoCodiceCP As New PrimoCodiceCPWindow
            ' ShowDialog returns a nullable Boolean, and a Nothing result takes the Else branch
            ' just like False.
            If winPrimoCodiceCP.ShowDialog Then
                _Codice = winPrimoCodiceCP.Codice
                winPrimoCodiceCP = Nothing
                sysCertificato = Nothing
            Else
                winPrimoCodiceCP = Nothing
                sysCertificato = Nothing
                Exit Sub
            End If
        Else
            ' Controlla che il SAL non sia già completo
            Dim SALCompleto As Boolean = True
            ' An order's net ordered value is ValoreOrdine plus ValoreVariante minus
            ' ScorporoValore, with null parts counted as 0. The SAL is incomplete as soon as any
            ' order's net value exceeds its SAL: 1000 + 200 - 50 = 1150 against an SAL of 1100 is
            ' incomplete. With no order rows, SALCompleto stays True.
            For Each rOrdine As OrdineTypedRow In sysCertificato.Data.TypedTables.Ordine.Rows
                Dim Ordinato As Double = 0
                If Not rOrdine.IsNull.ValoreOrdine Then Ordinato += rOrdine.TypedItems.ValoreOrdine
                If Not rOrdine.IsNull.ValoreVariante Then Ordinato += rOrdine.TypedItems.ValoreVariante
                If Not rOrdine.IsNull.ValoreScorporo Then Ordinato -= rOrdine.TypedItems.ValoreScorporo
                Dim SALAttuale As Double = 0
                If Not rOrdine.IsNull.SAL Then SALAttuale += rOrdine.TypedItems.SAL
                If Ordinato > SALAttuale Then
                    SALCompleto = False
                    Exit For
                End If
            Next
            ' This is the opposite of btnSvincoloGaranzia_Click. A regular certificate is refused
            ' once the SAL is complete, while a guarantee release requires it.
            If SALCompleto Then
                MessageBox.Show("Il SAL dell'ordine selezionato è completo:" & Chr(13) & Chr(10) & "impossibile completare l'operazione.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
                Me.lstOrdini.Focus()
                sysCertificato = Nothing
                Exit Sub
            Else
                ' Controlla esistenza di precedente certificato aperto e in caso contrario autoincrementa il codice del certificato cartaceo
                If sysCertificato.Data.TypedTables.Certificato.Select(sysCertificato.Data.TypedTables.Certificato.TypedColumns.Chiuso.ColumnName & " = False").Length > 0 Then
                    MessageBox.Show("Esiste un altro certificato aperto per l'ordine selezionato:" & Chr(13) & Chr(10) & "impossibile completare l'operazione.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
                    Me.lstOrdini.Focus()
                    sysCertificato = Nothing
                    Exit Sub
                End If
                ' The rows here are non-empty, so MAX returns the highest code: existing codes 3,
                ' 4 and 7 give 8. Compute returns Object, so the addition relies on late binding.
                _Codice = sysCertificato.Data.TypedTables.Certificato.Compute("MAX(Codice)", "") + 1
                sysCertificato = Nothing
            End If
        End If
        ' Safe to convert because SelectedDate was checked against Nothing at the start.
        _Data = Me.txtData.SelectedDate
        _IDMacroOrdine = Me.lstOrdini.SelectedValue
        ' False marks a regular certificate for the caller.
        _Svincolo = False
        Me.DialogResult = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Guarantee release runs the same date and selection checks. It then needs an existing
    ''' certificate, a complete SAL and no open certificate. It also needs a non-zero Garanzia on
    ''' the macro-order and no certificate already marked SvincoloGaranzia.
    ''' </summary>
    Private Sub btnSvincoloGaranzia_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim sysCertificato As CertificatoBusiness
        If Me.txtData.SelectedDate Is Nothing Then
            MessageBox.Show("La 'Data CP' è un dato richiesto:" & Chr(13) & Chr(10) & "impossibile completare l'operazione.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            Me.txtData.Focus()
            Exit Sub
        End If
        If Me.lstOrdini.SelectedItems.Count = 0 Then
            MessageBox.Show("Nessun ordine selezionato:" & Chr(13) & Chr(10) & "impossibile completare l'operazione.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            Me.lstOrdini.Focus()
            Exit Sub
        End If
        sysCertificato = New CertificatoBusiness(New CertificatoLoadByIDMacroOrdineDatasetParameter(Me.lstOrdini.SelectedValue))
        sysCertificato.Fill()
        ' Controlla esistenza di un precedente certificato
        If sysCertificato.Data.TypedTables.Certificato.TypedRows.Count = 0 Then
            MessageBox.Show("Nessun certificato precedente per l'ordine selezionato:" & Chr(13) & Chr(10) & "impossibile completare l'operazione.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            Me.lstOrdini.Focus()
            sysCertificato = Nothing
            Exit Sub
        Else
            ' Controlla che il SAL sia completo
            Dim SALCompleto As Boolean = True
            ' Same net-value-against-SAL loop as in btnOK_Click, but here only a True result lets
            ' the release continue.
            For Each rOrdine As OrdineTypedRow In sysCertificato.Data.TypedTables.Ordine.Rows
                Dim Ordinato As Double = 0
                If Not rOrdine.IsNull.ValoreOrdine Then Ordinato += rOrdine.TypedItems.ValoreOrdine
                If Not rOrdine.IsNull.ValoreVariante Then Ordinato += rOrdine.TypedItems.ValoreVariante
                If Not rOrdine.IsNull.ValoreScorporo Then Ordinato -= rOrdine.TypedItems.ValoreScorporo
                Dim SALAttuale As Double = 0
                If Not rOrdine.IsNull.SAL Then SALAttuale += rOrdine.TypedItems.SAL
                If Ordinato > SALAttuale Then
                    SALCompleto = False
                    Exit For
                End If
            Next
            If SALCompleto Then
                ' Controlla esistenza di precedente certificato aperto
                If sysCertificato.Data.TypedTables.Certificato.Select(sysCertificato.Data.TypedTables.Certificato.TypedColumns.Chiuso.ColumnName & " = False").Length > 0 Then
                    MessageBox.Show("Esiste un altro certificato aperto per l'ordine selezionato:" & Chr(13) & Chr(10) & "impossibile completare l'operazione.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
                    Me.lstOrdini.Focus()
                    sysCertificato = Nothing
                    Exit Sub
                End If
                ' Controlla presenza di una garanzia con valore - verifica se il certificato precedente per la garanzia è già stato svincolato
                If sysCertificato.Data.TypedTables.MacroOrdine.TypedRows(0).TypedItems.Garanzia = 0 OrElse sysCertificato.Data.TypedTables.Certificato.Select(sysCertificato.Data.TypedTables.Certificato.TypedColumns.SvincoloGaranzia.ColumnName & " = True").Length > 0 Then
                    MessageBox.Show("L'ordine selezionato è esaurito:" & Chr(13) & Chr(10) & "impossibile completare l'operazione.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
                    Me.lstOrdini.Focus()
                    sysCertificato = Nothing
                    Exit Sub
                End If
                ' Same numbering rule as a regular certificate: the highest existing Codice plus
                ' one.
                _Codice = sysCertificato.Data.TypedTables.Certificato.Compute("MAX(Codice)", "") + 1
                sysCertificato = Nothing
            Else
                MessageBox.Show("Il SAL dell'ordine selezionato non è completo:" & Chr(13) & Chr(10) & "impossibile completare l'operazione.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
                Me.lstOrdini.Focus()
                sysCertificato = Nothing
                Exit Sub
            End If
        End If

        _Data = Me.txtData.SelectedDate
        _IDMacroOrdine = Me.lstOrdini.SelectedValue
        ' Tells the caller that the new certificate is a guarantee release.
        _Svincolo = True
        Me.DialogResult = True
        Me.Close()
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        ' False tells the caller to ignore the properties, which keep whatever values the fields
        ' already held.
        Me.DialogResult = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Sorts the order list by the clicked column. The field name comes from the column's
    ''' DisplayMemberBinding path, so a column without a Binding there cannot be sorted this way.
    ''' Only one sort key is ever kept.
    ''' </summary>
    Private Sub GridViewColumnHeader_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim columnHeaderClicked As GridViewColumnHeader = e.Source
        Dim fieldName As String = CType(columnHeaderClicked.Column.DisplayMemberBinding, Binding).Path.Path
        Dim sortDirection As System.ComponentModel.ListSortDirection

        If Me.lstOrdini.Items.SortDescriptions.Count = 0 Then
            Me.lstOrdini.Items.SortDescriptions.Add(New System.ComponentModel.SortDescription(fieldName, ListSortDirection.Ascending))
        Else
            ' Clicking the already sorted column flips its direction. Clicking a different column
            ' replaces the sort with ascending on that column.
            If Me.lstOrdini.Items.SortDescriptions(0).PropertyName = fieldName Then
                If Me.lstOrdini.Items.SortDescriptions(0).Direction = ListSortDirection.Ascending Then
                    sortDirection = ListSortDirection.Descending
                Else
                    sortDirection = ListSortDirection.Ascending
                End If
                Me.lstOrdini.Items.SortDescriptions.Clear()
                Me.lstOrdini.Items.SortDescriptions.Add(New System.ComponentModel.SortDescription(fieldName, sortDirection))
            Else
                Me.lstOrdini.Items.SortDescriptions.Clear()
                Me.lstOrdini.Items.SortDescriptions.Add(New System.ComponentModel.SortDescription(fieldName, ListSortDirection.Ascending))
            End If
        End If

    End Sub

#End Region

#Region " Proprieta "

    ''' <summary>
    ''' Set only by the confirm buttons. It is meaningful only after a True DialogResult.
    ''' </summary>
    Public ReadOnly Property IDMacroOrdine() As Integer
        Get
            Return _IDMacroOrdine
        End Get
    End Property

    Public ReadOnly Property Svincolo() As Boolean
        Get
            Return _Svincolo
        End Get
    End Property

    Public ReadOnly Property [Data]() As Date
        Get
            Return _Data
        End Get
    End Property

    ''' <summary>
    ''' The paper certificate number chosen by the validation flow, either typed by the user or
    ''' computed as the highest existing code plus one.
    ''' </summary>
    Public ReadOnly Property Codice() As Integer
        Get
            Return _Codice
        End Get
    End Property

#End Region

End Class
