Imports Framework.DataAccess
Imports Framework.Data
Imports Framework.Parameters
Imports TorreNex.Parameters

''' <summary>
''' OSM data set access for four tables, all served by table access objects that other data sets
''' also use.
''' </summary>
Public Class OSMDataSetDA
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
        ' F_Parameter must be an OSMDataSetBaseParameter, or this conversion fails at run time.
        Dim P As OSMDataSetBaseParameter = F_Parameter
        Return New ItemTableDA(P.Item)
      End If
      
    ElseIf [Table].TableName = "Subitem1" Then
      
      If F_Parameter Is Nothing Then
        Return New Subitem1TableDA(Nothing)
      Else
        Dim P As OSMDataSetBaseParameter = F_Parameter
        Return New Subitem1TableDA(P.Subitem1)
      End If
      
    ElseIf [Table].TableName = "Subitem2" Then
      
      If F_Parameter Is Nothing Then
        Return New Subitem2TableDA(Nothing)
      Else
        Dim P As OSMDataSetBaseParameter = F_Parameter
        Return New Subitem2TableDA(P.Subitem2)
      End If
      
    ElseIf [Table].TableName = "OSM" Then
      
      If F_Parameter Is Nothing Then
        Return New OSMTableDA(Nothing)
      Else
        Dim P As OSMDataSetBaseParameter = F_Parameter
        Return New OSMTableDA(P.OSM)
      End If
      
    Else
      ' Any table not listed above gets no table access object.
      Return Nothing
    End If
    
  End Function ' TableDA
  
End Class ' OSMDataSetDA
