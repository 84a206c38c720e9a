' Shows, for one month and one Subitem1 or Subitem2, a read-only summary: the activity codes, a
' value derived from the OSM personnel cost and a list of per-order controls with scaled SIL
' amounts. The constructor only stores the period and IDs; the Loaded handler picks the load
' parameters by whether IDSubitem2 is zero, fills both business objects, then reads their typed
' tables to size the window and build the controls. The standard-hours factors come from the
' subitem row or, when any of them is null, from the project row, and are shared by the personnel
' value and every order control. Cancel closes the dialog with a false result.
Imports System.Windows
Imports TorreNex.Business
Imports TorreNex.Parameters

''' <summary>
''' Logica di interazione per OSMWindow.xaml
''' </summary>
Partial Public Class OSMWindow
    Inherits System.Windows.Window

    ''' <summary>
    ''' Reporting month; it is passed to both load parameters and written into a new OSM row.
    ''' </summary>
    Private _Data As Date
    Private _IDSubitem1 As Integer
    ''' <summary>
    ''' Zero means no Subitem2, so loading and display then work at Subitem1 level.
    ''' </summary>
    Private _IDSubitem2 As Integer

    Private _sysOSM As OSMBusiness
    Private _sysSIL As SILBusiness

    ''' <summary>
    ''' Backing field for Valore, reset to zero when the dialog is cancelled.
    ''' </summary>
    Private _Valore As Double = 0

    ''' <summary>
    ''' IDSubitem2 defaults to 0, which selects the Subitem1 level. No data is read here; loading
    ''' waits for the Loaded event, after InitializeComponent has created the named controls.
    ''' </summary>
    Sub New(ByVal Data As Date, ByVal IDSubitem1 As Integer, Optional ByVal IDSubitem2 As Integer = 0)

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
        _Data = Data
        _IDSubitem1 = IDSubitem1
        _IDSubitem2 = IDSubitem2
    End Sub

    Private Sub OSMWindow_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Dim osmitem As Data.OSMTypedRow
        Dim Ordine_row As Data.OrdineTypedRow
        Dim sil_row As Data.SILTypedRow
        Dim subitem1_row As Data.Subitem1TypedRow
        Dim subitem2_row As Data.Subitem2TypedRow
        Dim progetto_row As Data.ProgettoTypedRow

        Dim k_oresuactual, mod_oresuactual, cu_modoresuactual, sil_valore As Double

        Dim sil_control As SILOSMControl

        ' Month name and four-digit year, formatted with the current culture.
        txtPeriodo.Text = _Data.ToString("MMMM yyyy")

        'Carica i dati associati al sommario
        If _IDSubitem2 = 0 Then

            ' With no Subitem2 both business objects load by Subitem1 and the period, otherwise by
            ' Subitem2 and the period, so OSM and SIL data always refer to the same level.
            _sysOSM = New OSMBusiness(New OSMLoadByIDSubitem1AndDataDatasetParameter(_IDSubitem1, _Data))
            _sysSIL = New SILBusiness(New SILLoadByIDSubitem1AndDataDatasetParameter(_IDSubitem1, _Data))

        Else

            _sysOSM = New OSMBusiness(New OSMLoadByIDSubitem2AndDataDatasetParameter(_IDSubitem2, _Data))
            _sysSIL = New SILBusiness(New SILLoadByIDSubitem2AndDataDatasetParameter(_IDSubitem2, _Data))

        End If

        ' Both fills must run before any typed table is read below; the code then reads row 0 of
        ' the Item, Subitem1, Subitem2 and Progetto tables, so the loaded data must hold at least
        ' one such row.
        _sysOSM.Fill()
        _sysSIL.Fill()

        ' Base height of 201 plus 29 per order control, e.g. 5 orders give 346; capped at the
        ' primary screen height.
        Me.Height = (201 + 29 * _sysSIL.Data.TypedTables.Ordine.Rows.Count)
        If (Me.Height > SystemParameters.PrimaryScreenHeight) Then
            Me.Height = SystemParameters.PrimaryScreenHeight
        End If

        'attività
        txtAttivita.Text = "[" & _sysOSM.Data.TypedTables.Item.TypedRows(0).TypedItems.Codice & If(_sysOSM.Data.TypedTables.Item.TypedRows(0).IsNull.CodiceCliente(), "", " - " & _sysOSM.Data.TypedTables.Item.TypedRows(0).TypedItems.CodiceCliente) & "] " &
                            _sysOSM.Data.TypedTables.Item.TypedRows(0).TypedItems.Descrizione & vbNewLine &
                            "   [" & _sysOSM.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.Codice & If(_sysOSM.Data.TypedTables.Subitem1.TypedRows(0).IsNull.CodiceCliente(), "", " - " & _sysOSM.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.CodiceCliente) & "] " &
                            _sysOSM.Data.TypedTables.Subitem1.TypedRows(0).TypedItems.Descrizione
        ' The Subitem2 line is indented further, giving three levels Item, Subitem1, Subitem2;
        ' CodiceCliente is appended after " - " only when it is not null.
        If _IDSubitem2 <> 0 Then
            With txtAttivita
                .Text = .Text & vbNewLine &
                        "      [" & _sysOSM.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.Codice & If(_sysOSM.Data.TypedTables.Subitem2.TypedRows(0).IsNull.CodiceCliente(), "", " - " & _sysOSM.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.CodiceCliente) & "] " &
                        _sysOSM.Data.TypedTables.Subitem2.TypedRows(0).TypedItems.Descrizione
            End With
        End If

        ' With no OSM record for the period, a row with zero ACWP amounts is added to the loaded
        ' table so OSM row 0 exists for the personnel value below.
        If _sysOSM.Data.TypedTables.OSM.TypedRows.Count = 0 Then
            osmitem = DirectCast(_sysOSM.Data.TypedTables.OSM.NewRow, Data.OSMTypedRow)
            osmitem.BeginEdit()
            osmitem.TypedItems.IDSubitem1 = _IDSubitem1
            ' IDSubitem2 stays null at Subitem1 level, matching a zero _IDSubitem2.
            If _IDSubitem2 = 0 Then osmitem.SetNull.IDSubitem2() Else osmitem.TypedItems.IDSubitem2 = _IDSubitem2
            osmitem.TypedItems.Data = _Data
            osmitem.TypedItems.ACWPPersonale = 0
            osmitem.TypedItems.ACWPMacchine = 0
            osmitem.TypedItems.ACWPMateriali = 0
            osmitem.SetNull.CUMODCalcoloOreStandard()
            osmitem.EndEdit()
            _sysOSM.Data.TypedTables.OSM.Rows.Add(osmitem)
        End If

        'Carica dati relativi ai rientri e inseriscili nell'interfaccia
        k_oresuactual = 0
        ' All three factors start at 0, so a factor found nowhere makes the results "Non
        ' calcolabile".
        mod_oresuactual = 0
        cu_modoresuactual = 0
        sil_valore = 0

        If _IDSubitem2 = 0 Then

            subitem1_row = _sysSIL.Data.TypedTables.Subitem1.TypedRows(0)
            ' If any one of the three factors is null on the subitem, all three are taken from the
            ' project instead, each only where the project has it; e.g. a subitem with K=2 and Mod
            ' null uses the project's K, not 2.
            If subitem1_row.IsNull.KCalcoloOreStandard Or subitem1_row.IsNull.ModCalcoloOreStandard Or subitem1_row.IsNull.CUModCalcoloOreStandard Then
                'Se il SubItem1 possiede valori nulli usa quelli predefiniti dal progetto
                progetto_row = _sysSIL.Data.TypedTables.Progetto.TypedRows(0)
                If Not progetto_row.IsNull.KCalcoloOreStandard Then k_oresuactual = progetto_row.TypedItems.KCalcoloOreStandard
                If Not progetto_row.IsNull.ModCalcoloOreStandard Then mod_oresuactual = progetto_row.TypedItems.ModCalcoloOreStandard
                If Not progetto_row.IsNull.CUModCalcoloOreStandard Then cu_modoresuactual = progetto_row.TypedItems.CUModCalcoloOreStandard
                progetto_row = Nothing
            Else
                'Se il SubItem1 contiene almeno un valore non nullo
                If Not subitem1_row.IsNull.KCalcoloOreStandard Then k_oresuactual = subitem1_row.TypedItems.KCalcoloOreStandard
                If Not subitem1_row.IsNull.ModCalcoloOreStandard Then mod_oresuactual = subitem1_row.TypedItems.ModCalcoloOreStandard
                If Not subitem1_row.IsNull.CUModCalcoloOreStandard Then cu_modoresuactual = subitem1_row.TypedItems.CUModCalcoloOreStandard
            End If
            subitem1_row = Nothing

        Else

            subitem2_row = _sysSIL.Data.TypedTables.Subitem2.TypedRows(0)
            ' Same rule as for Subitem1, applied to the Subitem2 row.
            If subitem2_row.IsNull.KCalcoloOreStandard Or subitem2_row.IsNull.ModCalcoloOreStandard Or subitem2_row.IsNull.CUModCalcoloOreStandard Then
                'Se il Subitem2 possiede valori nulli usa quelli predefiniti dal progetto
                progetto_row = _sysSIL.Data.TypedTables.Progetto.TypedRows(0)
                If Not progetto_row.IsNull.KCalcoloOreStandard Then k_oresuactual = progetto_row.TypedItems.KCalcoloOreStandard
                If Not progetto_row.IsNull.ModCalcoloOreStandard Then mod_oresuactual = progetto_row.TypedItems.ModCalcoloOreStandard
                If Not progetto_row.IsNull.CUModCalcoloOreStandard Then cu_modoresuactual = progetto_row.TypedItems.CUModCalcoloOreStandard
                progetto_row = Nothing
            Else
                'Se il Subitem2 contiene almeno un valore non nullo
                If Not subitem2_row.IsNull.KCalcoloOreStandard Then k_oresuactual = subitem2_row.TypedItems.KCalcoloOreStandard
                If Not subitem2_row.IsNull.ModCalcoloOreStandard Then mod_oresuactual = subitem2_row.TypedItems.ModCalcoloOreStandard
                If Not subitem2_row.IsNull.CUModCalcoloOreStandard Then cu_modoresuactual = subitem2_row.TypedItems.CUModCalcoloOreStandard
            End If
            subitem2_row = Nothing

        End If

        ' Personnel ACWP divided by the CUMod factor, e.g. 500 / 25 shows "20.00"; a zero factor
        ' shows "Non calcolabile" instead of dividing by zero. A newly added OSM row gives 0.00.
        txtValore.Text = If(cu_modoresuactual = 0, "Non calcolabile", (_sysOSM.Data.TypedTables.OSM.TypedRows(0).TypedItems.ACWPPersonale / cu_modoresuactual).ToString("#,##0.00"))

        'Prepara controlli SIL
        For Each Ordine_row In _sysSIL.Data.TypedTables.Ordine.Rows
            ' One control per order, stacked in stkpnlSIL in the order the rows appear in the
            ' Ordine table.
            sil_control = New SILOSMControl
            With sil_control
                .ID = Ordine_row.TypedItems.IDOrdine
                .IsReadOnlyValore = True
                .Etichetta = Ordine_row.TypedItems.Fornitore & " (n. " & Ordine_row.TypedItems.NumeroOrdine & " del " & Ordine_row.TypedItems.DataOrdine.ToString("dd/MM/yyyy") & ")"
                .FormatoValore = "#,##0.##"
                ' Reset for each order so an order without a SIL row shows 0, not the previous
                ' order's amount.
                sil_valore = 0
                ' Only the first SIL row matching the order ID is used.
                If _sysSIL.Data.TypedTables.SIL.Select(_sysSIL.Data.TypedTables.SIL.TypedColumns.IDOrdine.ColumnName & " = " & Ordine_row.TypedItems.IDOrdine).Length > 0 Then
                    sil_row = DirectCast(_sysSIL.Data.TypedTables.SIL.Select(_sysSIL.Data.TypedTables.SIL.TypedColumns.IDOrdine.ColumnName & " = " & Ordine_row.TypedItems.IDOrdine)(0), Data.SILTypedRow)
                    sil_valore = sil_row.TypedItems.Valore
                End If
                ' Either divisor being zero would divide by zero, so text replaces the number.
                If k_oresuactual = 0 Or cu_modoresuactual = 0 Then
                    .ValoreTesto = "Non calcolabile"
                Else
                    ' Example: SIL value 1000, K 2, Mod 50, CUMod 25 gives 1000 / 2 = 500, times
                    ' 0.5 = 250, divided by 25 = 10.
                    .Valore = sil_valore / k_oresuactual * (mod_oresuactual / 100) / cu_modoresuactual
                End If
            End With
            stkpnlSIL.Children.Add(sil_control)
        Next
    End Sub

    ''' <summary>
    ''' Zeroes Valore and closes with DialogResult False, so ShowDialog returns False.
    ''' </summary>
    Private Sub btnAnnulla_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)

        _Valore = 0
        Me.DialogResult = False

        Me.Close()

    End Sub

    ''' <summary>
    ''' Meant to be read after the dialog has closed.
    ''' </summary>
    Public ReadOnly Property Valore As Double
        Get
            Return _Valore
        End Get
    End Property
End Class
