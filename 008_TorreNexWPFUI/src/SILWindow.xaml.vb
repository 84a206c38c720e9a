' Edits the SIL values of one month for a Subitem1 or, when given, a Subitem2, one value per
' order, and reports their saved total to the caller. The constructor only stores the keys; the
' Loaded handler fills the SIL business object, adds a zero row for each order that lacks one, and
' builds one SILOSMControl per order-linked row plus a read-only total. btnOK_Click validates the
' controls, copies their values back into the SIL table by IDSIL, saves, and stores the sum in
' _Valore. The Valore property exposes that sum after the dialog closes.
Imports TorreNex.Business
Imports TorreNex.Data
Imports TorreNex.Parameters
Imports Framework.Business
Imports System.Windows

Public Class SILWindow
    Private _Data As Date
    Private _IDSubitem1 As Integer
    Private _IDSubitem2 As Integer
    Private _sysSIL As SILBusiness
    Private _Valore As Double = 0
    ''' <summary>
    ''' An IDSubitem2 of 0 means no second subitem: loading goes by Subitem1, and new SIL rows get a
    ''' null IDSubitem2.
    ''' </summary>
    Public Sub New(ByVal Data As Date, ByVal IDSubitem1 As Integer, Optional ByVal IDSubitem2 As Integer = 0)
        InitializeComponent()
        _Data = Data
        _IDSubitem1 = IDSubitem1
        _IDSubitem2 = IDSubitem2
    End Sub
    Private Sub SILWindow_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        txtPeriodo.Text = _Data.ToString("MMMM yyyy")
        If _IDSubitem2 = 0 Then
            _sysSIL = New SILBusiness(New SILLoadByIDSubitem1AndDataDatasetParameter(_IDSubitem1, _Data))
        Else
            _sysSIL = New SILBusiness(New SILLoadByIDSubitem2AndDataDatasetParameter(_IDSubitem2, _Data))
        End If
        _sysSIL.Fill(BusinessLoadEnum.Normal, "", True, 0)
        ' There is a fixed 174 plus 29 per order, with one extra slot for the total row. For
        ' example, 3 orders give 174 + 29 * 4 = 290. The height is capped at the primary screen
        ' height.
        Me.Height = 174 + 29 * (_sysSIL.Data.TypedTables.Ordine.Rows.Count + 1)
        If Me.Height > SystemParameters.PrimaryScreenHeight Then
            Me.Height = SystemParameters.PrimaryScreenHeight
        End If
        ' Each level is shown on its own line with deeper indentation. CodiceCliente follows the
        ' code after " - " only when it is not null, giving for example "[code - client]
        ' description".
        txtAttivita.Text = "[" + _sysSIL.Data.TypedTables.Item.TypedRows(0).TypedItems.Codice + If(_sysSIL.Data.TypedTables.Item.TypedRows(0).IsNull.CodiceCliente, "", " - " + _sysSIL.Data.TypedTables.Item.TypedRows(0).TypedItems.CodiceCliente) + "] " + _sysSIL.Data.TypedTables.Item.TypedRows(0).TypedItems.Descrizione _
        + ControlChars.NewLine + "   [" + _sysSIL.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.Codice + If(_sysSIL.Data.TypedTables.Subitem1.TypedRows(0).IsNull.CodiceCliente, "", " - " + _sysSIL.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.CodiceCliente) + "] " + _sysSIL.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.Descrizione
        If _IDSubitem2 <> 0 Then
            txtAttivita.Text += ControlChars.NewLine + "      [" + _sysSIL.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.Codice + If(_sysSIL.Data.TypedTables.Subitem2.TypedRows(0).IsNull.CodiceCliente, "", " - " + _sysSIL.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.CodiceCliente) + "] " + _sysSIL.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.Descrizione
        End If
        ' Each order without a SIL row gets a new row with Valore 0, so every order has an
        ' editable control. The filter is built as "IDOrdine = n".
        For Each rigaOrdine As OrdineTypedRow In _sysSIL.Data.TypedTables.Ordine.Rows
            If _sysSIL.Data.TypedTables.SIL.Select(_sysSIL.Data.TypedTables.SIL.TypedColumns.IDOrdine.ColumnName + " = " & rigaOrdine.TypedItems.IDOrdine).Length = 0 Then
                Dim nuovaRigaSIL As SILTypedRow = _sysSIL.Data.TypedTables.SIL.NewRow
                nuovaRigaSIL.BeginEdit()
                nuovaRigaSIL.TypedItems.IDSubitem1 = _IDSubitem1
                If _IDSubitem2 = 0 Then
                    nuovaRigaSIL.SetNull.IDSubitem2()
                Else
                    nuovaRigaSIL.TypedItems.IDSubitem2 = _IDSubitem2
                End If
                nuovaRigaSIL.TypedItems.Data = _Data
                nuovaRigaSIL.TypedItems.Valore = 0
                nuovaRigaSIL.TypedItems.IDOrdine = rigaOrdine.TypedItems.IDOrdine
                nuovaRigaSIL.TypedItems.NumeroOrdine = rigaOrdine.TypedItems.NumeroOrdine
                nuovaRigaSIL.TypedItems.DataOrdine = rigaOrdine.TypedItems.DataOrdine
                nuovaRigaSIL.TypedItems.Fornitore = rigaOrdine.TypedItems.Fornitore
                nuovaRigaSIL.EndEdit()
                _sysSIL.Data.TypedTables.SIL.Rows.Add(nuovaRigaSIL)
            End If
        Next
        ' Only rows with an IDOrdine are shown and summed, which matches the filter later used to
        ' compute _Valore.
        Dim Totale As Double = 0
        For Each rigaSIL As SILTypedRow In _sysSIL.Data.TypedTables.SIL.Rows
            Dim ReadOnlyValore As Boolean = False
            If Not rigaSIL.IsNull.IDOrdine Then
                ' This checks for Misurato rows of the order from the first day of the period's
                ' month, for example 1 March when _Data is 15 March. If any exist, the value is
                ' shown read-only.
                Dim sysMisurato As New MisuratoBusiness(New MisuratoLoadByIDOrdineDopoDataDatasetParameter(rigaSIL.TypedItems.IDOrdine, DateSerial(Year(_Data), Month(_Data), 1)))
                sysMisurato.Fill(BusinessLoadEnum.Normal, "", True, 0)
                ReadOnlyValore = sysMisurato.Data.TypedTables.Misurato.TypedRows.Count > 0
                sysMisurato = Nothing
                Totale += rigaSIL.TypedItems.Valore
                Dim OSMControl As New SILOSMControl
                OSMControl.ID = rigaSIL.TypedItems.IDSIL
                OSMControl.IsReadOnlyValore = ReadOnlyValore
                OSMControl.IsGrassetto = False
                ' The order number and date are appended unless the supplier is "Lavoro interno".
                OSMControl.Etichetta = rigaSIL.TypedItems.Fornitore + If(rigaSIL.TypedItems.Fornitore = "Lavoro interno", "", " (n. " + rigaSIL.TypedItems.NumeroOrdine + " del " + rigaSIL.TypedItems.DataOrdine.ToString("dd/MM/yyyy") + ")")
                OSMControl.FormatoValore = "#,##0.00"
                OSMControl.Valore = rigaSIL.TypedItems.Valore
                stkpnlSIL.Children.Add(OSMControl)
            End If
        Next
        Dim OSMTotaleControl As New SILOSMControl
        ' An ID of -1 marks the total row. Being read-only, it skips validation, and btnOK skips
        ' it when writing values back.
        OSMTotaleControl.ID = -1
        OSMTotaleControl.IsGrassetto = True
        OSMTotaleControl.IsReadOnlyValore = True
        OSMTotaleControl.Etichetta = "Totale"
        OSMTotaleControl.FormatoValore = "#,##0.00"
        OSMTotaleControl.Valore = Totale
        stkpnlSIL.Children.Add(OSMTotaleControl)
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        ' Focus is moved off any value box being edited before the controls' values are read.
        txtPeriodo.Focus()
        For Each OSMControl As SILOSMControl In stkpnlSIL.Children
            ' The first invalid editable value stops the save, shows a warning and focuses that
            ' box. Nothing is written to the table.
            If Not OSMControl.IsReadOnlyValore AndAlso Not OSMControl.IsValoreValido Then
                MessageBox.Show("Uno o più valori specificati non validi:" + ControlChars.NewLine + "impossibile completare l'operazione.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation)
                OSMControl.txtValore.Focus()
                Return
            End If
        Next
        For Each OSMControl As SILOSMControl In stkpnlSIL.Children
            If OSMControl.ID <> -1 Then
                ' Each control's value is written to the SIL row with the same IDSIL.
                CType(_sysSIL.Data.TypedTables.SIL.Select(_sysSIL.Data.TypedTables.SIL.TypedColumns.IDSIL.ColumnName + " = " + OSMControl.ID.ToString)(0), SILTypedRow).TypedItems.Valore = OSMControl.Valore
            End If
        Next
        ' On failure the database error is shown and the dialog stays open, so the user can retry
        ' or cancel.
        If _sysSIL.Update() Then
            ' Rows with an IDOrdine are checked for first, so that _Valore is set to 0 when no
            ' such rows exist instead of taking Compute's result on an empty set.
            If _sysSIL.Data.TypedTables.SIL.Select(_sysSIL.Data.TypedTables.SIL.TypedColumns.IDOrdine.ColumnName + " IS NOT NULL").Length > 0 Then
                _Valore = _sysSIL.Data.TypedTables.SIL.Compute("SUM(" + _sysSIL.Data.TypedTables.SIL.TypedColumns.Valore.ColumnName + ")", _sysSIL.Data.TypedTables.SIL.TypedColumns.IDOrdine.ColumnName + " IS NOT NULL")
            Else
                _Valore = 0
            End If
            DialogResult = True
            Close()
        Else
            MessageBox.Show("Errore durante l'aggiornamento dati nel database:" + ControlChars.NewLine + _sysSIL.DBException.Message + ControlChars.NewLine + _sysSIL.DBException.Source + ControlChars.NewLine, "Errore", MessageBoxButton.OK, MessageBoxImage.Error)
        End If
    End Sub

    Private Sub btnAnnulla_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        ' After a cancel, callers reading Valore get 0.
        _Valore = 0
        DialogResult = False
        Close()
    End Sub

    ''' <summary>
    ''' This holds the saved total only after OK succeeded; otherwise it is 0.
    ''' </summary>
    Public ReadOnly Property Valore() As Double
        Get
            Return _Valore
        End Get
    End Property
End Class
