' Supplies table access for a certificate report data set made of ViewReportCertificato,
' Certificato and Progetto tables. Init sets the inherited connection to the shared project
' connection string. TableDA picks the access object by table name and hands it the same-named
' member of ReportCertificatoDataSetBaseParameter, or Nothing when the data set has no parameter.
Imports Framework.DataAccess
Imports Framework.Data
Imports Framework.Parameters
Imports TorreNex.Parameters

Public Class ReportCertificatoDataSetDA
  Inherits DataSetDataAccess
  
  Public Sub New(ByVal Data As BaseDataSet, ByVal Parameter As DataSetParameter)
    MyBase.New(Data, Parameter)
  End Sub
  
  Protected Overrides Sub Init()
    F_DatabaseConnection.ConnectionString = BaseProjectSettings.ConnectionString
    
  End Sub
  
  ''' <summary>
  ''' For example, a "Certificato" table gets CertificatoTableDA(P.Certificato), and a name outside
  ''' the three listed gets Nothing. A parameter of another type throws InvalidCastException at the
  ''' conversion.
  ''' </summary>
  Protected Overrides Function TableDA(ByVal [Table] As BaseDataTable) As TableDataAccess
    
    If [Table].TableName = "ViewReportCertificato" Then
      
      If F_Parameter Is Nothing Then
        Return New ViewReportCertificatoTableDA(Nothing)
      Else
        Dim P As ReportCertificatoDataSetBaseParameter = F_Parameter
        Return New ViewReportCertificatoTableDA(P.ViewReportCertificato)
      End If
      
    ElseIf [Table].TableName = "Certificato" Then
      
      If F_Parameter Is Nothing Then
        Return New CertificatoTableDA(Nothing)
      Else
        Dim P As ReportCertificatoDataSetBaseParameter = F_Parameter
        Return New CertificatoTableDA(P.Certificato)
      End If
      
    ElseIf [Table].TableName = "Progetto" Then
      
      If F_Parameter Is Nothing Then
        Return New ProgettoTableDA(Nothing)
      Else
        Dim P As ReportCertificatoDataSetBaseParameter = F_Parameter
        Return New ProgettoTableDA(P.Progetto)
      End If
      
    Else
      Return Nothing
    End If
    
  End Function ' TableDA
  
End Class ' ReportCertificatoDataSetDA
