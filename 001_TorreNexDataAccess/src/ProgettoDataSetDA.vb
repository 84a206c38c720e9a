' Builds the table access object for each of the six tables of a project data set, and points the
' inherited connection at the project's connection string. TableDA reads F_Parameter as a
' ProgettoDataSetBaseParameter and passes each table access object its matching property, or
' Nothing when no data set parameter was given. The same table access classes serve smaller data
' sets too: Item and the sub-item tables in the OSM one, Predecessore and Festivo in their own.
Imports Framework.DataAccess
Imports Framework.Data
Imports Framework.Parameters
Imports TorreNex.Parameters

''' <summary>
''' Project data set access: the project, its work breakdown, the predecessor links and the
''' holidays, each mapped to a table access object.
''' </summary>
Public Class ProgettoDataSetDA
  Inherits DataSetDataAccess
  
  Public Sub New(ByVal Data As BaseDataSet, ByVal Parameter As DataSetParameter)
    MyBase.New(Data, Parameter)
  End Sub
  
  ''' <summary>
  ''' Each table access object built below works over this connection string.
  ''' </summary>
  Protected Overrides Sub Init()
    F_DatabaseConnection.ConnectionString = BaseProjectSettings.ConnectionString
    
  End Sub
  
  ''' <summary>
  ''' The choice rests only on the TableName text, so a renamed table falls through to Nothing.
  ''' </summary>
  Protected Overrides Function TableDA(ByVal [Table] As BaseDataTable) As TableDataAccess
    
    If [Table].TableName = "Progetto" Then
      
      If F_Parameter Is Nothing Then
        Return New ProgettoTableDA(Nothing)
      Else
        ' F_Parameter must be a ProgettoDataSetBaseParameter, or this conversion fails at run time.
        Dim P As ProgettoDataSetBaseParameter = F_Parameter
        ' The exact type of P.Progetto picks the query: a ProgettoLoadTableParameter lists every
        ' project except the ModelloBase template, a ProgettoLoadModelloBaseTableParameter loads
        ' only the template, and an unlisted type gives no select command.
        Return New ProgettoTableDA(P.Progetto)
      End If
      
    ElseIf [Table].TableName = "Item" Then
      
      If F_Parameter Is Nothing Then
        Return New ItemTableDA(Nothing)
      Else
        Dim P As ProgettoDataSetBaseParameter = F_Parameter
        Return New ItemTableDA(P.Item)
      End If
      
    ElseIf [Table].TableName = "Subitem1" Then
      
      If F_Parameter Is Nothing Then
        Return New Subitem1TableDA(Nothing)
      Else
        Dim P As ProgettoDataSetBaseParameter = F_Parameter
        Return New Subitem1TableDA(P.Subitem1)
      End If
      
    ElseIf [Table].TableName = "Subitem2" Then
      
      If F_Parameter Is Nothing Then
        Return New Subitem2TableDA(Nothing)
      Else
        Dim P As ProgettoDataSetBaseParameter = F_Parameter
        Return New Subitem2TableDA(P.Subitem2)
      End If
      
    ElseIf [Table].TableName = "Predecessore" Then
      
      If F_Parameter Is Nothing Then
        Return New PredecessoreTableDA(Nothing)
      Else
        Dim P As ProgettoDataSetBaseParameter = F_Parameter
        Return New PredecessoreTableDA(P.Predecessore)
      End If
      
    ElseIf [Table].TableName = "Festivo" Then
      
      If F_Parameter Is Nothing Then
        Return New FestivoTableDA(Nothing)
      Else
        Dim P As ProgettoDataSetBaseParameter = F_Parameter
        Return New FestivoTableDA(P.Festivo)
      End If
      
    Else
      ' A table of any other name gets no table access object.
      Return Nothing
    End If
    
  End Function ' TableDA
  
End Class ' ProgettoDataSetDA
