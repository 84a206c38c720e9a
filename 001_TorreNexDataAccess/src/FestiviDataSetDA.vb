Imports Framework.DataAccess
Imports Framework.Data
Imports Framework.Parameters
Imports TorreNex.Parameters

''' <summary>
''' Holiday data set access for its single Festivo table.
''' </summary>
Public Class FestiviDataSetDA
  Inherits DataSetDataAccess
  
  Public Sub New(ByVal Data As BaseDataSet, ByVal Parameter As DataSetParameter)
    MyBase.New(Data, Parameter)
  End Sub
  
  Protected Overrides Sub Init()
    F_DatabaseConnection.ConnectionString = BaseProjectSettings.ConnectionString
    
  End Sub
  
  Protected Overrides Function TableDA(ByVal [Table] As BaseDataTable) As TableDataAccess
    
    If [Table].TableName = "Festivo" Then
      
      ' With no data set parameter, the table access object gets Nothing.
      If F_Parameter Is Nothing Then
        Return New FestivoTableDA(Nothing)
      Else
        ' F_Parameter must be a FestiviDataSetBaseParameter, or this conversion fails at run time.
        Dim P As FestiviDataSetBaseParameter = F_Parameter
        Return New FestivoTableDA(P.Festivo)
      End If
      
    Else
      ' Any table not listed above gets no table access object.
      Return Nothing
    End If
    
  End Function ' TableDA
  
End Class ' FestiviDataSetDA
