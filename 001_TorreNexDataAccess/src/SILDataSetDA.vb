' Supplies table access for a SIL data set made of Subitem1, Subitem2, SIL, Ordine, Progetto and
' Item tables. Init sets the inherited connection to the shared project connection string. TableDA
' tests the table name against these six in turn and returns the matching access object. That
' object is built with the same-named member of SILDataSetBaseParameter when a parameter exists,
' and with Nothing otherwise.
Imports Framework.DataAccess
Imports Framework.Data
Imports Framework.Parameters
Imports TorreNex.Parameters

Public Class SILDataSetDA
  Inherits DataSetDataAccess
  
  Public Sub New(ByVal Data As BaseDataSet, ByVal Parameter As DataSetParameter)
    MyBase.New(Data, Parameter)
  End Sub
  
  Protected Overrides Sub Init()
    F_DatabaseConnection.ConnectionString = BaseProjectSettings.ConnectionString
    
  End Sub
  
  ''' <summary>
  ''' Example: "Ordine" with a parameter yields OrdineTableDA(P.Ordine), while "SILCredito" is not
  ''' listed and yields Nothing.
  ''' </summary>
  Protected Overrides Function TableDA(ByVal [Table] As BaseDataTable) As TableDataAccess
    
    If [Table].TableName = "Subitem1" Then
      
      If F_Parameter Is Nothing Then
        Return New Subitem1TableDA(Nothing)
      Else
        ' The conversion requires F_Parameter to be a SILDataSetBaseParameter; any other type
        ' throws InvalidCastException.
        Dim P As SILDataSetBaseParameter = F_Parameter
        Return New Subitem1TableDA(P.Subitem1)
      End If
      
    ElseIf [Table].TableName = "Subitem2" Then
      
      If F_Parameter Is Nothing Then
        Return New Subitem2TableDA(Nothing)
      Else
        Dim P As SILDataSetBaseParameter = F_Parameter
        Return New Subitem2TableDA(P.Subitem2)
      End If
      
    ElseIf [Table].TableName = "SIL" Then
      
      If F_Parameter Is Nothing Then
        Return New SILTableDA(Nothing)
      Else
        Dim P As SILDataSetBaseParameter = F_Parameter
        Return New SILTableDA(P.SIL)
      End If
      
    ElseIf [Table].TableName = "Ordine" Then
      
      If F_Parameter Is Nothing Then
        Return New OrdineTableDA(Nothing)
      Else
        Dim P As SILDataSetBaseParameter = F_Parameter
        Return New OrdineTableDA(P.Ordine)
      End If
      
    ElseIf [Table].TableName = "Progetto" Then
      
      If F_Parameter Is Nothing Then
        Return New ProgettoTableDA(Nothing)
      Else
        Dim P As SILDataSetBaseParameter = F_Parameter
        Return New ProgettoTableDA(P.Progetto)
      End If
      
    ElseIf [Table].TableName = "Item" Then
      
      If F_Parameter Is Nothing Then
        Return New ItemTableDA(Nothing)
      Else
        Dim P As SILDataSetBaseParameter = F_Parameter
        Return New ItemTableDA(P.Item)
      End If
      
    Else
      ' Tables missing from the list above get no access object.
      Return Nothing
    End If
    
  End Function ' TableDA
  
End Class ' SILDataSetDA
