' Shows one of five report templates in a WinForms report viewer, chosen by the enum value passed
' to the constructor along with a project id and an optional extra parameter. The constructor only
' stores these values, and all loading happens in the form's Load handler. That handler builds the
' matching business object and fills it. It then points the form's binding sources at tables in
' its Data and registers those sources under the dataset names each embedded template expects. The
' structure report also hooks subreport processing so its nested templates get their item tables,
' and each completed render switches the viewer to print layout.
Imports TorreNex.Business
Imports TorreNex.Parameters
Imports Microsoft.Reporting.WinForms
Public Class ReportForm

    ''' <summary>
    ''' Selects both the template and the data load in ReportForm_Load, where each of the five
    ''' values has its own branch.
    ''' </summary>
    Public Enum enumReports
        ElencoOrdini
        Certificato
        Struttura
        ElencoCertificati
        Ordine
    End Enum

    Private _Report As enumReports
    Private _IDProgetto As Integer
    ''' <summary>
    ''' Extra id used only by the Certificato and Ordine reports, which read it with CInt; the other
    ''' reports load by _IDProgetto instead.
    ''' </summary>
    Private _Parametro As Object

    Public Sub New(ByVal Report As enumReports, ByVal IDProgetto As Integer, Optional ByVal Parametro As Object = Nothing)

        ' Chiamata richiesta dalla finestra di progettazione.
        InitializeComponent()

        _Report = Report
        _IDProgetto = IDProgetto

        ' When Parametro is Nothing the field is left at its default Nothing, which CInt later
        ' turns into 0.
        If Not IsNothing(Parametro) Then
            _Parametro = Parametro
        End If

    End Sub

    Private Sub ReportForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Clears any previous report definition and data before the branch below sets a new
        ' embedded template and its sources.
        vwrVisualizzatoreReport.Reset()
        vwrVisualizzatoreReport.LocalReport.Dispose()

        Select Case _Report

            Case enumReports.ElencoOrdini

                Me.Text = "Elenco ordini"

                ' Loads by project id, then binds both the Progetto and MacroOrdine tables from
                ' the same filled Data.
                Dim objOrdineBusiness As New OrdineBusiness(New OrdineLoadByIDProgettoDatasetParameter(_IDProgetto))
                objOrdineBusiness.Fill()

                ProgettoTableBindingSource.DataSource = objOrdineBusiness.Data
                ' DataMember picks a table by name inside Data, so the name must match a table
                ' that Fill produced.
                ProgettoTableBindingSource.DataMember = "Progetto"
                MacroOrdineTableBindingSource.DataSource = objOrdineBusiness.Data
                MacroOrdineTableBindingSource.DataMember = "MacroOrdine"

                vwrVisualizzatoreReport.LocalReport.ReportEmbeddedResource = "TorreNex.WPFUI.rptElencoOrdini.rdlc"
                vwrVisualizzatoreReport.LocalReport.DataSources.Clear()
                ' The first argument must match a dataset name declared in the rdlc: here the
                ' project table is registered as TorreNex_Data_ProgettoTable, while the
                ' macro-order table uses its plain name.
                vwrVisualizzatoreReport.LocalReport.DataSources.Add(New ReportDataSource("TorreNex_Data_ProgettoTable", ProgettoTableBindingSource))
                vwrVisualizzatoreReport.LocalReport.DataSources.Add(New ReportDataSource("MacroOrdine", MacroOrdineTableBindingSource))

            Case enumReports.Certificato

                Me.Text = "Certificato"

                ' Loads by the id in _Parametro rather than by project id; for example, a
                ' Parametro of 42 becomes CInt 42, and one Fill returns the certificate view,
                ' certificate and project tables for it.
                Dim objReportCertificatoBusiness As New ReportCertificatoBusiness(New ReportCertificatoLoadByIDMacroOrdineAndIDCertificatoDatasetParameter(CInt(_Parametro)))
                objReportCertificatoBusiness.Fill()

                ViewReportCertificatoTableBindingSource.DataSource = objReportCertificatoBusiness.Data
                ViewReportCertificatoTableBindingSource.DataMember = "ViewReportCertificato"
                CertificatoTableBindingSource.DataSource = objReportCertificatoBusiness.Data
                CertificatoTableBindingSource.DataMember = "Certificato"
                ProgettoTableBindingSource.DataSource = objReportCertificatoBusiness.Data
                ProgettoTableBindingSource.DataMember = "Progetto"

                vwrVisualizzatoreReport.LocalReport.ReportEmbeddedResource = "TorreNex.WPFUI.rptCertificato.rdlc"
                vwrVisualizzatoreReport.LocalReport.DataSources.Clear()
                vwrVisualizzatoreReport.LocalReport.DataSources.Add(New ReportDataSource("TorreNex_Data_ViewReportCertificatoTable", ViewReportCertificatoTableBindingSource))
                vwrVisualizzatoreReport.LocalReport.DataSources.Add(New ReportDataSource("TorreNex_Data_CertificatoTable", CertificatoTableBindingSource))
                vwrVisualizzatoreReport.LocalReport.DataSources.Add(New ReportDataSource("TorreNex_Data_ProgettoTable", ProgettoTableBindingSource))

            Case enumReports.Struttura

                Me.Text = "Struttura WBS"

                Dim objProgettoBusiness As New ProgettoBusiness(New ProgettoLoadByIDProgettoDatasetParameter(_IDProgetto))
                objProgettoBusiness.Fill()

                ProgettoTableBindingSource.DataSource = objProgettoBusiness.Data
                ProgettoTableBindingSource.DataMember = "Progetto"
                ItemTableBindingSource.DataSource = objProgettoBusiness.Data
                ItemTableBindingSource.DataMember = "Item"
                ' Sort orders each binding source by its Ordine column ascending, so items and
                ' both subitem levels appear in that sequence.
                ItemTableBindingSource.Sort = "Ordine"
                ' The subitem sources are not added to the main report; they are handed over
                ' later, in SubreportProcessing.
                Subitem1TableBindingSource.DataSource = objProgettoBusiness.Data
                Subitem1TableBindingSource.DataMember = "Subitem1"
                Subitem1TableBindingSource.Sort = "Ordine"
                Subitem2TableBindingSource.DataSource = objProgettoBusiness.Data
                Subitem2TableBindingSource.DataMember = "Subitem2"
                Subitem2TableBindingSource.Sort = "Ordine"

                vwrVisualizzatoreReport.LocalReport.ReportEmbeddedResource = "TorreNex.WPFUI.rptStruttura.rdlc"
                vwrVisualizzatoreReport.LocalReport.DataSources.Clear()
                vwrVisualizzatoreReport.LocalReport.DataSources.Add(New ReportDataSource("TorreNex_Data_ProgettoTable", ProgettoTableBindingSource))
                vwrVisualizzatoreReport.LocalReport.DataSources.Add(New ReportDataSource("Item", ItemTableBindingSource))
                ' The item source is registered under two names, so template references to either
                ' dataset name resolve to the same sorted rows.
                vwrVisualizzatoreReport.LocalReport.DataSources.Add(New ReportDataSource("TorreNex_Data_ItemTable", ItemTableBindingSource))

                ' Subreports ask for their data through this event at render time, so without the
                ' handler the nested templates would have no data sources.
                AddHandler vwrVisualizzatoreReport.LocalReport.SubreportProcessing, AddressOf SubreportProcessing

            Case enumReports.ElencoCertificati

                Me.Text = "Elenco certificati"

                Dim objCertificatoBusiness As New CertificatoBusiness(New CertificatoLoadByIDProgettoDatasetParameter(_IDProgetto))
                objCertificatoBusiness.Fill()

                ProgettoTableBindingSource.DataSource = objCertificatoBusiness.Data
                ProgettoTableBindingSource.DataMember = "Progetto"
                CertificatoTableBindingSource.DataSource = objCertificatoBusiness.Data
                CertificatoTableBindingSource.DataMember = "Certificato"

                vwrVisualizzatoreReport.LocalReport.ReportEmbeddedResource = "TorreNex.WPFUI.rptElencoCertificati.rdlc"
                vwrVisualizzatoreReport.LocalReport.DataSources.Clear()
                vwrVisualizzatoreReport.LocalReport.DataSources.Add(New ReportDataSource("TorreNex_Data_ProgettoTable", ProgettoTableBindingSource))
                vwrVisualizzatoreReport.LocalReport.DataSources.Add(New ReportDataSource("Certificato", CertificatoTableBindingSource))

            Case enumReports.Ordine

                Me.Text = "Ordine"

                ' Uses the same business class as the order list, but loads by the macro-order id
                ' in _Parametro and adds the Ordine table.
                Dim objOrdineBusiness As New OrdineBusiness(New OrdineLoadByIdMacroOrdineDatasetParameter(CInt(_Parametro)))
                objOrdineBusiness.Fill()

                ProgettoTableBindingSource.DataSource = objOrdineBusiness.Data
                ProgettoTableBindingSource.DataMember = "Progetto"
                MacroOrdineTableBindingSource.DataSource = objOrdineBusiness.Data
                MacroOrdineTableBindingSource.DataMember = "MacroOrdine"
                OrdineTableBindingSource.DataSource = objOrdineBusiness.Data
                OrdineTableBindingSource.DataMember = "Ordine"

                vwrVisualizzatoreReport.LocalReport.ReportEmbeddedResource = "TorreNex.WPFUI.rptOrdine.rdlc"
                vwrVisualizzatoreReport.LocalReport.DataSources.Clear()
                ' This template expects the project table under "Progetto" rather than
                ' "TorreNex_Data_ProgettoTable".
                vwrVisualizzatoreReport.LocalReport.DataSources.Add(New ReportDataSource("Progetto", ProgettoTableBindingSource))
                vwrVisualizzatoreReport.LocalReport.DataSources.Add(New ReportDataSource("MacroOrdine", MacroOrdineTableBindingSource))
                vwrVisualizzatoreReport.LocalReport.DataSources.Add(New ReportDataSource("Ordine", OrdineTableBindingSource))

        End Select

        vwrVisualizzatoreReport.RefreshReport()
        vwrVisualizzatoreReport.RefreshReport()

    End Sub

    ''' <summary>
    ''' Runs for each subreport instance during rendering and matches e.ReportPath exactly, so any
    ''' other path gets no data sources. Each subitem table is bound whole, with no filter applied
    ''' here, and under two dataset names, like the main item table.
    ''' </summary>
    Private Sub SubreportProcessing(ByVal sender As Object, ByVal e As Microsoft.Reporting.WinForms.SubreportProcessingEventArgs)

        If e.ReportPath = "subrptSubitem1" Then
            e.DataSources.Add(New ReportDataSource("Subitem1", Subitem1TableBindingSource))
            e.DataSources.Add(New ReportDataSource("TorreNex_Data_Subitem1Table", Subitem1TableBindingSource))
        End If

        If e.ReportPath = "subrptSubitem2" Then
            e.DataSources.Add(New ReportDataSource("Subitem2", Subitem2TableBindingSource))
            e.DataSources.Add(New ReportDataSource("TorreNex_Data_Subitem2Table", Subitem2TableBindingSource))
        End If

    End Sub

    ''' <summary>
    ''' Runs after each render and switches the viewer to print layout, so the report is shown as
    ''' paginated pages instead of the normal interactive view.
    ''' </summary>
    Private Sub vwrVisualizzatoreReport_RenderingComplete(ByVal sender As Object, ByVal e As RenderingCompleteEventArgs) Handles vwrVisualizzatoreReport.RenderingComplete

        vwrVisualizzatoreReport.SetDisplayMode(DisplayMode.PrintLayout)

    End Sub

End Class
