' Abstract contract for a report data set made of three tables (ViewReportCertificato, Certificato
' and Progetto), with one abstract table parameter each.
Imports Framework.Parameters

Public MustInherit Class ReportCertificatoDataSetBaseParameter
    Inherits DataSetParameter

    Public MustOverride ReadOnly Property ViewReportCertificato() As ViewReportCertificatoTableBaseParameter
    Public MustOverride ReadOnly Property Certificato() As CertificatoTableBaseParameter
    Public MustOverride ReadOnly Property Progetto() As ProgettoTableBaseParameter
End Class
