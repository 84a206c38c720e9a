Imports System.Windows

''' <summary>
''' Logica di interazione per SceltaDataWindow.xaml: picks one date on a calendar.
''' </summary>
Partial Public Class SceltaDataWindow
    Inherits System.Windows.Window

    ''' <summary>
    ''' Date.MinValue in either bound means that side is open.
    ''' </summary>
    Private _Minimo As Date
    Private _Massimo As Date
    Private _DataSelezionata As Date

    ''' <summary>
    ''' Data is shown selected. Until OK is pressed DataSelezionata returns it unchanged, so the
    ''' caller can tell a new choice from a cancel by comparing the two.
    ''' </summary>
    Sub New(ByVal Data As Date, ByVal Minimo As Date, ByVal Massimo As Date)

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        _DataSelezionata = Data
        _Minimo = Minimo
        _Massimo = Massimo

    End Sub

    Private Sub SceltaDataWindow_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Dim Data As Date = _DataSelezionata.Date

        ' The calendar only moves inside the bounds given; the date shown selected is brought
        ' inside them too.
        If _Minimo <> Date.MinValue Then
            Calendar1.DisplayDateStart = _Minimo.Date
            If Data < _Minimo.Date Then Data = _Minimo.Date
        End If
        If _Massimo <> Date.MinValue Then
            Calendar1.DisplayDateEnd = _Massimo.Date
            If Data > _Massimo.Date Then Data = _Massimo.Date
        End If

        Calendar1.SelectedDate = Data
        Calendar1.DisplayDate = Data
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        If Calendar1.SelectedDate.HasValue Then
            _DataSelezionata = Calendar1.SelectedDate.Value
            Me.DialogResult = True
            Me.Close()
        Else
            MessageBox.Show("Nessuna data selezionata.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
        End If
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Me.DialogResult = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' The date chosen with OK, or the date passed to the constructor.
    ''' </summary>
    Public ReadOnly Property DataSelezionata As Date
        Get
            Return _DataSelezionata
        End Get
    End Property
End Class
