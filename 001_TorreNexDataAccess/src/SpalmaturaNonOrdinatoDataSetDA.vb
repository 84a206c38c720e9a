' Supplies table access for the SpalmaturaNonOrdinato data set, which holds Subitem1, Subitem2,
' NonOrdinato and Item tables. Init sets the inherited connection to the shared project connection
' string. TableDA returns the access object for a table name, passing the same-named member of
' SpalmaturaNonOrdinatoDataSetBaseParameter, or Nothing when no parameter was supplied.
Imports Framework.DataAccess
Imports Framework.Data
Imports Framework.Parameters
Imports TorreNex.Parameters

Public Class SpalmaturaNonOrdinatoDataSetDA
  Inherits DataSetDataAccess
  
  Public Sub New(ByVal Data As BaseDataSet, ByVal Parameter As DataSetParameter)
    MyBase.New(Data, Parameter)
  End Sub
  
  Protected Overrides Sub Init()
    F_DatabaseConnection.ConnectionString = BaseProjectSettings.ConnectionString
    
  End Sub
  
  ''' <summary>
  ''' Budget and Progetto are not mapped here, so tables with those names get Nothing, as does any
  ''' other unlisted name. Example: "NonOrdinato" with a parameter yields
  ''' NonOrdinatoTableDA(P.NonOrdinato).
  ''' </summary>
  Protected Overrides Function TableDA(ByVal [Table] As BaseDataTable) As TableDataAccess
    
    If [Table].TableName = "Subitem1" Then
      
      If F_Parameter Is Nothing Then
        Return New Subitem1TableDA(Nothing)
      Else
        ' A parameter of another type makes this conversion throw InvalidCastException.
        Dim P As SpalmaturaNonOrdinatoDataSetBaseParameter = F_Parameter
        Return New Subitem1TableDA(P.Subitem1)
      End If
      
    ElseIf [Table].TableName = "Subitem2" Then
      
      If F_Parameter Is Nothing Then
        Return New Subitem2TableDA(Nothing)
      Else
        Dim P As SpalmaturaNonOrdinatoDataSetBaseParameter = F_Parameter
        Return New Subitem2TableDA(P.Subitem2)
      End If
      
    ElseIf [Table].TableName = "NonOrdinato" Then
      
      If F_Parameter Is Nothing Then
        Return New NonOrdinatoTableDA(Nothing)
      Else
        Dim P As SpalmaturaNonOrdinatoDataSetBaseParameter = F_Parameter
        Return New NonOrdinatoTableDA(P.NonOrdinato)
      End If
      
    ElseIf [Table].TableName = "Item" Then
      
      If F_Parameter Is Nothing Then
        Return New ItemTableDA(Nothing)
      Else
        Dim P As SpalmaturaNonOrdinatoDataSetBaseParameter = F_Parameter
        Return New ItemTableDA(P.Item)
      End If
      
    Else
      Return Nothing
    End If
    
  End Function ' TableDA
  
End Class ' SpalmaturaNonOrdinatoDataSetDA
