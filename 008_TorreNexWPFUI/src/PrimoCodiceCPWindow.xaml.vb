' Asks the user for a starting numeric code, prefilled with 1, and exposes it through Codice once
' OK accepts it. btnOK validates and converts the text, closing with DialogResult True, while
' btnAnnulla resets the code to 0 and closes with False.
Imports TorreNex.Business
Imports TorreNex.Business.Approvvigionamento

Public Class PrimoCodiceCPWindow

    Private _Codice As Integer

    Sub New()

        ' Chiamata richiesta dalla finestra di progettazione
        InitializeComponent()

    End Sub

#Region "eventi"

    Private Sub PrimoCodiceCPWindow_Initialized(sender As Object, e As System.EventArgs) Handles Me.Initialized
        ' Inserts "1" at the caret as the suggested code and gives the box focus so typing starts
        ' there.
        txtCodice.SelectedText = "1"
        txtCodice.Focus()
    End Sub

#End Region

#Region "metodi"

#End Region

#Region "proprieta'"

    Private Sub btnOK_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)
        ' IsNumeric also accepts decimals, so "3.7" passes and CInt rounds it to 4; a value such
        ' as 9999999999 passes too but overflows Integer and is caught below.
        If IsNumeric(txtCodice.Text.Trim()) Then
            Try
                _Codice = CInt(txtCodice.Text.Trim())
            Catch ex As OverflowException
                System.Windows.MessageBox.Show("Il valore specificato non è un numero valido:" & vbCrLf & "impossibile completare l'operazione.", "Attenzione", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Warning, System.Windows.MessageBoxResult.OK)
                txtCodice.Focus()
                Return
            End Try
            Me.DialogResult = True
            Me.Close()
        Else
            System.Windows.MessageBox.Show("Il valore specificato non è un numero valido:" & vbCrLf & "impossibile completare l'operazione.", "Attenzione", System.Windows.MessageBoxButton.OK, System.Windows.MessageBoxImage.Warning, System.Windows.MessageBoxResult.OK)
            txtCodice.Focus()
        End If
    End Sub

    Private Sub btnAnnulla_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)
        ' Callers therefore read 0 after a cancel.
        _Codice = 0
        Me.DialogResult = False
        Me.Close()
    End Sub

    Public ReadOnly Property Codice() As Integer
        Get
            Codice = _Codice
        End Get
    End Property

#End Region

End Class
