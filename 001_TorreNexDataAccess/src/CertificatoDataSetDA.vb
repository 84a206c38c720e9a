' Builds the table access object for each of the six tables of a certificate data set, and points
' the inherited connection at the project's connection string. TableDA reads F_Parameter as a
' CertificatoDataSetBaseParameter and hands each table access object its own per-table parameter.
' When no data set parameter was given, each of the six gets Nothing instead.
Imports Framework.DataAccess
Imports Framework.Data
Imports Framework.Parameters
Imports TorreNex.Parameters

''' <summary>
''' Certificate data set access: picks the table access object for each of its six tables.
''' </summary>
Public Class CertificatoDataSetDA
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
  ''' The table is matched only by its TableName text, so a table renamed in the data set but not
  ''' here falls through to the final Nothing.
  ''' </summary>
  Protected Overrides Function TableDA(ByVal [Table] As BaseDataTable) As TableDataAccess
    
    If [Table].TableName = "Progetto" Then
      
      If F_Parameter Is Nothing Then
        Return New ProgettoTableDA(Nothing)
      Else
        ' F_Parameter must be a CertificatoDataSetBaseParameter, or this conversion fails at
        ' run time.
        Dim P As CertificatoDataSetBaseParameter = F_Parameter
        ' P.Progetto may itself be Nothing, and ProgettoTableDA then gets the same argument as in
        ' the branch above.
        Return New ProgettoTableDA(P.Progetto)
      End If
      
    ElseIf [Table].TableName = "MacroOrdine" Then
      
      If F_Parameter Is Nothing Then
        Return New MacroOrdineTableDA(Nothing)
      Else
        Dim P As CertificatoDataSetBaseParameter = F_Parameter
        Return New MacroOrdineTableDA(P.MacroOrdine)
      End If
      
    ElseIf [Table].TableName = "Ordine" Then
      
      If F_Parameter Is Nothing Then
        Return New OrdineTableDA(Nothing)
      Else
        Dim P As CertificatoDataSetBaseParameter = F_Parameter
        Return New OrdineTableDA(P.Ordine)
      End If
      
    ElseIf [Table].TableName = "Certificato" Then
      
      If F_Parameter Is Nothing Then
        Return New CertificatoTableDA(Nothing)
      Else
        Dim P As CertificatoDataSetBaseParameter = F_Parameter
        Return New CertificatoTableDA(P.Certificato)
      End If
      
    ElseIf [Table].TableName = "Misurato" Then
      
      If F_Parameter Is Nothing Then
        Return New MisuratoTableDA(Nothing)
      Else
        Dim P As CertificatoDataSetBaseParameter = F_Parameter
        Return New MisuratoTableDA(P.Misurato)
      End If
      
    ElseIf [Table].TableName = "SIL" Then
      
      If F_Parameter Is Nothing Then
        Return New SILTableDA(Nothing)
      Else
        Dim P As CertificatoDataSetBaseParameter = F_Parameter
        ' SILTableDA's loads also join the order's MacroOrdine columns, and give NULL in them for
        ' a row without an order.
        Return New SILTableDA(P.SIL)
      End If
      
    Else
      ' Any other table name, for example "SILCredito", gets no table access object.
      Return Nothing
    End If
    
  End Function ' TableDA
  
End Class ' CertificatoDataSetDA
