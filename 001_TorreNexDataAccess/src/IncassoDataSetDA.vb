Imports Framework.DataAccess
Imports Framework.Data
Imports Framework.Parameters
Imports TorreNex.Parameters

''' <summary>
''' Receipts data set access for its single Incasso table.
''' </summary>
Public Class IncassoDataSetDA
  Inherits DataSetDataAccess
  
  Public Sub New(ByVal Data As BaseDataSet, ByVal Parameter As DataSetParameter)
    MyBase.New(Data, Parameter)
  End Sub
  
  Protected Overrides Sub Init()
    F_DatabaseConnection.ConnectionString = BaseProjectSettings.ConnectionString
    
  End Sub
  
  Protected Overrides Function TableDA(ByVal [Table] As BaseDataTable) As TableDataAccess
    
    If [Table].TableName = "Incasso" Then
      
      ' With no data set parameter, the table access object gets Nothing.
      If F_Parameter Is Nothing Then
        Return New IncassoTableDA(Nothing)
      Else
        ' F_Parameter must be an IncassoDataSetBaseParameter, or this conversion fails at run time.
        Dim P As IncassoDataSetBaseParameter = F_Parameter
        Return New IncassoTableDA(P.Incasso)
      End If
      
    Else
      ' Any table not listed above gets no table access object.
      Return Nothing
    End If
    
  End Function ' TableDA
  
End Class ' IncassoDataSetDA
