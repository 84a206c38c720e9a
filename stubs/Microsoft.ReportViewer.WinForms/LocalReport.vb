' Stand-in for Microsoft.Reporting.WinForms' LocalReport, ReportDataSource and subreport event
' (assembly Microsoft.ReportViewer.WinForms), as used by ReportForm. Only the members 008 calls.
Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Reflection
Imports System.Runtime.CompilerServices

Namespace Microsoft.Reporting.WinForms

    ''' <summary>
    ''' A named source of rows for one data set of a report template.
    ''' </summary>
    Public Class ReportDataSource

        ''' <summary>
        ''' Name must equal the DataSet name in the template. Value holds the rows: a
        ''' BindingSource, a DataTable or any other list.
        ''' </summary>
        Public Sub New(ByVal Nome As String, ByVal Valore As Object)
            Me.Name = Nome
            Me.Value = Valore
        End Sub

        Public ReadOnly Property Name As String

        Public ReadOnly Property Value As Object

    End Class

    Public Class ReportDataSourceCollection
        Inherits Collection(Of ReportDataSource)
    End Class

    Public Delegate Sub SubreportProcessingEventHandler(ByVal sender As Object, ByVal e As SubreportProcessingEventArgs)

    ''' <summary>
    ''' Asks the caller for the data sources of one subreport.
    ''' </summary>
    Public Class SubreportProcessingEventArgs
        Inherits EventArgs

        Private ReadOnly _DataSources As New ReportDataSourceCollection

        Friend Sub New(ByVal NomeReport As String)
            Me.ReportPath = NomeReport
        End Sub

        ''' <summary>
        ''' The subreport's name as the template's Subreport element gives it (its ReportName),
        ''' e.g. "subrptSubitem1".
        ''' </summary>
        Public ReadOnly Property ReportPath As String

        ''' <summary>
        ''' The handler adds here one source for each data set the subreport declares.
        ''' </summary>
        Public ReadOnly Property DataSources As ReportDataSourceCollection
            Get
                Return _DataSources
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A report processed on this machine: the template named by ReportEmbeddedResource and the
    ''' data sources registered for it.
    ''' </summary>
    Public Class LocalReport
        Implements IDisposable

        Private ReadOnly _DataSources As New ReportDataSourceCollection
        Private _ReportEmbeddedResource As String
        Private _AssemblyRisorse As Assembly

        ''' <summary>
        ''' Raised once for each subreport the templates name, before it is shown.
        ''' </summary>
        Public Event SubreportProcessing As SubreportProcessingEventHandler

        ''' <summary>
        ''' Manifest resource name of the template, e.g. "TorreNex.WPFUI.rptOrdine.rdlc". It is
        ''' looked up in the assembly whose code sets it, then in the entry assembly. Subreports
        ''' are looked up under the same prefix: "TorreNex.WPFUI." + ReportName + ".rdlc".
        ''' </summary>
        Public Property ReportEmbeddedResource As String
            Get
                Return _ReportEmbeddedResource
            End Get
            <MethodImpl(MethodImplOptions.NoInlining)>
            Set(value As String)
                _ReportEmbeddedResource = value
                _AssemblyRisorse = Assembly.GetCallingAssembly()
            End Set
        End Property

        Public ReadOnly Property DataSources As ReportDataSourceCollection
            Get
                Return _DataSources
            End Get
        End Property

        ''' <summary>
        ''' Drops the template and the data sources. The report stays usable and can be set up
        ''' again.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
            _ReportEmbeddedResource = Nothing
            _AssemblyRisorse = Nothing
            _DataSources.Clear()
        End Sub

#Region "Usati dal visualizzatore"

        ''' <summary>
        ''' Reads a template from the manifest resources. Throws InvalidOperationException when no
        ''' name was set or no resource has it, XmlException when it is not XML.
        ''' </summary>
        Friend Function CaricaDefinizione(ByVal NomeRisorsa As String) As XDocument
            If String.IsNullOrEmpty(NomeRisorsa) Then
                Throw New InvalidOperationException("Non è stata specificata la definizione del report.")
            End If
            For Each Origine As Assembly In {_AssemblyRisorse, Assembly.GetEntryAssembly()}
                If Origine Is Nothing Then Continue For
                Using Flusso As Stream = Origine.GetManifestResourceStream(NomeRisorsa)
                    If Flusso IsNot Nothing Then Return XDocument.Load(Flusso)
                End Using
            Next
            Throw New InvalidOperationException(String.Format("La definizione del report '{0}' non è tra le risorse incorporate.", NomeRisorsa))
        End Function

        ''' <summary>
        ''' Name of the main template without its prefix and extension, e.g. "rptOrdine".
        ''' </summary>
        Friend Function NomeReport() As String
            Dim Nome As String = TogliEstensione(_ReportEmbeddedResource)
            Return Nome.Substring(Nome.LastIndexOf("."c) + 1)
        End Function

        ''' <summary>
        ''' Resource name of a subreport: the main template's prefix, the ReportName, ".rdlc".
        ''' </summary>
        Friend Function NomeRisorsaSottoreport(ByVal NomeSottoreport As String) As String
            Dim Nome As String = TogliEstensione(_ReportEmbeddedResource)
            Return Nome.Substring(0, Nome.LastIndexOf("."c) + 1) & NomeSottoreport & ".rdlc"
        End Function

        Friend Sub RichiediDatiSottoreport(ByVal e As SubreportProcessingEventArgs)
            RaiseEvent SubreportProcessing(Me, e)
        End Sub

        Private Shared Function TogliEstensione(ByVal NomeRisorsa As String) As String
            If NomeRisorsa Is Nothing Then Return String.Empty
            If NomeRisorsa.EndsWith(".rdlc", StringComparison.OrdinalIgnoreCase) Then Return NomeRisorsa.Substring(0, NomeRisorsa.Length - 5)
            Return NomeRisorsa
        End Function

#End Region

    End Class

End Namespace
