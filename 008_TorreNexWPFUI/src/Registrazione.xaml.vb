Imports System.Security.Cryptography
Imports TorreNex.WPFUI.DalleTor
Imports System.Text
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Globalization
Imports System.Net

Partial Public Class RegistrazioneWindow
    ''' <summary>
    ''' Remaining days count, written into Label1 by the GiorniRimasti setter.
    ''' </summary>
    Private _GiorniRimasti As Integer
    ''' <summary>
    ''' Tick value used as the salt in the registration checksum; it must be set before
    ''' btnRegistrazione is clicked, otherwise 0 is used.
    ''' </summary>
    Private _Ticks As Long

    ''' <summary>
    ''' Encodes the text as UTF-16 bytes, takes their 16-byte MD5 digest and returns it as a
    ''' 24-character Base64 string.
    ''' </summary>
    Private Function GenerateHash(ByVal SourceText As String) As String
        'Create an encoding object to ensure the encoding standard for the source text
        Dim Ue As New UnicodeEncoding()
        'Retrieve a byte array based on the source text
        Dim ByteSourceText As Byte() = Ue.GetBytes(SourceText)
        'Instantiate an MD5 Provider object
        Dim Md5 As New MD5CryptoServiceProvider()
        'Compute the hash value from the source
        Dim ByteHash As Byte() = Md5.ComputeHash(ByteSourceText)
        'And convert it to String format for return
        Dim Hash As String = Convert.ToBase64String(ByteHash)
        Return Hash
    End Function


    Property GiorniRimasti() As Integer
        Get
            Return _GiorniRimasti
        End Get
        Set(value As Integer)
            _GiorniRimasti = value
            ' Replaces the placeholder token in the label with the day count. After the first set
            ' the token is gone, so later sets leave the text as it is.
            Label1.Content = CType(Label1.Content, String).Replace("%%%%GIORNIRIMASTI%%%%", CStr(_GiorniRimasti))
            ' With zero days left, OK is disabled, so the dialog can then close only through
            ' btnEsci or a successful registration.
            If GiorniRimasti = 0 Then
                btnOK.IsEnabled = False
            End If
        End Set
    End Property

    Property Ticks() As Long
        Get
            Return _Ticks
        End Get
        Set(value As Long)
            _Ticks = value
        End Set
    End Property

    Private Sub btnOK_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btnOK.Click
        DialogResult = True
    End Sub

    Private Sub btnEsci_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles btnEsci.Click
        DialogResult = False
    End Sub

    ''' <summary>
    ''' The register button is enabled only when the code has non-blank text.
    ''' </summary>
    Private Sub txtCodice_TextChanged(sender As System.Object, e As System.Windows.Controls.TextChangedEventArgs) Handles txtCodice.TextChanged
        btnRegistrazione.IsEnabled = Not (txtCodice.Text.Trim() = "")
    End Sub

    ''' <summary>
    ''' The entered code is trimmed before every comparison and before it is sent or stored.
    ''' </summary>
    Private Sub btnRegistrazione_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles btnRegistrazione.Click
        'qui bisogna controllare presso il server se il codice è valido

        If txtCodice.Text.Trim() = "<MASTER_CODE_PLACEHOLDER>" Then
            Dim regKey As Microsoft.Win32.RegistryKey
            regKey = My.Computer.Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\SystemCheck")
            ' Creates or opens the key and stores the current time in ticks as a 64-bit value.
            ' Writing under LocalMachine throws without administrative rights.
            regKey.SetValue("Components", Now.Ticks, Microsoft.Win32.RegistryValueKind.QWord)
            DialogResult = True
            Me.Close()
            Return
        End If

        Dim Risposta As String = ""

        Dim System As New ServiceSoapClient
        Try
            ' Sends the code together with this machine's host name. Any exception shows the
            ' message and leaves the dialog open for a retry.
            Risposta = System.AttivazioneLicenza(txtCodice.Text.Trim(), Dns.GetHostName())
        Catch ex As Exception
            MessageBox.Show("Non è possibile contattare il server per l'attivazione. Verificare la connessione e riprovare!")
            Exit Sub
        End Try

        ' "0" means activation succeeded. Any reply not listed here shows nothing and leaves the
        ' dialog open.
        Select Case Risposta
            Case "0"
                'Scrivi nel registro di sistema i due chiavi e imposta dialogresult
                Dim regKey As Microsoft.Win32.RegistryKey
                regKey = My.Computer.Registry.LocalMachine.CreateSubKey("SOFTWARE\Moebius")
                regKey.SetValue("Codice", txtCodice.Text.Trim(), Microsoft.Win32.RegistryValueKind.String)
                ' The checksum ties the code to the tick salt: for code "ABC" and Ticks 5, the
                ' text hashed is "ABC5".
                regKey.SetValue("Checksum", GenerateHash(txtCodice.Text.Trim() & _Ticks.ToString()), Microsoft.Win32.RegistryValueKind.String)
                MessageBox.Show("Il codice inserito è corretto. Il software è stato registrato.")
                DialogResult = True
                Me.Close()
            Case "ERRORE: Codice errato"
                MessageBox.Show("Il codice inserito non è corretto")
            Case "ERRORE: Codice già utilizzato"
                MessageBox.Show("Il codice inserito non consente ulteriori attivazioni")
        End Select

    End Sub

    ''' <summary>
    ''' UseShellExecute is set so that the URL opens in the default browser. Without it, starting a
    ''' URL as a process fails on .NET Core.
    ''' </summary>
    Private Sub Button_Click(sender As System.Object, e As System.Windows.RoutedEventArgs)
        System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo("http://www.softwarehouse.example/mobius") With {.UseShellExecute = True})
    End Sub
End Class

''' <summary>
''' Turns a numeric dependency-type value into its display label. It works one way only, because
''' ConvertBack throws.
''' </summary>
Public Class RelazioneConverter
    Implements IValueConverter

    Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function

    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
        ' CInt turns Nothing into 0, so a null value shows "Finish-to-Start (FS)". Input that is
        ' not numeric throws InvalidCastException.
        Dim TipoRelazione = CInt(value)
        Select Case TipoRelazione
            Case 0
                Return "Finish-to-Start (FS)"
            Case 1
                Return "Start-to-Start (SS)"
            Case 2
                Return "Finish-to-Finish (FF)"
            Case 3
                Return "Start-to-Finish (SF)"
        End Select
        ' Values outside 0 to 3 give Nothing, which leaves the bound target empty.
        Return Nothing
    End Function

End Class
