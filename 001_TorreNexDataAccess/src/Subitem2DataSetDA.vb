' Supplies table access for the Subitem2 data set, which holds Subitem2, Subitem1, Item and
' Predecessore tables. Init sets the inherited connection to the shared project connection string.
' TableDA picks the access object by table name, passing the same-named member of
' Subitem2DataSetBaseParameter, or Nothing when no parameter was given.
Imports Framework.DataAccess
Imports Framework.Data
Imports Framework.Parameters
Imports TorreNex.Parameters

Public Class Subitem2DataSetDA
  Inherits DataSetDataAccess
  
  Public Sub New(ByVal Data As BaseDataSet, ByVal Parameter As DataSetParameter)
    MyBase.New(Data, Parameter)
  End Sub
  
  Protected Overrides Sub Init()
    F_DatabaseConnection.ConnectionString = BaseProjectSettings.ConnectionString
    
  End Sub
  
  ''' <summary>
  ''' The names are distinct, so the order of the tests does not change which branch runs. For
  ''' instance, "Predecessore" with a parameter yields PredecessoreTableDA(P.Predecessore). A
  ''' parameter of another type throws InvalidCastException.
  ''' </summary>
  Protected Overrides Function TableDA(ByVal [Table] As BaseDataTable) As TableDataAccess
    
    If [Table].TableName = "Subitem2" Then
      
      If F_Parameter Is Nothing Then
        Return New Subitem2TableDA(Nothing)
      Else
        Dim P As Subitem2DataSetBaseParameter = F_Parameter
        Return New Subitem2TableDA(P.Subitem2)
      End If
      
    ElseIf [Table].TableName = "Subitem1" Then
      
      If F_Parameter Is Nothing Then
        Return New Subitem1TableDA(Nothing)
      Else
        Dim P As Subitem2DataSetBaseParameter = F_Parameter
        Return New Subitem1TableDA(P.Subitem1)
      End If
      
    ElseIf [Table].TableName = "Item" Then
      
      If F_Parameter Is Nothing Then
        Return New ItemTableDA(Nothing)
      Else
        Dim P As Subitem2DataSetBaseParameter = F_Parameter
        Return New ItemTableDA(P.Item)
      End If
      
    ElseIf [Table].TableName = "Predecessore" Then
      
      If F_Parameter Is Nothing Then
        Return New PredecessoreTableDA(Nothing)
      Else
        Dim P As Subitem2DataSetBaseParameter = F_Parameter
        Return New PredecessoreTableDA(P.Predecessore)
      End If
      
    Else
      ' Unlisted table names get Nothing.
      Return Nothing
    End If
    
  End Function ' TableDA
  
End Class ' Subitem2DataSetDA
