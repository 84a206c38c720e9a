Imports System.Windows

''' <summary>
''' Logica di interazione per SceltaAttivitaSalMisuraWindow.xaml: picks the order line that a
''' measured SAL line refers to.
''' </summary>
Partial Public Class SceltaAttivitaSalMisuraWindow
    Inherits System.Windows.Window

    Private _dtvAttivita As DataView
    Private _IDOrdine As Integer

    ''' <summary>
    ''' dtvAttivita is a view over the certificate's Ordine rows, already filtered by the caller to
    ''' the orders still free for this certificate.
    ''' </summary>
    Sub New(ByVal dtvAttivita As DataView)

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        _dtvAttivita = dtvAttivita

    End Sub

    Private Sub SceltaAttivitaSalMisuraWindow_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        lstAttivita.ItemsSource = _dtvAttivita
    End Sub

    ''' <summary>
    ''' Also runs on a double-click of a row.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        If lstAttivita.SelectedItem IsNot Nothing Then
            _IDOrdine = CInt(lstAttivita.SelectedValue)
            Me.DialogResult = True
            Me.Close()
        Else
            MessageBox.Show("Nessuna attività selezionata.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Warning)
        End If
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Me.DialogResult = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' The IDOrdine of the row chosen with OK; read by the caller after ShowDialog returns True.
    ''' </summary>
    Public ReadOnly Property IDOrdine As Integer
        Get
            Return _IDOrdine
        End Get
    End Property
End Class
