Imports Framework.DataAccess
Imports Framework.Data
Imports Framework.Parameters
Imports TorreNex.Parameters

''' <summary>
''' Supplier data set access for its single ViewFornitori table.
''' </summary>
Public Class FornitoreDataSetDA
  Inherits DataSetDataAccess
  
  Public Sub New(ByVal Data As BaseDataSet, ByVal Parameter As DataSetParameter)
    MyBase.New(Data, Parameter)
  End Sub
  
  Protected Overrides Sub Init()
    F_DatabaseConnection.ConnectionString = BaseProjectSettings.ConnectionString
    
  End Sub
  
  Protected Overrides Function TableDA(ByVal [Table] As BaseDataTable) As TableDataAccess
    
    If [Table].TableName = "ViewFornitori" Then
      
      ' With no data set parameter, the table access object gets Nothing.
      If F_Parameter Is Nothing Then
        Return New ViewFornitoriTableDA(Nothing)
      Else
        ' F_Parameter must be a FornitoreDataSetBaseParameter, or this conversion fails at run time.
        Dim P As FornitoreDataSetBaseParameter = F_Parameter
        Return New ViewFornitoriTableDA(P.ViewFornitori)
      End If
      
    Else
      ' Any table not listed above gets no table access object.
      Return Nothing
    End If
    
  End Function ' TableDA
  
End Class ' FornitoreDataSetDA
