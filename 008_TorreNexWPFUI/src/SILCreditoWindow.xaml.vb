' A dialog for editing one period's SILCredito value for an item and its first-level subitem, and
' optionally a second-level subitem. The constructor only stores the date and IDs. The Loaded
' handler uses them to fill the business object, build the caption and show the value. The OK
' handler writes the edited text back into the loaded row, saves it, and closes with DialogResult
' True. Callers read the saved amount through Valore afterwards. Cancel closes with False and
' leaves Valore at 0.
Option Explicit On
Option Strict On
Imports System.Windows

Public Class SILCreditoWindow
#Region "Campi"

    Private _Data As Date
    ''' <summary>
    ''' An _IDSubitem2 of 0 means no second-level subitem. It decides which load parameter is used,
    ''' whether a third caption line appears, and whether a new row gets a null IDSubitem2.
    ''' </summary>
    Private _IDSubitem1, _IDSubitem2 As Integer
    Private _sysSILCredito As Business.SILCreditoBusiness
    Private _Valore As Double = 0.0
#End Region
#Region "Costruttori e M.Shared"
    Public Sub New(ByVal Data As Date, ByVal IDSubitem1 As Integer, Optional ByVal IDSubitem2 As Integer = 0)
        ' Chiamata necessaria per il progettista.
        InitializeComponent()
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        _Data = Data
        _IDSubitem1 = IDSubitem1
        _IDSubitem2 = IDSubitem2
    End Sub
#End Region
#Region "Listener degli eventi"
    Private Sub SILCreditoWindow_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        txtPeriodo.Text = _Data.ToString("MMMM yyyy")
        ' Loading by second-level subitem when one is given, otherwise by first-level subitem plus
        ' the date.
        If _IDSubitem2 = 0 Then
            _sysSILCredito = New Business.SILCreditoBusiness(New Parameters.SILCreditoLoadByIDSubitem1AndDataDatasetParameter(_IDSubitem1, _Data))
        Else
            _sysSILCredito = New Business.SILCreditoBusiness(New Parameters.SILCreditoLoadByIDSubitem2AndDataDatasetParameter(_IDSubitem2, _Data))
        End If
        _sysSILCredito.Fill()

        'popolamento delle caption
        txtAttivita.Text = "[" & _sysSILCredito.Data.TypedTables.Item.TypedRows(0).TypedItems.Codice & If(_sysSILCredito.Data.TypedTables.Item.TypedRows(0).IsNull.CodiceCliente, "", " - " & _sysSILCredito.Data.TypedTables.Item.TypedRows(0).TypedItems.CodiceCliente) & "] " &
            _sysSILCredito.Data.TypedTables.Item.TypedRows(0).TypedItems.Descrizione & vbCrLf & "   [" &
            _sysSILCredito.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.Codice & If(_sysSILCredito.Data.TypedTables.Subitem1.TypedRows(0).IsNull.CodiceCliente, "", " - " & _sysSILCredito.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.CodiceCliente) & "] " &
            _sysSILCredito.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.Descrizione
        ' The caption has the item on the first line and Subitem1 indented below it. Subitem2 is
        ' added on a further indented line only for a second-level subitem. Each line takes row 0
        ' of its table, and CodiceCliente is shown only when it is not null.
        If _IDSubitem2 <> 0 Then
            txtAttivita.Text &= vbCrLf & "      [" & _sysSILCredito.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.Codice & If(_sysSILCredito.Data.TypedTables.Subitem2.TypedRows(0).IsNull.CodiceCliente, "", " - " & _sysSILCredito.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.CodiceCliente) & "] " &
                _sysSILCredito.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.Descrizione
        End If

        ' If nothing is stored for this period, a blank row with Valore 0 is added. This ensures
        ' TypedRows(0) exists both for the display below and for the OK handler.
        If _sysSILCredito.Data.TypedTables.SILCredito.Rows.Count = 0 Then
            Dim row As Data.SILCreditoTypedRow = DirectCast(_sysSILCredito.Data.TypedTables.SILCredito.NewRow, Data.SILCreditoTypedRow)
            row.BeginEdit()
            row.TypedItems.IDSubitem1 = _IDSubitem1
            If _IDSubitem2 = 0 Then
                row.SetNull.IDSubitem2()
            Else
                row.TypedItems.IDSubitem2 = _IDSubitem2
            End If
            row.TypedItems.Data = _Data
            row.TypedItems.Valore = 0
            row.EndEdit()
            _sysSILCredito.Data.TypedTables.SILCredito.Rows.Add(row)
        End If

        ' A stored 1234.5 is shown as "1,234.50", with separators following the current culture.
        txtSILCredito.Text = _sysSILCredito.Data.TypedTables.SILCredito.TypedRows(0).TypedItems.Valore.ToString("#,##0.00")
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        txtPeriodo.Focus()
        ' The trimmed text must pass IsNumeric. If it does not, a warning is shown, focus returns
        ' to the value box, and the dialog stays open.
        If Not IsNumeric(txtSILCredito.Text.Trim) Then
            MessageBox.Show("Valore specificato non valido:" + vbCrLf + "impossibile completare l'operazione.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Warning, MessageBoxResult.OK)
            txtSILCredito.Focus()
        Else
            _sysSILCredito.Data.TypedTables.SILCredito.TypedRows(0).TypedItems.Valore = CDbl(txtSILCredito.Text.Trim)
            ' _Valore is copied only after a successful Update. On failure the dialog stays open,
            ' shows the DBException message and source, and keeps the edited value in the row.
            If _sysSILCredito.Update Then
                _Valore = _sysSILCredito.Data.TypedTables.SILCredito.TypedRows(0).TypedItems.Valore
                Me.DialogResult = True
                Me.Close()
            Else
                MessageBox.Show("Errore durante l'aggiornamento dati nel database:" & vbCr & _sysSILCredito.DBException.Message & vbCr & _sysSILCredito.DBException.Source & vbCr, "Errore", MessageBoxButton.OK, MessageBoxImage.Error)
            End If
        End If
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        ' Cancelling resets _Valore, so a caller reading Valore after a False result gets 0.
        _Valore = 0
        Me.DialogResult = False
        Me.Close()
    End Sub
#End Region
#Region "Proprieta salvate nel dialog"
    ''' <summary>
    ''' Valore holds the saved amount after OK, and 0 otherwise.
    ''' </summary>
    Public ReadOnly Property Valore() As Double
        Get
            Return _Valore
        End Get
    End Property
#End Region

End Class
