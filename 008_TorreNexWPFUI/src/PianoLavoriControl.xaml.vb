' Shows a project's work plan in PianoControl1 and lets the user filter it by macro-activity and
' open related dialogs. The project ID, set through the constructor or the IDProgetto property,
' drives every load. DataBind loads the plan data for the project and assigns it as Datasource,
' with the filter taken from the combo. The Loaded handler fills that combo with the project's
' items. Dialog buttons call Refresh when the dialog is confirmed, which reloads the data through
' DatasourceRefresh, or call DataBind when dates change.
Imports System.Windows
Imports System.Windows.Controls
Imports TorreNex.Business
Imports TorreNex.Parameters

''' <summary>
''' Logica di interazione per PianoLavoriControl.xaml
''' </summary>
Public Partial Class PianoLavoriControl

    ''' <summary>
    ''' Project ID read by every loader and dialog in the control; it stays zero until the
    ''' parameterized constructor or the IDProgetto setter assigns it.
    ''' </summary>
    Dim _IDProgetto As Integer

#Region "Inizializzazione"

    ''' <summary>
    ''' Designer constructor: it binds nothing, so the plan appears only once IDProgetto is set, and
    ''' the Loaded handler uses whatever ID is held at that moment.
    ''' </summary>
    Public Sub New()
        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()
        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
    End Sub

    Public Sub New(IDProgetto As Integer)
        MyBase.New()

        ' Chiamata richiesta dalla finestra di progettazione.
        Me.InitializeComponent()

        ' The ID must be stored before DataBind, because DataBind reads it to choose which project
        ' to load.
        Me._IDProgetto = IDProgetto

        ' The combo is still empty here because Loaded has not fired yet, so SelectedValue is
        ' Nothing and the plan is bound with filter 0.
        Me.DataBind()

        ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent().
    End Sub

    Private Sub PianoLavoriControl_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        'Caricamento macroattività
        Dim BusItem As ItemBusiness
        Dim ItemConfigurationParameter As ItemDataSetBaseParameter

        ItemConfigurationParameter = New ItemLoadByIDProgettoDatasetParameter(Me._IDProgetto)
        BusItem = New ItemBusiness(ItemConfigurationParameter)
        BusItem.Fill()

        For Each macro As TorreNex.Data.ItemTypedRow In BusItem.Data.TypedTables.Item.Rows
            ' Prefixes each description with its code, so code "A1" with description "Scavi" is
            ' shown as "[A1] Scavi"; no save is called on these rows here.
            macro.TypedItems.Descrizione = "[" & macro.TypedItems.Codice & "] " & macro.TypedItems.Descrizione
        Next

        ' The combo displays Descrizione and returns IDItem as SelectedValue, which DataBind then
        ' passes to the plan as the filter.
        Me.cmbMacroAttività.ItemsSource = BusItem.Data.TypedTables.Item.DefaultView
        Me.cmbMacroAttività.DisplayMemberPath = BusItem.Data.TypedTables.Item.TypedColumns.Descrizione.ColumnName
        Me.cmbMacroAttività.SelectedValuePath = BusItem.Data.TypedTables.Item.TypedColumns.IDItem.ColumnName
    End Sub

#End Region

#Region "Menu a elenco (ComboBox)"

    ''' <summary>
    ''' Any change of selection, including clearing it, rebinds the plan with the new filter.
    ''' </summary>
    Private Sub cmbMacroAttività_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cmbMacroAttività.SelectionChanged
        DataBind()
    End Sub

    Private Sub btnTutto_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        ' A cleared selection makes DataBind compute filter 0, so the full plan is shown.
        Me.cmbMacroAttività.SelectedValue = Nothing
        DataBind()
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Refresh()
    End Sub

    Private Sub btnIntestazione_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim frm As New IntestazioneWindow(Me._IDProgetto)

        ' ShowDialog returns a Nullable(Of Boolean), and this branch runs only on True; changed
        ' dates call for a full DataBind, while other changes only need a Refresh of values.
        If frm.ShowDialog Then
            If frm.DateModificate Then
                DataBind()
            Else
                Refresh()
            End If
        End If
    End Sub

    Private Sub btnBudget_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim frm As New BudgetMacroForm(Me._IDProgetto)
        frm.ShowDialog()

        ' The plan is reloaded only when this Windows Forms dialog closes with OK, and the dialog
        ' is disposed after use.
        If frm.DialogResult = Forms.DialogResult.OK Then Me.Refresh()
        frm.Dispose()
    End Sub

    Private Sub btnNonOrdinato_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim frm As New NonOrdinatoMacroForm(Me._IDProgetto)
        frm.ShowDialog()

        If frm.DialogResult = Forms.DialogResult.OK Then Me.Refresh()
        frm.Dispose()
    End Sub

    Private Sub btnOrdinato_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim frm As New OrdinatoMacroForm(Me._IDProgetto)
        frm.ShowDialog()

        If frm.DialogResult = Forms.DialogResult.OK Then Me.Refresh()
        frm.Dispose()
    End Sub

    Private Sub btnImprevisti_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim frm As New ImprevistiMacroForm(Me._IDProgetto)
        frm.ShowDialog()

        If frm.DialogResult = Forms.DialogResult.OK Then Me.Refresh()
        frm.Dispose()
    End Sub

    Private Sub btnGrafico_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim frm As New GraficoWindow

        ' The chart gets the same data source and mode that the plan control currently holds.
        frm.IsPianoFinanziario = Me.PianoControl1.IsPianoFinanziario
        frm.Datasource = Me.PianoControl1.Datasource
        frm.ShowDialog()
    End Sub

    Private Sub btnExcel_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim dlg As New Microsoft.Win32.SaveFileDialog

        dlg.Title = "Importa progetto"
        dlg.FileName = ""
        dlg.DefaultExt = ".xls"
        dlg.Filter = "Excel (.xls)|*.xls"
        dlg.CheckPathExists = True

        If dlg.ShowDialog Then
            Try
                Dim frm As New GraficoWindow
                Dim dt As DataTable
                Dim Html As String

                frm.IsPianoFinanziario = Me.PianoControl1.IsPianoFinanziario
                frm.Datasource = Me.PianoControl1.Datasource
                ' The chart window is created only to build the export table through
                ' CreaDataTableExcel, and it is closed without being shown.
                dt = frm.CreaDataTableExcel
                frm.Close()

                Html = RestituisciHTMLTabella(dt)
                ' The HTML table is written under the chosen .xls name, and False overwrites any
                ' existing file; any failure in building or writing shows its message instead of
                ' propagating.
                My.Computer.FileSystem.WriteAllText(dlg.FileName, Html, False)
            Catch ex As Exception
                MessageBox.Show(ex.Message, "Errore esportazione Excel")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Builds a header row of bold column names, then one row for each DataRow with cells in column
    ''' order, HTML-encoding both names and values.
    ''' </summary>
    Private Function RestituisciHTMLTabella(Dati As DataTable) As String
        Dim sb As New System.Text.StringBuilder
        Dim numcol As Integer

        sb.AppendLine("<table border=both>")

        numcol = Dati.Columns.Count
        sb.AppendLine("<tr>")
        For c As Integer = 0 To numcol - 1
            sb.AppendLine("<td>")
            sb.AppendLine("<b>" & System.Net.WebUtility.HtmlEncode(Dati.Columns(c).ColumnName) & "</b>")
            sb.AppendLine("</td>")
        Next
        sb.AppendLine("</tr>")

        For Each r As DataRow In Dati.Rows
            sb.AppendLine("<tr>")
            For c As Integer = 0 To numcol - 1
                sb.AppendLine("<td>")
                ' A DBNull cell gets a non-breaking space so it is not empty, and any other value
                ' is converted with CStr.
                If IsDBNull(r(c)) Then
                    sb.AppendLine("&nbsp;")
                Else
                    sb.AppendLine(System.Net.WebUtility.HtmlEncode(CStr(r(c))))
                End If
                sb.AppendLine("</td>")
            Next
            sb.AppendLine("</tr>")
        Next

        sb.AppendLine("</table>")

        Return sb.ToString
    End Function

#End Region

#Region "Pulsanti"

    Private Sub btnElencoOrdini_Click(sender As Object, e As RoutedEventArgs)
        Dim frm As New ElencoOrdiniWindow(Me._IDProgetto)
        ' The plan is reloaded only when the dialog returns True.
        If frm.ShowDialog Then Me.Refresh()
    End Sub

    Private Sub btnCP_Click(sender As Object, e As RoutedEventArgs)
        Dim frm As New ElencoCertificatiWindow(Me._IDProgetto)
        If frm.ShowDialog Then Me.Refresh()
    End Sub

    Private Sub btnStampa_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Dim frm As New StampaPianoForm()

        frm.Datasource = Me.PianoControl1.Datasource
        frm.IsPianoFinanziario = Me.PianoControl1.IsPianoFinanziario
        frm.ShowDialog()
    End Sub
#End Region

    Public Property IDProgetto As Integer
        Get
            Return Me._IDProgetto
        End Get
        Set(value As Integer)
            Me._IDProgetto = value
            ' Setting the ID reloads the plan for the new project at once, using the current combo
            ' filter.
            Me.DataBind()
        End Set
    End Property

    ''' <summary>
    ''' Full bind: it loads the plan for _IDProgetto and sets the mode and the filter before
    ''' assigning Datasource.
    ''' </summary>
    Private Sub DataBind()
        Dim BusLavori As LavoriFinanziarioBusiness
        Dim LavoriFinanziarioConfigurationParameter As LavoriFinanziarioDataSetBaseParameter

        LavoriFinanziarioConfigurationParameter = New LavoriFinanziarioLoadByIDProgettoDatasetParameter(Me._IDProgetto)
        BusLavori = New LavoriFinanziarioBusiness(LavoriFinanziarioConfigurationParameter)
        BusLavori.Fill()

        Me.PianoControl1.IsPianoFinanziario = False
        ' With no selection the filter is 0, and with a selected item whose IDItem is 15 the
        ' filter is 15.
        Me.PianoControl1.FiltroItem = CInt(IIf(Me.cmbMacroAttività.SelectedValue Is Nothing, 0, Me.cmbMacroAttività.SelectedValue))
        Me.PianoControl1.Datasource = BusLavori.Data

        BusLavori = Nothing
    End Sub

    ''' <summary>
    ''' Runs the same load as DataBind but assigns DatasourceRefresh and leaves FiltroItem as it is,
    ''' so the current filter is kept.
    ''' </summary>
    Private Sub Refresh()
        Dim BusLavori As LavoriFinanziarioBusiness
        Dim LavoriFinanziarioConfigurationParameter As LavoriFinanziarioDataSetBaseParameter

        LavoriFinanziarioConfigurationParameter = New LavoriFinanziarioLoadByIDProgettoDatasetParameter(Me._IDProgetto)
        BusLavori = New LavoriFinanziarioBusiness(LavoriFinanziarioConfigurationParameter)
        BusLavori.Fill()

        Me.PianoControl1.IsPianoFinanziario = False
        Me.PianoControl1.DatasourceRefresh = BusLavori.Data

        BusLavori = Nothing
    End Sub
End Class
