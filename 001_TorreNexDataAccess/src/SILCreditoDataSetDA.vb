' Supplies table access for a data set of five tables: Progetto, Item, Subitem1, Subitem2 and
' SILCredito. Init sets the inherited connection to the shared project connection string. TableDA
' matches the table name and builds the matching table access object. It passes the same-named
' member of SILCreditoDataSetBaseParameter, or Nothing when no parameter was given.
Imports Framework.DataAccess
Imports Framework.Data
Imports Framework.Parameters
Imports TorreNex.Parameters

Public Class SILCreditoDataSetDA
  Inherits DataSetDataAccess
  
  Public Sub New(ByVal Data As BaseDataSet, ByVal Parameter As DataSetParameter)
    MyBase.New(Data, Parameter)
  End Sub
  
  Protected Overrides Sub Init()
    F_DatabaseConnection.ConnectionString = BaseProjectSettings.ConnectionString
    
  End Sub
  
  ''' <summary>
  ''' Only the names below are served. A table named "SIL" in this data set, for instance, would get
  ''' Nothing, since only SILCredito is mapped.
  ''' </summary>
  Protected Overrides Function TableDA(ByVal [Table] As BaseDataTable) As TableDataAccess
    
    If [Table].TableName = "Progetto" Then
      
      If F_Parameter Is Nothing Then
        Return New ProgettoTableDA(Nothing)
      Else
        ' A parameter of any type other than SILCreditoDataSetBaseParameter makes this conversion
        ' throw InvalidCastException.
        Dim P As SILCreditoDataSetBaseParameter = F_Parameter
        Return New ProgettoTableDA(P.Progetto)
      End If
      
    ElseIf [Table].TableName = "Item" Then
      
      If F_Parameter Is Nothing Then
        Return New ItemTableDA(Nothing)
      Else
        Dim P As SILCreditoDataSetBaseParameter = F_Parameter
        Return New ItemTableDA(P.Item)
      End If
      
    ElseIf [Table].TableName = "Subitem1" Then
      
      If F_Parameter Is Nothing Then
        Return New Subitem1TableDA(Nothing)
      Else
        Dim P As SILCreditoDataSetBaseParameter = F_Parameter
        Return New Subitem1TableDA(P.Subitem1)
      End If
      
    ElseIf [Table].TableName = "Subitem2" Then
      
      If F_Parameter Is Nothing Then
        Return New Subitem2TableDA(Nothing)
      Else
        Dim P As SILCreditoDataSetBaseParameter = F_Parameter
        Return New Subitem2TableDA(P.Subitem2)
      End If
      
    ElseIf [Table].TableName = "SILCredito" Then
      
      If F_Parameter Is Nothing Then
        Return New SILCreditoTableDA(Nothing)
      Else
        Dim P As SILCreditoDataSetBaseParameter = F_Parameter
        Return New SILCreditoTableDA(P.SILCredito)
      End If
      
    Else
      Return Nothing
    End If
    
  End Function ' TableDA
  
End Class ' SILCreditoDataSetDA
