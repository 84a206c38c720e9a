' Supplies table access for the SpalmaturaBudget data set, which holds Subitem1, Subitem2, Budget,
' NonOrdinato, Item and Progetto tables. Init sets the inherited connection to the shared project
' connection string. TableDA tests the table name against these six in turn. A match returns that
' table's access object, given the same-named member of SpalmaturaBudgetDataSetBaseParameter, or
' Nothing when the data set was built without a parameter.
Imports Framework.DataAccess
Imports Framework.Data
Imports Framework.Parameters
Imports TorreNex.Parameters

Public Class SpalmaturaBudgetDataSetDA
  Inherits DataSetDataAccess
  
  ''' <summary>
  ''' Data and parameter go to the base class unchanged; F_Parameter, which TableDA reads, is
  ''' inherited from it.
  ''' </summary>
  Public Sub New(ByVal Data As BaseDataSet, ByVal Parameter As DataSetParameter)
    MyBase.New(Data, Parameter)
  End Sub
  
  Protected Overrides Sub Init()
    F_DatabaseConnection.ConnectionString = BaseProjectSettings.ConnectionString
    
  End Sub
  
  ''' <summary>
  ''' Example: "Budget" with a parameter gives BudgetTableDA(P.Budget); without one, it gives
  ''' BudgetTableDA(Nothing).
  ''' </summary>
  Protected Overrides Function TableDA(ByVal [Table] As BaseDataTable) As TableDataAccess
    
    If [Table].TableName = "Subitem1" Then
      
      If F_Parameter Is Nothing Then
        Return New Subitem1TableDA(Nothing)
      Else
        ' Throws InvalidCastException if the parameter is not a
        ' SpalmaturaBudgetDataSetBaseParameter.
        Dim P As SpalmaturaBudgetDataSetBaseParameter = F_Parameter
        Return New Subitem1TableDA(P.Subitem1)
      End If
      
    ElseIf [Table].TableName = "Subitem2" Then
      
      If F_Parameter Is Nothing Then
        Return New Subitem2TableDA(Nothing)
      Else
        Dim P As SpalmaturaBudgetDataSetBaseParameter = F_Parameter
        Return New Subitem2TableDA(P.Subitem2)
      End If
      
    ElseIf [Table].TableName = "Budget" Then
      
      If F_Parameter Is Nothing Then
        Return New BudgetTableDA(Nothing)
      Else
        Dim P As SpalmaturaBudgetDataSetBaseParameter = F_Parameter
        Return New BudgetTableDA(P.Budget)
      End If
      
    ElseIf [Table].TableName = "NonOrdinato" Then
      
      If F_Parameter Is Nothing Then
        Return New NonOrdinatoTableDA(Nothing)
      Else
        Dim P As SpalmaturaBudgetDataSetBaseParameter = F_Parameter
        Return New NonOrdinatoTableDA(P.NonOrdinato)
      End If
      
    ElseIf [Table].TableName = "Item" Then
      
      If F_Parameter Is Nothing Then
        Return New ItemTableDA(Nothing)
      Else
        Dim P As SpalmaturaBudgetDataSetBaseParameter = F_Parameter
        Return New ItemTableDA(P.Item)
      End If
      
    ElseIf [Table].TableName = "Progetto" Then
      
      If F_Parameter Is Nothing Then
        Return New ProgettoTableDA(Nothing)
      Else
        Dim P As SpalmaturaBudgetDataSetBaseParameter = F_Parameter
        Return New ProgettoTableDA(P.Progetto)
      End If
      
    Else
      ' Any other table name gets Nothing.
      Return Nothing
    End If
    
  End Function ' TableDA
  
End Class ' SpalmaturaBudgetDataSetDA
