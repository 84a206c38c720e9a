' Gives a budget data set its per-table data access. Init points the inherited database connection
' at the project-wide connection string. TableDA returns a table access object chosen by table
' name, passing it that table's member of the typed parameter, or Nothing when no parameter was
' supplied.
Imports Framework.DataAccess
Imports Framework.Data
Imports Framework.Parameters
Imports TorreNex.Parameters

Public Class ProgettoBudgetDataSetDA
  Inherits DataSetDataAccess
  
  Public Sub New(ByVal Data As BaseDataSet, ByVal Parameter As DataSetParameter)
    MyBase.New(Data, Parameter)
  End Sub
  
  Protected Overrides Sub Init()
    F_DatabaseConnection.ConnectionString = BaseProjectSettings.ConnectionString
    
  End Sub
  
  ''' <summary>
  ''' Unlisted table names get Nothing. When a parameter is present it must be a
  ''' ProgettoBudgetDataSetBaseParameter, or the conversion in each branch throws
  ''' InvalidCastException.
  ''' </summary>
  Protected Overrides Function TableDA(ByVal [Table] As BaseDataTable) As TableDataAccess
    
    If [Table].TableName = "ViewBudgetItem" Then
      
      If F_Parameter Is Nothing Then
        Return New ViewBudgetItemTableDA(Nothing)
      Else
        Dim P As ProgettoBudgetDataSetBaseParameter = F_Parameter
        Return New ViewBudgetItemTableDA(P.ViewBudgetItem)
      End If
      
    ElseIf [Table].TableName = "ViewBudgetSubitem1" Then
      
      If F_Parameter Is Nothing Then
        Return New ViewBudgetSubitem1TableDA(Nothing)
      Else
        Dim P As ProgettoBudgetDataSetBaseParameter = F_Parameter
        Return New ViewBudgetSubitem1TableDA(P.ViewBudgetSubitem1)
      End If
      
    ElseIf [Table].TableName = "Subitem2" Then
      
      If F_Parameter Is Nothing Then
        Return New Subitem2TableDA(Nothing)
      Else
        Dim P As ProgettoBudgetDataSetBaseParameter = F_Parameter
        Return New Subitem2TableDA(P.Subitem2)
      End If
      
    Else
      Return Nothing
    End If
    
  End Function ' TableDA
  
End Class ' ProgettoBudgetDataSetDA
