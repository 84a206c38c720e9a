Imports Framework.DataAccess
Imports Framework.Data
Imports Framework.Parameters
Imports TorreNex.Parameters

''' <summary>
''' Work and financial plan data set access: maps each of its fourteen tables to its table access
''' object and passes the matching property of the data set parameter.
''' </summary>
Public Class LavoriFinanziarioDataSetDA
  Inherits DataSetDataAccess
  
  ''' <summary>
  ''' Parameter may be Nothing; TableDA then builds every table access object with Nothing instead
  ''' of a table parameter.
  ''' </summary>
  Public Sub New(ByVal Data As BaseDataSet, ByVal Parameter As DataSetParameter)
    MyBase.New(Data, Parameter)
  End Sub
  
  Protected Overrides Sub Init()
    ' The connection string comes from BaseProjectSettings, the same source every data set access
    ' class here uses, so all fourteen tables share it.
    F_DatabaseConnection.ConnectionString = BaseProjectSettings.ConnectionString
    
  End Sub
  
  ''' <summary>
  ''' The table is matched on TableName alone, so a table whose name is not one of the fourteen
  ''' below falls to the final branch and gets Nothing.
  ''' </summary>
  Protected Overrides Function TableDA(ByVal [Table] As BaseDataTable) As TableDataAccess
    
    ' Each name appears in only one branch, so the order of the checks does not change which
    ' object is returned.
    If [Table].TableName = "Progetto" Then
      
      ' With no data set parameter, the table access object gets Nothing.
      If F_Parameter Is Nothing Then
        ' ProgettoTableDA's GetSelectCommand returns Nothing when its parameter is Nothing, so in
        ' this case the Progetto table gets no select command.
        Return New ProgettoTableDA(Nothing)
      Else
        ' F_Parameter must be a LavoriFinanziarioDataSetBaseParameter, or this conversion fails at
        ' run time.
        Dim P As LavoriFinanziarioDataSetBaseParameter = F_Parameter
        ' Assigning F_Parameter to the narrower type compiles only with Option Strict Off; if
        ' P.Progetto is Nothing, the result is the same as the branch above.
        Return New ProgettoTableDA(P.Progetto)
      End If
      
    ElseIf [Table].TableName = "Item" Then
      
      If F_Parameter Is Nothing Then
        Return New ItemTableDA(Nothing)
      Else
        Dim P As LavoriFinanziarioDataSetBaseParameter = F_Parameter
        ' The shared ItemTableDA is also used by OSMDataSetDA and ProgettoDataSetDA; here it
        ' receives the Item property of this data set's parameter.
        Return New ItemTableDA(P.Item)
      End If
      
    ElseIf [Table].TableName = "Subitem1" Then
      
      If F_Parameter Is Nothing Then
        Return New Subitem1TableDA(Nothing)
      Else
        Dim P As LavoriFinanziarioDataSetBaseParameter = F_Parameter
        ' Subitem1 and Subitem2 each read their own property, so the parameter can give the two
        ' levels different filters.
        Return New Subitem1TableDA(P.Subitem1)
      End If
      
    ElseIf [Table].TableName = "Subitem2" Then
      
      If F_Parameter Is Nothing Then
        Return New Subitem2TableDA(Nothing)
      Else
        Dim P As LavoriFinanziarioDataSetBaseParameter = F_Parameter
        Return New Subitem2TableDA(P.Subitem2)
      End If
      
    ElseIf [Table].TableName = "Budget" Then
      
      If F_Parameter Is Nothing Then
        Return New BudgetTableDA(Nothing)
      Else
        Dim P As LavoriFinanziarioDataSetBaseParameter = F_Parameter
        Return New BudgetTableDA(P.Budget)
      End If
      
    ElseIf [Table].TableName = "Ordine" Then
      
      If F_Parameter Is Nothing Then
        Return New OrdineTableDA(Nothing)
      Else
        Dim P As LavoriFinanziarioDataSetBaseParameter = F_Parameter
        ' The same OrdineTableDA also serves CertificatoDataSetDA and OrdineDataSetDA, each
        ' passing the Ordine property of its own parameter type.
        Return New OrdineTableDA(P.Ordine)
      End If
      
    ElseIf [Table].TableName = "ViewSpalmaturaOrdinato" Then
      
      If F_Parameter Is Nothing Then
        Return New ViewSpalmaturaOrdinatoTableDA(Nothing)
      Else
        Dim P As LavoriFinanziarioDataSetBaseParameter = F_Parameter
        Return New ViewSpalmaturaOrdinatoTableDA(P.ViewSpalmaturaOrdinato)
      End If
      
    ElseIf [Table].TableName = "ViewListTotali" Then
      
      If F_Parameter Is Nothing Then
        Return New ViewListTotaliTableDA(Nothing)
      Else
        Dim P As LavoriFinanziarioDataSetBaseParameter = F_Parameter
        Return New ViewListTotaliTableDA(P.ViewListTotali)
      End If
      
    ElseIf [Table].TableName = "Incasso" Then
      
      If F_Parameter Is Nothing Then
        Return New IncassoTableDA(Nothing)
      Else
        Dim P As LavoriFinanziarioDataSetBaseParameter = F_Parameter
        ' Incasso uses the same table access class as IncassoDataSetDA, so changing how it loads
        ' affects both data sets.
        Return New IncassoTableDA(P.Incasso)
      End If
      
    ElseIf [Table].TableName = "OSM" Then
      
      If F_Parameter Is Nothing Then
        Return New OSMTableDA(Nothing)
      Else
        Dim P As LavoriFinanziarioDataSetBaseParameter = F_Parameter
        ' OSM shares OSMTableDA with OSMDataSetDA, which pairs it with the same Item, Subitem1 and
        ' Subitem2 tables.
        Return New OSMTableDA(P.OSM)
      End If
      
    ElseIf [Table].TableName = "ViewSAL" Then
      
      If F_Parameter Is Nothing Then
        Return New ViewSALTableDA(Nothing)
      Else
        Dim P As LavoriFinanziarioDataSetBaseParameter = F_Parameter
        Return New ViewSALTableDA(P.ViewSAL)
      End If
      
    ElseIf [Table].TableName = "NonOrdinato" Then
      
      If F_Parameter Is Nothing Then
        Return New NonOrdinatoTableDA(Nothing)
      Else
        Dim P As LavoriFinanziarioDataSetBaseParameter = F_Parameter
        Return New NonOrdinatoTableDA(P.NonOrdinato)
      End If
      
    ElseIf [Table].TableName = "ViewSpalmaturaSILInterno" Then
      
      If F_Parameter Is Nothing Then
        Return New ViewSpalmaturaSILInternoTableDA(Nothing)
      Else
        Dim P As LavoriFinanziarioDataSetBaseParameter = F_Parameter
        ' The two SIL view tables read separate properties, so a parameter can set a filter for
        ' one view and not the other.
        Return New ViewSpalmaturaSILInternoTableDA(P.ViewSpalmaturaSILInterno)
      End If
      
    ElseIf [Table].TableName = "ViewSpalmaturaSILSoloEsterno" Then
      
      If F_Parameter Is Nothing Then
        Return New ViewSpalmaturaSILSoloEsternoTableDA(Nothing)
      Else
        Dim P As LavoriFinanziarioDataSetBaseParameter = F_Parameter
        Return New ViewSpalmaturaSILSoloEsternoTableDA(P.ViewSpalmaturaSILSoloEsterno)
      End If
      
    Else
      ' Any table not listed above gets no table access object.
      Return Nothing
    End If
    
  End Function ' TableDA
  
End Class ' LavoriFinanziarioDataSetDA
