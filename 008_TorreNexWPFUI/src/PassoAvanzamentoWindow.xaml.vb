' Modal dialog for entering a progress step: a description, a date limited to a MinDate to MaxDate
' range and a numeric value. The constructor clamps the initial date into the range, Loaded copies
' the fields into the text boxes, and OK validates the text, copies it back into the fields and
' closes with a true result. Cancel closes with false, leaving the properties at their constructor
' values.
Imports System.Windows

''' <summary>
''' Logica di interazione per PassoAvanzamentoWindow.xaml
''' </summary>
Partial Public Class PassoAvanzamentoWindow
    Inherits System.Windows.Window

    Private _MinDate As Date
    Private _MaxDate As Date

    Private _Descrizione As String
    Private _Data As Date
    Private _Valore As Double

    ''' <summary>
    ''' Descrizione, Data and valore are optional, so callers can open the dialog empty or
    ''' prefilled.
    ''' </summary>
    Sub New(ByVal MinDate As Date, ByVal MaxDate As Date, Optional ByVal Descrizione As String = "", Optional ByVal Data As Date = #1/1/1930#, Optional ByVal valore As Double = 0)

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        _MinDate = MinDate
        _MaxDate = MaxDate

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        _Descrizione = Descrizione
        ' When Data equals its default, the dialog starts at MinDate; any other date is clamped,
        ' so one before the range gives MinDate and one after it gives MaxDate. IIf evaluates
        ' every branch and returns Object, converted back to Date on assignment.
        _Data = IIf(Data = #1/1/1930#, MinDate, IIf(Data >= MinDate, IIf(Data <= MaxDate, Data, MaxDate), MinDate))
        _Valore = valore

    End Sub

    Private Sub PassoAvanzamentoWindow_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        txtDescrizione.Text = _Descrizione
        txtData.Text = _Data.ToString("dd/MM/yyyy")
        ' Two decimals with group separators; OK parses it back with CDbl under the current
        ' culture.
        txtValore.Text = _Valore.ToString("#,##0.00")
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, which shows a warning and focuses the
    ''' offending box; the fields change only when every check passes.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        'controlla la validità dei parametri
        If txtDescrizione.Text.Trim = "" Then
            MessageBox.Show("La 'Descrizione' è un dato richiesto:" & vbNewLine & "impossibile completare l'operazione", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            txtDescrizione.Focus()
            Exit Sub
        ElseIf txtData.Text.Trim = "" Then
            MessageBox.Show("La 'Data' è un dato richiesto:" & vbNewLine & "impossibile completare l'operazione", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            txtData.Focus()
            Exit Sub
        ElseIf Not IsDate(txtData.Text.Trim) OrElse (CDate(txtData.Text.Trim) < _MinDate Or CDate(txtData.Text.Trim) > _MaxDate) Then
            MessageBox.Show("La 'Data' specificata non è valida:" & vbNewLine & "impossibile completare l'operazione", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            txtData.Focus()
            Exit Sub
        ElseIf txtValore.Text.Trim = "" OrElse Not IsNumeric(txtValore.Text.Trim) Then
            MessageBox.Show("Il 'Valore' specificato non è valido:" & vbNewLine & "impossibile completare l'operazione", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            txtValore.Focus()
            Exit Sub
        Else
            ' Stored untrimmed, although the check used the trimmed text.
            _Descrizione = txtDescrizione.Text
            _Data = CDate(txtData.Text.Trim)
            _Valore = CDbl(txtValore.Text)

            ' ShowDialog then returns True, and the caller reads the three properties.
            Me.DialogResult = True
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The fields keep their constructor values.
    ''' </summary>
    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Me.DialogResult = False
        Me.Close()
    End Sub

    Public ReadOnly Property Descrizione As String
        Get
            Return _Descrizione
        End Get
    End Property

    Public ReadOnly Property Data As Date
        Get
            Return _Data
        End Get
    End Property

    Public ReadOnly Property Valore As Double
        Get
            Return _Valore
        End Get
    End Property
End Class
