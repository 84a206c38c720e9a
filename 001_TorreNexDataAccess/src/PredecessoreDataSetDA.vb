Imports Framework.DataAccess
Imports Framework.Data
Imports Framework.Parameters
Imports TorreNex.Parameters

''' <summary>
''' Predecessor data set access for its single Predecessore table.
''' </summary>
Public Class PredecessoreDataSetDA
  Inherits DataSetDataAccess
  
  Public Sub New(ByVal Data As BaseDataSet, ByVal Parameter As DataSetParameter)
    MyBase.New(Data, Parameter)
  End Sub
  
  Protected Overrides Sub Init()
    F_DatabaseConnection.ConnectionString = BaseProjectSettings.ConnectionString
    
  End Sub
  
  Protected Overrides Function TableDA(ByVal [Table] As BaseDataTable) As TableDataAccess
    
    If [Table].TableName = "Predecessore" Then
      
      ' With no data set parameter, the table access object gets Nothing.
      If F_Parameter Is Nothing Then
        Return New PredecessoreTableDA(Nothing)
      Else
        ' F_Parameter must be a PredecessoreDataSetBaseParameter, or this conversion fails at
        ' run time.
        Dim P As PredecessoreDataSetBaseParameter = F_Parameter
        Return New PredecessoreTableDA(P.Predecessore)
      End If
      
    Else
      ' Any table not listed above gets no table access object.
      Return Nothing
    End If
    
  End Function ' TableDA
  
End Class ' PredecessoreDataSetDA
