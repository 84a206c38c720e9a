' Stand-in for Microsoft.Reporting.WinForms' ReportViewer control (assembly
' Microsoft.ReportViewer.WinForms), as used by ReportForm. Only the members 008 calls. It loads
' the RDLC template, checks that every data set the template declares has a registered source,
' asks for the subreports' sources, and lists the rows it was given, one grid per data set. It
' renders no report layout.
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Xml

Namespace Microsoft.Reporting.WinForms

    ''' <summary>
    ''' Page layouts of the real viewer. The stand-in has one plain layout only.
    ''' </summary>
    Public Enum DisplayMode
        Normal
        PrintLayout
    End Enum

    Public Class RenderingCompleteEventArgs
        Inherits EventArgs
    End Class

    Public Delegate Sub RenderingCompleteEventHandler(ByVal sender As Object, ByVal e As RenderingCompleteEventArgs)

    ''' <summary>
    ''' Shows the local report: the report's name, then for each data set of the template its name,
    ''' its row count and a read-only grid of its rows; then each subreport the same way. When the
    ''' template cannot be read or a data set has no source, only the message is shown. A subreport
    ''' in error shows its message in its place and the rest is still shown.
    ''' </summary>
    Public Class ReportViewer
        Inherits UserControl

#Region "Campi"

        ''' <summary>
        ''' Highest a grid grows before it scrolls on its own, in pixels.
        ''' </summary>
        Private Const ALTEZZA_MASSIMA_GRIGLIA As Integer = 400

        Private _LocalReport As New LocalReport
        Private ReadOnly _Pagina As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown,
                                                              .WrapContents = False, .AutoScroll = True, .BackColor = Color.White}

#End Region

        ''' <summary>
        ''' Raised at the end of every RefreshReport, whether or not the report could be shown.
        ''' </summary>
        Public Event RenderingComplete As RenderingCompleteEventHandler

        Public Sub New()
            Me.Controls.Add(_Pagina)
            AddHandler _Pagina.Resize, Sub() AdattaLarghezze()
        End Sub

        Public ReadOnly Property LocalReport As LocalReport
            Get
                Return _LocalReport
            End Get
        End Property

#Region "Metodi"

        ''' <summary>
        ''' Starts again with a new, empty LocalReport and an empty page.
        ''' </summary>
        Public Sub Reset()
            _LocalReport = New LocalReport
            SvuotaPagina()
        End Sub

        ''' <summary>
        ''' Shows the report again from the current template and data sources.
        ''' </summary>
        Public Sub RefreshReport()
            _Pagina.SuspendLayout()
            SvuotaPagina()
            Try
                Dim Definizione As XDocument = _LocalReport.CaricaDefinizione(_LocalReport.ReportEmbeddedResource)
                MostraReport(_LocalReport.NomeReport(), Definizione, _LocalReport.DataSources, New HashSet(Of String))
            Catch ex As InvalidOperationException
                AggiungiErrore(ex.Message)
            Catch ex As XmlException
                AggiungiErrore(ex.Message)
            End Try
            AdattaLarghezze()
            _Pagina.ResumeLayout()
            RaiseEvent RenderingComplete(Me, New RenderingCompleteEventArgs())
        End Sub

        ''' <summary>
        ''' The stand-in has one layout only, so the mode changes nothing.
        ''' </summary>
        Public Sub SetDisplayMode(ByVal Modo As DisplayMode)
        End Sub

#End Region

#Region "Visualizzazione"

        ''' <summary>
        ''' Checks the template's data sets against Fonti (InvalidOperationException naming every
        ''' data set without a source), shows them, then each subreport not shown yet: its sources
        ''' come from the SubreportProcessing handler.
        ''' </summary>
        Private Sub MostraReport(ByVal Nome As String, ByVal Definizione As XDocument, ByVal Fonti As ReportDataSourceCollection, ByVal Mostrati As HashSet(Of String))
            Dim NomiDataSet As List(Of String) = (From Elemento In Definizione.Descendants()
                                                 Where Elemento.Name.LocalName = "DataSet" AndAlso Elemento.Parent IsNot Nothing AndAlso Elemento.Parent.Name.LocalName = "DataSets"
                                                 Select CStr(Elemento.Attribute("Name"))).ToList()
            Dim Mancanti As List(Of String) = NomiDataSet.Where(Function(n) Not Fonti.Any(Function(f) f.Name = n)).ToList()
            If Mancanti.Count > 0 Then
                Throw New InvalidOperationException(String.Format("Report '{0}': non è stata fornita un'origine dati per i dataset {1}.", Nome, String.Join(", ", Mancanti.Select(Function(n) "'" & n & "'"))))
            End If

            AggiungiTitolo(Nome)
            For Each NomeDataSet As String In NomiDataSet
                AggiungiTabella(NomeDataSet, Fonti.First(Function(f) f.Name = NomeDataSet).Value)
            Next

            Dim Sottoreport As IEnumerable(Of String) = From Elemento In Definizione.Descendants()
                                                        Where Elemento.Name.LocalName = "ReportName" AndAlso Elemento.Parent IsNot Nothing AndAlso Elemento.Parent.Name.LocalName = "Subreport"
                                                        Select Elemento.Value.Trim()
            For Each NomeSottoreport As String In Sottoreport.ToList()
                If Not Mostrati.Add(NomeSottoreport) Then Continue For
                Dim Richiesta As New SubreportProcessingEventArgs(NomeSottoreport)
                _LocalReport.RichiediDatiSottoreport(Richiesta)
                Try
                    Dim DefinizioneSottoreport As XDocument = _LocalReport.CaricaDefinizione(_LocalReport.NomeRisorsaSottoreport(NomeSottoreport))
                    MostraReport(NomeSottoreport, DefinizioneSottoreport, Richiesta.DataSources, Mostrati)
                Catch ex As InvalidOperationException
                    AggiungiErrore(ex.Message)
                Catch ex As XmlException
                    AggiungiErrore(ex.Message)
                End Try
            Next
        End Sub

        Private Sub AggiungiTitolo(ByVal Nome As String)
            _Pagina.Controls.Add(New Label With {.Text = Nome, .AutoSize = True, .Font = New Font(Me.Font.FontFamily, 12, FontStyle.Bold), .Margin = New Padding(6, 12, 6, 6)})
        End Sub

        Private Sub AggiungiErrore(ByVal Messaggio As String)
            _Pagina.Controls.Add(New Label With {.Text = Messaggio, .AutoSize = True, .ForeColor = Color.DarkRed, .Margin = New Padding(6)})
        End Sub

        ''' <summary>
        ''' The data set's name and row count, then a read-only grid bound to its rows. The grid is
        ''' as high as its rows up to ALTEZZA_MASSIMA_GRIGLIA.
        ''' </summary>
        Private Sub AggiungiTabella(ByVal NomeDataSet As String, ByVal Dati As Object)
            Dim Elenco As IList = TryCast(ListBindingHelper.GetList(Dati), IList)
            Dim Righe As Integer = If(Elenco Is Nothing, 0, Elenco.Count)
            _Pagina.Controls.Add(New Label With {.Text = String.Format("{0} ({1} righe)", NomeDataSet, Righe), .AutoSize = True,
                                                 .Font = New Font(Me.Font, FontStyle.Bold), .Margin = New Padding(6, 6, 6, 2)})
            Dim Griglia As New DataGridView With {.ReadOnly = True, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
                                                  .RowHeadersVisible = False, .AutoGenerateColumns = True, .BackgroundColor = Color.White,
                                                  .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells, .Margin = New Padding(6, 0, 6, 6)}
            Griglia.Height = Math.Min(ALTEZZA_MASSIMA_GRIGLIA, Griglia.ColumnHeadersHeight + Righe * Griglia.RowTemplate.Height + SystemInformation.HorizontalScrollBarHeight + 3)
            Griglia.DataSource = Dati
            _Pagina.Controls.Add(Griglia)
        End Sub

        Private Sub SvuotaPagina()
            Dim Vecchi As Control() = _Pagina.Controls.Cast(Of Control)().ToArray()
            _Pagina.Controls.Clear()
            For Each Vecchio As Control In Vecchi
                Vecchio.Dispose()
            Next
        End Sub

        ''' <summary>
        ''' Grids take the page's width less the vertical scroll bar and margins.
        ''' </summary>
        Private Sub AdattaLarghezze()
            Dim Larghezza As Integer = Math.Max(100, _Pagina.ClientSize.Width - SystemInformation.VerticalScrollBarWidth - 12)
            For Each Griglia As DataGridView In _Pagina.Controls.OfType(Of DataGridView)()
                Griglia.Width = Larghezza
            Next
        End Sub

#End Region

    End Class

End Namespace
