' A WPF dialog for one period and one subitem: it loads the OSM and SIL data, lets the user edit
' the personnel unit cost and the personnel, machine and material ACWP amounts, and saves them
' back. The Loaded handler fills both business objects and shows the item hierarchy. It then
' resolves the standard-hours parameters, makes sure an OSM row exists and works out the
' third-party figures. Each edit box is reformatted when it loses focus and then calls
' PopolaCampiCalcolati to refresh the internal OSM and the total. OK validates the boxes, writes
' them to the OSM row, calls Update and copies the saved values into the fields behind the
' read-only properties; Cancel zeroes most of those fields.
Imports System.Windows
Imports TorreNex.Parameters, TorreNex.Business, TorreNex.Data

''' <summary>
''' Logica di interazione per ACWPWindow.xaml
''' </summary>
Partial Public Class ACWPWindow
    Inherits Window
    Private _Data As Date
    Private _IDSubitem1 As Integer
    Private _IDSubitem2 As Integer
    Private _sysSIL As SILBusiness
    Private _sysOSM As OSMBusiness
    ''' <summary>
    ''' K, MOD and CUMOD are the standard-hours parameters resolved in Loaded. They stay 0 when the
    ''' chosen source row has them null, and _CUMOD also serves as the default restored by
    ''' btnPredefinito.
    ''' </summary>
    Private _K As Double = 0
    Private _MOD As Double = 0
    Private _CUMOD As Double = 0
    Private _OSM As Double = 0
    ''' <summary>
    ''' These result fields stay 0 until OK saves successfully. Cancel resets them to 0 and the
    ''' properties at the end of the class expose them.
    ''' </summary>
    Private _ACWPTotale As Double = 0
    Private _ACWPPersonale As Double = 0
    Private _ACWPMacchine As Double = 0
    Private _ACWPMateriali As Double = 0
    Private _CUMODInterno As Double = 0

    ''' <summary>
    ''' An IDSubitem2 of 0 makes the window work at first-level subitem; any other value selects the
    ''' second-level subitem. Nothing is loaded here, because all loading waits for the Loaded
    ''' event.
    ''' </summary>
    Public Sub New(Data As Date, IDSubitem1 As Integer, Optional ByVal IDSubitem2 As Integer = 0)

        ' Questa chiamata è richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        _Data = Data
        _IDSubitem1 = IDSubitem1
        _IDSubitem2 = IDSubitem2
    End Sub

    Private Sub ACWPWindow_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        txtPeriodo.Text = _Data.ToString("MMMM yyyy")

        ' The parameter class picks the query, so both business objects load rows for the same
        ' subitem level and date.
        If _IDSubitem2 = 0 Then
            _sysOSM = New OSMBusiness(New OSMLoadByIDSubitem1AndDataDatasetParameter(_IDSubitem1, _Data))
            _sysSIL = New SILBusiness(New SILLoadByIDSubitem1AndDataDatasetParameter(_IDSubitem1, _Data))
        Else
            _sysOSM = New OSMBusiness(New OSMLoadByIDSubitem2AndDataDatasetParameter(_IDSubitem2, _Data))
            _sysSIL = New SILBusiness(New SILLoadByIDSubitem2AndDataDatasetParameter(_IDSubitem2, _Data))
        End If
        ' Both objects must be filled before anything below runs. The code then reads row 0 of the
        ' Item, Subitem1, Progetto and OSM-dependent tables, so each is expected to hold at least
        ' one row.
        _sysOSM.Fill()
        _sysSIL.Fill()

        With txtAttivita
            ' Each level becomes "[code - customer code] description", indented three more spaces
            ' per level. The customer code part is dropped when it is null, so code A1 with no
            ' customer code and description X shows "[A1] X".
            .Text = "[" & _sysOSM.Data.TypedTables.Item.TypedRows(0).TypedItems.Codice & If(_sysOSM.Data.TypedTables.Item.TypedRows(0).IsNull.CodiceCliente(), "", " - " & _sysOSM.Data.TypedTables.Item.TypedRows(0).TypedItems.CodiceCliente) & "] " _
            & _sysOSM.Data.TypedTables.Item.TypedRows(0).TypedItems.Descrizione & vbCrLf _
            & "   [" & _sysOSM.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.Codice & If(_sysOSM.Data.TypedTables.Subitem1.TypedRows(0).IsNull.CodiceCliente(), "", " - " & _sysOSM.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.CodiceCliente) & "] " _
            & _sysOSM.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.Descrizione
            If _IDSubitem2 <> 0 Then
                .Text &= vbCrLf & "      [" & _sysOSM.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.Codice & If(_sysOSM.Data.TypedTables.Subitem2.TypedRows(0).IsNull.CodiceCliente(), "", " - " & _sysOSM.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.CodiceCliente) & "] " _
                & _sysOSM.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.Descrizione
            End If
        End With

        ' If any of the three parameters is null on the subitem row, all three are taken from the
        ' project row instead, each only when non-null there. Otherwise all three come from the
        ' subitem row.
        If _IDSubitem2 = 0 Then
            With _sysSIL.Data.TypedTables.Subitem1.TypedRows(0)
                If .IsNull.KCalcoloOreStandard Or .IsNull.ModCalcoloOreStandard Or .IsNull.CUModCalcoloOreStandard Then
                    With _sysSIL.Data.TypedTables.Progetto.TypedRows(0)
                        If Not .IsNull.KCalcoloOreStandard Then _K = .TypedItems.KCalcoloOreStandard
                        If Not .IsNull.ModCalcoloOreStandard Then _MOD = .TypedItems.ModCalcoloOreStandard
                        If Not .IsNull.CUModCalcoloOreStandard Then _CUMOD = .TypedItems.CUModCalcoloOreStandard
                    End With
                Else
                    If Not .IsNull.KCalcoloOreStandard Then _K = .TypedItems.KCalcoloOreStandard
                    If Not .IsNull.ModCalcoloOreStandard Then _MOD = .TypedItems.ModCalcoloOreStandard
                    If Not .IsNull.CUModCalcoloOreStandard Then _CUMOD = .TypedItems.CUModCalcoloOreStandard
                End If
            End With
        Else
            With _sysSIL.Data.TypedTables.Subitem2.TypedRows(0)
                If .IsNull.KCalcoloOreStandard Or .IsNull.ModCalcoloOreStandard Or .IsNull.CUModCalcoloOreStandard Then
                    With _sysSIL.Data.TypedTables.Progetto.TypedRows(0)
                        If Not .IsNull.KCalcoloOreStandard Then _K = .TypedItems.KCalcoloOreStandard
                        If Not .IsNull.ModCalcoloOreStandard Then _MOD = .TypedItems.ModCalcoloOreStandard
                        If Not .IsNull.CUModCalcoloOreStandard Then _CUMOD = .TypedItems.CUModCalcoloOreStandard
                    End With
                Else
                    If Not .IsNull.KCalcoloOreStandard Then _K = .TypedItems.KCalcoloOreStandard
                    If Not .IsNull.ModCalcoloOreStandard Then _MOD = .TypedItems.ModCalcoloOreStandard
                    If Not .IsNull.CUModCalcoloOreStandard Then _CUMOD = .TypedItems.CUModCalcoloOreStandard
                End If
            End With
        End If

        ' With no OSM row for this period, a new row is built in memory with zero ACWP amounts and
        ' the default CUMOD. It is added to the table so that the TypedRows(0) reads below and in
        ' btnOK_Click find it.
        If _sysOSM.Data.TypedTables.OSM.TypedRows.Count = 0 Then
            Dim rowOSM As OSMTypedRow = _sysOSM.Data.TypedTables.OSM.NewRow
            With rowOSM
                .BeginEdit()
                .TypedItems.IDSubitem1 = _IDSubitem1
                If _IDSubitem2 = 0 Then
                    .SetNull.IDSubitem2()
                Else
                    .TypedItems.IDSubitem2 = _IDSubitem2
                End If
                .TypedItems.Data = _Data
                .TypedItems.ACWPPersonale = 0
                .TypedItems.ACWPMacchine = 0
                .TypedItems.ACWPMateriali = 0
                .TypedItems.CUMODCalcoloOreStandard = _CUMOD
                .EndEdit()
            End With
            _sysOSM.Data.TypedTables.OSM.Rows.Add(rowOSM)
        Else
            ' An existing row keeps its saved CUMOD and only gets the default when that field is
            ' null.
            With _sysOSM.Data.TypedTables.OSM.TypedRows(0)
                If .IsNull.CUMODCalcoloOreStandard Then .TypedItems.CUMODCalcoloOreStandard = _CUMOD
            End With
        End If

        ' This shows the row's CUMOD, which may be a saved value that differs from the default
        ' _CUMOD.
        txtCUMOD.Text = _sysOSM.Data.TypedTables.OSM.TypedRows(0).TypedItems.CUMODCalcoloOreStandard.ToString("#,##0.00")

        Dim sommaSIL As Double = 0
        ' The DataTable filter keeps only SIL rows whose IDOrdine is not null, and their Valore
        ' fields are summed.
        For Each rowSIL As SILTypedRow In _sysSIL.Data.TypedTables.SIL.Select(_sysSIL.Data.TypedTables.SIL.TypedColumns.IDOrdine.ColumnName & " IS NOT NULL")
            sommaSIL += rowSIL.TypedItems.Valore
        Next
        txtSILTerzi.Text = sommaSIL.ToString("#,##0.00")

        ' Third-party OSM is sommaSIL / K * (MOD / 100) / CUMOD, worked out once here with the
        ' default CUMOD and not the edited box. For example, 10000 / 2 * 0.40 / 25 = 80.00. A K or
        ' CUMOD of zero shows "Non calcolabile" instead.
        If _K = 0 Or _CUMOD = 0 Then
            txtOSMTerzi.Text = "Non calcolabile"
        Else
            txtOSMTerzi.Text = (sommaSIL / _K * (_MOD / 100) / _CUMOD).ToString("#,##0.00")
        End If

        txtACWPPersonale.Text = _sysOSM.Data.TypedTables.OSM.TypedRows(0).TypedItems.ACWPPersonale.ToString("#,##0.00")
        txtACWPMacchine.Text = _sysOSM.Data.TypedTables.OSM.TypedRows(0).TypedItems.ACWPMacchine.ToString("#,##0.00")
        txtACWPMateriali.Text = _sysOSM.Data.TypedTables.OSM.TypedRows(0).TypedItems.ACWPMateriali.ToString("#,##0.00")
        ' Third-party ACWP mirrors the SIL sum and is one of the four addends of the total.
        txtACWPTerzi.Text = txtSILTerzi.Text
        PopolaCampiCalcolati()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As RoutedEventArgs)
        ' Moving focus away first lets the LostFocus handler of the box being edited normalize it
        ' and refresh the totals before validation.
        txtACWPTotale.Focus()
        ' The checks run in order, and the first invalid box gets a message and focus. Nothing is
        ' written to the row until all four boxes pass.
        If Not IsNumeric(txtCUMOD.Text) Then
            MessageBox.Show("Il valore del campo 'C. U. MOD ns. personale:' non è un numero valido:" & vbCrLf & "impossibile completare l'operazione.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            txtCUMOD.Focus()
            Exit Sub
        End If
        If Not IsNumeric(txtACWPPersonale.Text) Then
            MessageBox.Show("Il valore del campo 'ACWP ns. personale:' non è un numero valido:" & vbCrLf & "impossibile completare l'operazione.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            txtACWPPersonale.Focus()
            Exit Sub
        End If
        If Not IsNumeric(txtACWPMateriali.Text) Then
            MessageBox.Show("Il valore del campo 'ACWP materiali:' non è un numero valido:" & vbCrLf & "impossibile completare l'operazione.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            txtACWPMateriali.Focus()
            Exit Sub
        End If
        If Not IsNumeric(txtACWPMacchine.Text) Then
            MessageBox.Show("Il valore del campo 'ACWP macchine:' non è un numero valido:" & vbCrLf & "impossibile completare l'operazione.", "Attenzione", MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
            txtACWPMacchine.Focus()
            Exit Sub
        End If
        ' The formatted text goes into numeric columns through Visual Basic's implicit string
        ' conversion.
        _sysOSM.Data.TypedTables.OSM.TypedRows(0).TypedItems.CUMODCalcoloOreStandard = txtCUMOD.Text
        _sysOSM.Data.TypedTables.OSM.TypedRows(0).TypedItems.ACWPPersonale = txtACWPPersonale.Text
        _sysOSM.Data.TypedTables.OSM.TypedRows(0).TypedItems.ACWPMacchine = txtACWPMacchine.Text
        _sysOSM.Data.TypedTables.OSM.TypedRows(0).TypedItems.ACWPMateriali = txtACWPMateriali.Text
        ' Update reports success as a Boolean. On failure the DBException message and source are
        ' shown and the window stays open with the edits still in the row.
        If _sysOSM.Update() Then
            ' OSM and the total are taken from the computed text boxes as shown, not recalculated.
            ' OSM is 0 when it could not be computed.
            _OSM = If(IsNumeric(txtOSMInterno.Text), CDbl(txtOSMInterno.Text), 0)
            ' The values are read back from the row after saving, so the caller sees what was
            ' stored.
            _CUMODInterno = _sysOSM.Data.TypedTables.OSM.TypedRows(0).TypedItems.CUMODCalcoloOreStandard
            _ACWPPersonale = _sysOSM.Data.TypedTables.OSM.TypedRows(0).TypedItems.ACWPPersonale
            _ACWPMacchine = _sysOSM.Data.TypedTables.OSM.TypedRows(0).TypedItems.ACWPMacchine
            _ACWPMateriali = _sysOSM.Data.TypedTables.OSM.TypedRows(0).TypedItems.ACWPMateriali
            _ACWPTotale = txtACWPTotale.Text
            Me.DialogResult = True
            Me.Close()
        Else
            MessageBox.Show("Errore durante l'aggiornamento dati nel database:" & vbCr & _sysOSM.DBException.Message & vbCr & _sysOSM.DBException.Source & vbCr, "Errore", MessageBoxButton.OK, MessageBoxImage.Error)
        End If
    End Sub

    Private Sub btnAnnulla_Click(sender As Object, e As RoutedEventArgs)
        ' Only the OSM and ACWP results are reset here, so CUMODInterno keeps whatever value it
        ' had.
        _OSM = 0
        _ACWPTotale = 0
        _ACWPPersonale = 0
        _ACWPMacchine = 0
        _ACWPMateriali = 0
        Me.DialogResult = False
        Me.Close()
    End Sub

    Private Sub btnPredefinito_Click(sender As Object, e As RoutedEventArgs)
        ' This restores the resolved default CUMOD, unformatted until the box next loses focus,
        ' and then recomputes.
        txtCUMOD.Text = _CUMOD
        PopolaCampiCalcolati()
    End Sub

    ''' <summary>
    ''' The four LostFocus handlers replace non-numeric text with 0.00 and reformat numbers with
    ''' thousands separators. That keeps the boxes convertible for PopolaCampiCalcolati.
    ''' </summary>
    Private Sub txtCUMOD_LostFocus(sender As Object, e As RoutedEventArgs) Handles txtCUMOD.LostFocus
        If Not IsNumeric(txtCUMOD.Text) Then
            txtCUMOD.Text = 0.ToString("#,##0.00")
        Else
            txtCUMOD.Text = CDbl(txtCUMOD.Text).ToString("#,##0.00")
        End If
        PopolaCampiCalcolati()
    End Sub

    Private Sub txtACWPPersonale_LostFocus(sender As Object, e As RoutedEventArgs) Handles txtACWPPersonale.LostFocus
        If Not IsNumeric(txtACWPPersonale.Text) Then
            txtACWPPersonale.Text = 0.ToString("#,##0.00")
        Else
            txtACWPPersonale.Text = CDbl(txtACWPPersonale.Text).ToString("#,##0.00")
        End If
        PopolaCampiCalcolati()
    End Sub

    Private Sub txtACWPMacchine_LostFocus(sender As Object, e As RoutedEventArgs) Handles txtACWPMacchine.LostFocus
        If Not IsNumeric(txtACWPMacchine.Text) Then
            txtACWPMacchine.Text = 0.ToString("#,##0.00")
        Else
            txtACWPMacchine.Text = CDbl(txtACWPMacchine.Text).ToString("#,##0.00")
        End If
        PopolaCampiCalcolati()
    End Sub

    Private Sub txtACWPMateriali_LostFocus(sender As Object, e As RoutedEventArgs) Handles txtACWPMateriali.LostFocus
        If Not IsNumeric(txtACWPMateriali.Text) Then
            txtACWPMateriali.Text = 0.ToString("#,##0.00")
        Else
            txtACWPMateriali.Text = CDbl(txtACWPMateriali.Text).ToString("#,##0.00")
        End If
        PopolaCampiCalcolati()
    End Sub

    Private Sub PopolaCampiCalcolati()
        ' Internal OSM is personnel ACWP divided by CUMOD, so 5000 / 25 gives 200.00. A CUMOD of
        ' zero shows "Non calcolabile", which OK later turns into 0.
        If CDbl(txtCUMOD.Text) = 0 Then
            txtOSMInterno.Text = "Non calcolabile"
        Else
            txtOSMInterno.Text = (CDbl(txtACWPPersonale.Text) / CDbl(txtCUMOD.Text)).ToString("#,##0.00")
        End If
        ' The total adds personnel, machine, material and third-party ACWP and skips any box that
        ' is not numeric. For example, 5000 + 1000 + 500 + 2000 = 8500.00.
        Dim totale As Double = 0
        If IsNumeric(txtACWPPersonale.Text) Then totale += CDbl(txtACWPPersonale.Text)
        If IsNumeric(txtACWPMacchine.Text) Then totale += CDbl(txtACWPMacchine.Text)
        If IsNumeric(txtACWPMateriali.Text) Then totale += CDbl(txtACWPMateriali.Text)
        If IsNumeric(txtACWPTerzi.Text) Then totale += CDbl(txtACWPTerzi.Text)
        txtACWPTotale.Text = totale.ToString("#,##0.00")
    End Sub

    ''' <summary>
    ''' Each read-only property returns its field as last set by OK or Cancel, or 0 if neither has
    ''' run.
    ''' </summary>
    Public ReadOnly Property OSM As Double
        Get
            Return _OSM
        End Get
    End Property

    ''' <summary>
    ''' CUMODInterno changes only when OK saves successfully.
    ''' </summary>
    Public ReadOnly Property CUMODInterno As Double
        Get
            Return _CUMODInterno
        End Get
    End Property

    Public ReadOnly Property ACWPTotale As Double
        Get
            Return _ACWPTotale
        End Get
    End Property

    Public ReadOnly Property ACWPPersonale As Double
        Get
            Return _ACWPPersonale
        End Get
    End Property

    Public ReadOnly Property ACWPMacchine As Double
        Get
            Return _ACWPMacchine
        End Get
    End Property

    Public ReadOnly Property ACWPMateriali As Double
        Get
            Return _ACWPMateriali
        End Get
    End Property

End Class
