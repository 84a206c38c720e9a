' Maps each of fifteen tables of a project import/export data set, from Progetto to Misurato, to
' its own table access object. Init sets the inherited connection to the shared project connection
' string. TableDA is one chain of name tests. Each branch builds the table's access object and,
' when the data set has a parameter, passes the member of ProgettoImportExportDataSetBaseParameter
' named after that table; with no parameter it passes Nothing.
Imports Framework.DataAccess
Imports Framework.Data
Imports Framework.Parameters
Imports TorreNex.Parameters

Public Class ProgettoImportExportDataSetDA
  Inherits DataSetDataAccess
  
  ''' <summary>
  ''' Both arguments go straight to the base class; this class keeps no state of its own.
  ''' </summary>
  Public Sub New(ByVal Data As BaseDataSet, ByVal Parameter As DataSetParameter)
    MyBase.New(Data, Parameter)
  End Sub
  
  ''' <summary>
  ''' The connection string is taken from BaseProjectSettings, not from the constructor arguments,
  ''' so pointing this data set at another database means changing that setting.
  ''' </summary>
  Protected Overrides Sub Init()
    F_DatabaseConnection.ConnectionString = BaseProjectSettings.ConnectionString
    
  End Sub
  
  ''' <summary>
  ''' Example: a table named "OSM" with a parameter present yields an OSMTableDA built from P.OSM,
  ''' while a table named "Progetto" with no parameter yields ProgettoTableDA(Nothing). Names are
  ''' tested one after another in the order below, and the first match returns.
  ''' </summary>
  Protected Overrides Function TableDA(ByVal [Table] As BaseDataTable) As TableDataAccess
    
    If [Table].TableName = "Progetto" Then
      
      ' A missing parameter is allowed; the table access object is then built with Nothing instead
      ' of a per-table parameter.
      If F_Parameter Is Nothing Then
        Return New ProgettoTableDA(Nothing)
      Else
        ' The assignment converts F_Parameter to the import/export parameter type. A parameter of
        ' any other type throws InvalidCastException here and in every later branch.
        Dim P As ProgettoImportExportDataSetBaseParameter = F_Parameter
        Return New ProgettoTableDA(P.Progetto)
      End If
      
    ElseIf [Table].TableName = "Item" Then
      
      If F_Parameter Is Nothing Then
        Return New ItemTableDA(Nothing)
      Else
        Dim P As ProgettoImportExportDataSetBaseParameter = F_Parameter
        Return New ItemTableDA(P.Item)
      End If
      
    ElseIf [Table].TableName = "Subitem1" Then
      
      If F_Parameter Is Nothing Then
        Return New Subitem1TableDA(Nothing)
      Else
        Dim P As ProgettoImportExportDataSetBaseParameter = F_Parameter
        Return New Subitem1TableDA(P.Subitem1)
      End If
      
    ElseIf [Table].TableName = "Subitem2" Then
      
      If F_Parameter Is Nothing Then
        Return New Subitem2TableDA(Nothing)
      Else
        Dim P As ProgettoImportExportDataSetBaseParameter = F_Parameter
        Return New Subitem2TableDA(P.Subitem2)
      End If
      
    ElseIf [Table].TableName = "Budget" Then
      
      If F_Parameter Is Nothing Then
        Return New BudgetTableDA(Nothing)
      Else
        Dim P As ProgettoImportExportDataSetBaseParameter = F_Parameter
        Return New BudgetTableDA(P.Budget)
      End If
      
    ElseIf [Table].TableName = "OSM" Then
      
      If F_Parameter Is Nothing Then
        Return New OSMTableDA(Nothing)
      Else
        Dim P As ProgettoImportExportDataSetBaseParameter = F_Parameter
        Return New OSMTableDA(P.OSM)
      End If
      
    ElseIf [Table].TableName = "SIL" Then
      
      If F_Parameter Is Nothing Then
        Return New SILTableDA(Nothing)
      Else
        Dim P As ProgettoImportExportDataSetBaseParameter = F_Parameter
        Return New SILTableDA(P.SIL)
      End If
      
    ElseIf [Table].TableName = "NonOrdinato" Then
      
      If F_Parameter Is Nothing Then
        Return New NonOrdinatoTableDA(Nothing)
      Else
        Dim P As ProgettoImportExportDataSetBaseParameter = F_Parameter
        Return New NonOrdinatoTableDA(P.NonOrdinato)
      End If
      
    ElseIf [Table].TableName = "Finanziario" Then
      
      If F_Parameter Is Nothing Then
        Return New FinanziarioTableDA(Nothing)
      Else
        Dim P As ProgettoImportExportDataSetBaseParameter = F_Parameter
        Return New FinanziarioTableDA(P.Finanziario)
      End If
      
    ElseIf [Table].TableName = "Incasso" Then
      
      If F_Parameter Is Nothing Then
        Return New IncassoTableDA(Nothing)
      Else
        Dim P As ProgettoImportExportDataSetBaseParameter = F_Parameter
        Return New IncassoTableDA(P.Incasso)
      End If
      
    ElseIf [Table].TableName = "MacroOrdine" Then
      
      If F_Parameter Is Nothing Then
        Return New MacroOrdineTableDA(Nothing)
      Else
        Dim P As ProgettoImportExportDataSetBaseParameter = F_Parameter
        Return New MacroOrdineTableDA(P.MacroOrdine)
      End If
      
    ElseIf [Table].TableName = "Ordine" Then
      
      If F_Parameter Is Nothing Then
        Return New OrdineTableDA(Nothing)
      Else
        Dim P As ProgettoImportExportDataSetBaseParameter = F_Parameter
        Return New OrdineTableDA(P.Ordine)
      End If
      
    ElseIf [Table].TableName = "AvanzamentoOrdine" Then
      
      If F_Parameter Is Nothing Then
        Return New AvanzamentoOrdineTableDA(Nothing)
      Else
        Dim P As ProgettoImportExportDataSetBaseParameter = F_Parameter
        Return New AvanzamentoOrdineTableDA(P.AvanzamentoOrdine)
      End If
      
    ElseIf [Table].TableName = "Certificato" Then
      
      If F_Parameter Is Nothing Then
        Return New CertificatoTableDA(Nothing)
      Else
        Dim P As ProgettoImportExportDataSetBaseParameter = F_Parameter
        Return New CertificatoTableDA(P.Certificato)
      End If
      
    ElseIf [Table].TableName = "Misurato" Then
      
      If F_Parameter Is Nothing Then
        Return New MisuratoTableDA(Nothing)
      Else
        Dim P As ProgettoImportExportDataSetBaseParameter = F_Parameter
        Return New MisuratoTableDA(P.Misurato)
      End If
      
    Else
      ' Any table name not listed above returns Nothing, so a table added to this data set needs
      ' its own branch here as well.
      Return Nothing
    End If
    
  End Function ' TableDA
  
End Class ' ProgettoImportExportDataSetDA
