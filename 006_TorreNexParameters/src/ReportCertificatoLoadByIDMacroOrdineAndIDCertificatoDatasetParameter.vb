' Builds the three report table parameters from one IDCertificato. The same key filters the report
' view, the Certificato rows (through a LoadPrecedenti parameter) and the Progetto row. Despite
' the class name, the constructor takes only IDCertificato, and no other key is stored or used.
Imports Framework.Parameters
Public Class ReportCertificatoLoadByIDMacroOrdineAndIDCertificatoDatasetParameter
    Inherits ReportCertificatoDataSetBaseParameter

    ''' <summary>
    ''' The single key. It is stored without validation and read again by each getter at call time.
    ''' </summary>
    Sub New(ByVal IDCertificato As Integer)
        _IDCertificato = IDCertificato
    End Sub

    Private _IDCertificato As Integer
    Public Overridable Property IDCertificato() As Integer
        Get
            Return _IDCertificato
        End Get
        Set(ByVal value As Integer)
            _IDCertificato = value
        End Set
    End Property


    Public Overrides ReadOnly Property ViewReportCertificato() As ViewReportCertificatoTableBaseParameter
        Get
            Return New ViewReportCertificatoLoadByIDCertificatoTableParameter(IDCertificato)
        End Get
    End Property

    ''' <summary>
    ''' Uses the LoadPrecedenti parameter, so which Certificato rows are loaded for the key is
    ''' decided inside that table parameter, not here.
    ''' </summary>
    Public Overrides ReadOnly Property Certificato() As CertificatoTableBaseParameter
        Get
            Return New CertificatoLoadPrecedentiByIDCertificatoTableParameter(IDCertificato)
        End Get
    End Property

    Public Overrides ReadOnly Property Progetto() As ProgettoTableBaseParameter
        Get
            Return New ProgettoLoadByIDCertificatoTableParameter(IDCertificato)
        End Get
    End Property


    ''' <summary>
    ''' For example, IDCertificato 15 gives "IDCertificato: 15" followed by vbCrLf.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder
        sb.Append("IDCertificato").Append(": ").Append(IDCertificato).Append(vbCrLf)
        Return sb.ToString()
    End Function
End Class
