Imports Framework.DataAccess
Imports Framework.Data
Imports Framework.Parameters
Imports TorreNex.Parameters

''' <summary>
''' Item data set access: the Item and Predecessore tables, each mapped to a table access object.
''' </summary>
Public Class ItemDataSetDA
  Inherits DataSetDataAccess
  
  Public Sub New(ByVal Data As BaseDataSet, ByVal Parameter As DataSetParameter)
    MyBase.New(Data, Parameter)
  End Sub
  
  Protected Overrides Sub Init()
    F_DatabaseConnection.ConnectionString = BaseProjectSettings.ConnectionString
    
  End Sub
  
  Protected Overrides Function TableDA(ByVal [Table] As BaseDataTable) As TableDataAccess
    
    If [Table].TableName = "Item" Then
      
      ' With no data set parameter, the table access object gets Nothing.
      If F_Parameter Is Nothing Then
        Return New ItemTableDA(Nothing)
      Else
        ' F_Parameter must be an ItemDataSetBaseParameter, or this conversion fails at run time.
        Dim P As ItemDataSetBaseParameter = F_Parameter
        Return New ItemTableDA(P.Item)
      End If
      
    ElseIf [Table].TableName = "Predecessore" Then
      
      If F_Parameter Is Nothing Then
        Return New PredecessoreTableDA(Nothing)
      Else
        Dim P As ItemDataSetBaseParameter = F_Parameter
        Return New PredecessoreTableDA(P.Predecessore)
      End If
      
    Else
      ' Any table not listed above gets no table access object.
      Return Nothing
    End If
    
  End Function ' TableDA
  
End Class ' ItemDataSetDA
