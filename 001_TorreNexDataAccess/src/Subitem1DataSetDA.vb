' Supplies table access for the Subitem1 data set, which holds Subitem1, Item and Predecessore
' tables. Init sets the inherited connection to the shared project connection string. TableDA
' matches the table name and returns the access object, built with the same-named member of
' Subitem1DataSetBaseParameter, or with Nothing when there is no parameter.
Imports Framework.DataAccess
Imports Framework.Data
Imports Framework.Parameters
Imports TorreNex.Parameters

Public Class Subitem1DataSetDA
  Inherits DataSetDataAccess
  
  Public Sub New(ByVal Data As BaseDataSet, ByVal Parameter As DataSetParameter)
    MyBase.New(Data, Parameter)
  End Sub
  
  Protected Overrides Sub Init()
    F_DatabaseConnection.ConnectionString = BaseProjectSettings.ConnectionString
    
  End Sub
  
  ''' <summary>
  ''' Any other name returns Nothing. A parameter that is not a Subitem1DataSetBaseParameter throws
  ''' InvalidCastException at the conversion.
  ''' </summary>
  Protected Overrides Function TableDA(ByVal [Table] As BaseDataTable) As TableDataAccess
    
    If [Table].TableName = "Subitem1" Then
      
      If F_Parameter Is Nothing Then
        Return New Subitem1TableDA(Nothing)
      Else
        Dim P As Subitem1DataSetBaseParameter = F_Parameter
        Return New Subitem1TableDA(P.Subitem1)
      End If
      
    ElseIf [Table].TableName = "Item" Then
      
      If F_Parameter Is Nothing Then
        Return New ItemTableDA(Nothing)
      Else
        Dim P As Subitem1DataSetBaseParameter = F_Parameter
        Return New ItemTableDA(P.Item)
      End If
      
    ElseIf [Table].TableName = "Predecessore" Then
      
      If F_Parameter Is Nothing Then
        Return New PredecessoreTableDA(Nothing)
      Else
        Dim P As Subitem1DataSetBaseParameter = F_Parameter
        Return New PredecessoreTableDA(P.Predecessore)
      End If
      
    Else
      Return Nothing
    End If
    
  End Function ' TableDA
  
End Class ' Subitem1DataSetDA
