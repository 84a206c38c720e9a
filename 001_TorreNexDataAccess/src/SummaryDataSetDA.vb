' Supplies table access for the Summary data set's two tables, ViewSummary and
' ViewDettaglioSummary. Init sets the inherited connection to the shared project connection
' string. TableDA returns the table's access object, built with the same-named member of
' SummaryDataSetBaseParameter, or with Nothing when no parameter exists. Any other table name
' returns Nothing.
Imports Framework.DataAccess
Imports Framework.Data
Imports Framework.Parameters
Imports TorreNex.Parameters

Public Class SummaryDataSetDA
  Inherits DataSetDataAccess
  
  Public Sub New(ByVal Data As BaseDataSet, ByVal Parameter As DataSetParameter)
    MyBase.New(Data, Parameter)
  End Sub
  
  Protected Overrides Sub Init()
    F_DatabaseConnection.ConnectionString = BaseProjectSettings.ConnectionString
    
  End Sub
  
  Protected Overrides Function TableDA(ByVal [Table] As BaseDataTable) As TableDataAccess
    
    If [Table].TableName = "ViewSummary" Then
      
      If F_Parameter Is Nothing Then
        Return New ViewSummaryTableDA(Nothing)
      Else
        Dim P As SummaryDataSetBaseParameter = F_Parameter
        Return New ViewSummaryTableDA(P.ViewSummary)
      End If
      
    ElseIf [Table].TableName = "ViewDettaglioSummary" Then
      
      If F_Parameter Is Nothing Then
        Return New ViewDettaglioSummaryTableDA(Nothing)
      Else
        Dim P As SummaryDataSetBaseParameter = F_Parameter
        Return New ViewDettaglioSummaryTableDA(P.ViewDettaglioSummary)
      End If
      
    Else
      Return Nothing
    End If
    
  End Function ' TableDA
  
End Class ' SummaryDataSetDA
