' Lets the user pick or edit a predecessor of an activity: an item, an optional subitem1 under it
' and an optional subitem2 under that, plus a relationship type and a delay. The constructor
' stores the incoming values in fields. On Loaded the first combo is bound to the item table and
' the stored ids are selected, while each selection change refills the next combo with a DataView
' filtered on the parent id. btnOK copies the choices back into the same fields, which callers
' read through the public properties after the dialog closes.
Imports TorreNex.Business
Imports TorreNex.Data
Imports System.Windows

''' <summary>
''' Logica di interazione per PredecessoreWindow.xaml
''' </summary>
Partial Public Class PredecessoreWindow
    Inherits System.Windows.Window

    ''' <summary>
    ''' These hold the values passed in and, after OK, the values chosen; a zero id means no
    ''' selection at that level.
    ''' </summary>
    Private _IDItem, _IDSubitem1, _IDSubitem2, _Relazione, _Ritardo As Integer
    Private _sysProgetto As ProgettoBusiness

    ''' <summary>
    ''' Any non-zero id marks an existing predecessor, and the Loaded handler then locks all three
    ''' activity combos so only relationship and delay can change.
    ''' </summary>
    Public Sub New(ByVal IDItem As Integer, ByVal IDSubitem1 As Integer, ByVal IDSubitem2 As Integer, ByVal Relazione As Integer, ByVal Ritardo As Integer, ByVal sysProgetto As ProgettoBusiness)

        ' Chiamata richiesta dalla finestra di progettazione
        InitializeComponent()

        _IDItem = IDItem
        _IDSubitem1 = IDSubitem1
        _IDSubitem2 = IDSubitem2
        _Relazione = Relazione
        _Ritardo = Ritardo
        _sysProgetto = sysProgetto

    End Sub

#Region "eventi"

#End Region

#Region "metodi"

    Private Sub CaricaComboItem()
        ' Bound to the table's DefaultView, so every item row is listed with no filter.
        Me.cmbMacroAttivita.ItemsSource = _sysProgetto.Data.TypedTables.Item.DefaultView
        Me.cmbMacroAttivita.DisplayMemberPath = _sysProgetto.Data.TypedTables.Item.TypedColumns.Descrizione.ColumnName
        Me.cmbMacroAttivita.SelectedValuePath = _sysProgetto.Data.TypedTables.Item.TypedColumns.IDItem.ColumnName
    End Sub

    Private Sub CaricaComboSubitem1(Optional ByVal IDItem As Integer = 0)
        Dim filteredData As DataView = New DataView
        filteredData.Table = _sysProgetto.Data.TypedTables.Subitem1
        ' Builds a filter such as "IDItem = 5" so only subitem1 rows belonging to the chosen item
        ' are listed; 0 is passed when no item is selected.
        filteredData.RowFilter = _sysProgetto.Data.TypedTables.Subitem1.TypedColumns.IDItem.ColumnName & " = " & IDItem
        Me.cmbAttivita.ItemsSource = filteredData
        Me.cmbAttivita.DisplayMemberPath = _sysProgetto.Data.TypedTables.Subitem1.TypedColumns.Descrizione.ColumnName
        Me.cmbAttivita.SelectedValuePath = _sysProgetto.Data.TypedTables.Subitem1.TypedColumns.IDSubitem1.ColumnName
    End Sub

    Private Sub CaricaComboSubitem2(Optional ByVal IDSubitem1 As Integer = 0)
        Dim filteredData As DataView = New DataView
        filteredData.Table = _sysProgetto.Data.TypedTables.Subitem2
        ' Same scheme one level down: only subitem2 rows whose IDSubitem1 matches the chosen
        ' subitem1 are listed.
        filteredData.RowFilter = _sysProgetto.Data.TypedTables.Subitem2.TypedColumns.IDSubitem1.ColumnName & " = " & IDSubitem1
        Me.cmbSubAttivita.ItemsSource = filteredData
        Me.cmbSubAttivita.DisplayMemberPath = _sysProgetto.Data.TypedTables.Subitem2.TypedColumns.Descrizione.ColumnName
        Me.cmbSubAttivita.SelectedValuePath = _sysProgetto.Data.TypedTables.Subitem2.TypedColumns.IDSubitem2.ColumnName
    End Sub


#End Region

#Region "proprietà"

    Private Sub PredecessoreWindow_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded

        ' Leggo le combo
        CaricaComboItem()

        ' Locking depends on the ids alone, so editing an existing link keeps its activity fixed
        ' and only a fully empty predecessor can choose one.
        If _IDItem <> 0 OrElse _IDSubitem1 <> 0 OrElse _IDSubitem2 <> 0 Then
            'Blocca le combo
            Me.cmbMacroAttivita.IsEnabled = False
            Me.cmbAttivita.IsEnabled = False
            Me.cmbSubAttivita.IsEnabled = False
        Else
            'Sblocca le combo
            Me.cmbMacroAttivita.IsEnabled = True
            Me.cmbAttivita.IsEnabled = True
            Me.cmbSubAttivita.IsEnabled = True
        End If

        ' Seleziono la ComboBox Item
        If _IDItem <> 0 Then
            ' Selection goes in parent-to-child order so the item's selection-changed handler can
            ' fill cmbAttivita before its value is set, and likewise for cmbSubAttivita.
            Me.cmbMacroAttivita.SelectedValue = _IDItem
        Else
            Me.cmbMacroAttivita.SelectedItem = Nothing
        End If

        ' Seleziono la ComboBox Subitem1
        If _IDSubitem1 <> 0 Then
            Me.cmbAttivita.SelectedValue = _IDSubitem1
        Else
            Me.cmbAttivita.SelectedItem = Nothing
        End If

        ' Seleziono la ComboBox Subitem2
        If _IDSubitem2 <> 0 Then
            Me.cmbSubAttivita.SelectedValue = _IDSubitem2
        Else
            Me.cmbSubAttivita.SelectedItem = Nothing
        End If

        ' Seleziono la ComboBox Relazione
        Me.cmbRelazionePrdecessore.SelectedIndex = _Relazione

        ' Valorizzo il Ritardo
        Me.UpDownRitardoPredecessore.Value = _Ritardo

    End Sub

    Private Sub cmbMacroAttivita_SelectionChanged(sender As System.Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        ' SelectedItem is a row view; its underlying row is cast to the typed item row to read
        ' IDItem, and the dependent combo is refiltered, on 0 when nothing is selected.
        If Me.cmbMacroAttivita.SelectedIndex > -1 Then
            CaricaComboSubitem1(CType(Me.cmbMacroAttivita.SelectedItem.row, ItemTypedRow).TypedItems.IDItem)
        Else
            CaricaComboSubitem1(0)
        End If
    End Sub

    Private Sub cmbAttivita_SelectionChanged(sender As System.Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        If Me.cmbAttivita.SelectedIndex > -1 Then
            ' Same cascade one level down: changing subitem1 rebuilds the subitem2 list from the
            ' chosen IDSubitem1.
            CaricaComboSubitem2(CType(Me.cmbAttivita.SelectedItem.row, Subitem1TypedRow).TypedItems.IDSubitem1)
        Else
            CaricaComboSubitem2(0)
        End If
    End Sub

    Private Sub btnOK_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)
        ' Only the item is required; missing subitem levels are saved as 0.
        If Me.cmbMacroAttivita.SelectedIndex > -1 Then
            ' Valorizzo le proprietà di uscita
            _IDItem = Me.cmbMacroAttivita.SelectedValue
            If Me.cmbAttivita.SelectedIndex > -1 Then
                _IDSubitem1 = Me.cmbAttivita.SelectedValue
            Else
                _IDSubitem1 = 0
            End If
            If Me.cmbSubAttivita.SelectedIndex > -1 Then
                _IDSubitem2 = Me.cmbSubAttivita.SelectedValue
            Else
                _IDSubitem2 = 0
            End If
            ' The relationship is kept as the combo's index, matching how the Loaded handler
            ' restores it; the delay is read from the up-down control.
            _Relazione = Me.cmbRelazionePrdecessore.SelectedIndex
            _Ritardo = Me.UpDownRitardoPredecessore.Value

            ' DialogResult True tells the caller to read the properties; on Annulla the fields are
            ' left untouched, so the properties still return the constructor values.
            Me.DialogResult = True
            Me.Close()
        Else
            MessageBox.Show("Nessuna attività selezionata.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Warning)
        End If
    End Sub

    Private Sub btnAnnulla_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)
        Me.DialogResult = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Read by the caller after the dialog returns; before OK it holds the value given to the
    ''' constructor.
    ''' </summary>
    Public Property IDItem() As Integer
        Get
            IDItem = _IDItem
        End Get
        Set(ByVal value As Integer)
            _IDItem = value
        End Set
    End Property

    Public Property IDSubitem1() As Integer
        Get
            IDSubitem1 = _IDSubitem1
        End Get
        Set(ByVal value As Integer)
            _IDSubitem1 = value
        End Set
    End Property

    Public Property IDSubitem2() As Integer
        Get
            IDSubitem2 = _IDSubitem2
        End Get
        Set(ByVal value As Integer)
            _IDSubitem2 = value
        End Set
    End Property

    Public Property Relazione() As Integer
        Get
            Relazione = _Relazione
        End Get
        Set(ByVal value As Integer)
            _Relazione = value
        End Set
    End Property

    Public Property Ritardo() As Integer
        Get
            Ritardo = _Ritardo
        End Get
        Set(ByVal value As Integer)
            _Ritardo = value
        End Set
    End Property

#End Region

End Class
