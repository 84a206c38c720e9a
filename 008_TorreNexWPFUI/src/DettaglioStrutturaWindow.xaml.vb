' Dialog for entering or editing a structure entry's code, client code and description. The
' constructor only stores the initial values, and the Loaded handler copies them into the text
' boxes. The OK button is enabled only while the description holds non-blank text. Callers read
' the trimmed Codice, CodiceCliente and Descrizione after the dialog closes with a True result.
Imports System.Windows
Imports System.Windows.Controls

Public Class DettaglioStrutturaWindow

    Private _Codice As String = ""
    Private _CodiceCliente As String = ""
    Private _Descrizione As String = ""


    Public Sub New(Optional Codice As String = "", Optional CodiceCliente As String = "", Optional Descrizione As String = "")
        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        _Codice = Codice
        _CodiceCliente = CodiceCliente
        _Descrizione = Descrizione
    End Sub

    Private Sub DettaglioStrutturaWindow_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded


        txtCodice.Text = _Codice
        txtCodiceCliente.Text = _CodiceCliente
        ' When a non-empty description is passed in, this assignment fires TextChanged, so OK
        ' starts out enabled.
        txtDescrizione.Text = _Descrizione

    End Sub


    Private Sub txtDescrizione_TextChanged(sender As Object, e As TextChangedEventArgs) Handles txtDescrizione.TextChanged
        btnOK.IsEnabled = txtDescrizione.Text.Trim <> ""
    End Sub

    Private Sub btnOK_Click(sender As Object, e As RoutedEventArgs)
        ' Setting DialogResult requires the window to have been opened with ShowDialog; otherwise
        ' WPF throws InvalidOperationException.
        Me.DialogResult = True
        Me.Close()

    End Sub


    Private Sub btnAnnula_Click(sender As Object, e As RoutedEventArgs)
        Me.DialogResult = False
        Me.Close()
    End Sub

    Public ReadOnly Property Codice As String
        Get
            Return txtCodice.Text.Trim
        End Get
    End Property

    Public ReadOnly Property CodiceCliente As String
        Get
            Return txtCodiceCliente.Text.Trim
        End Get
    End Property


    Public ReadOnly Property Descrizione As String
        Get
            Return txtDescrizione.Text.Trim
        End Get
    End Property

End Class
