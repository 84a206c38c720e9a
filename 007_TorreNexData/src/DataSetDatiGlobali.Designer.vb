Option Strict Off
Option Explicit On

Imports System
Imports Framework.Data
Imports Framework.DatiStrutturaBase
Imports Framework.LogicaAccessoDati


'''<summary>
'''Represents a strongly typed in-memory cache of data.
'''</summary>
<Serializable(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Diagnostics.DebuggerStepThrough(),  _
 System.ComponentModel.ToolboxItem(true)>  _
Partial Public Class DataSetDatiGlobali
    Inherits BaseDataSet
End Class

'''<summary>
'''Represents the strongly named DataTable class.
'''</summary>
Public Class VersioneTable
    Inherits BaseDataTable
    
    Public Const FLD_NUMEROVERSIONE As String = "NumeroVersione"
    
    Private F_Colonne As VersioneTypedColumns
    
    Public Sub New()
        MyBase.New
        F_Colonne = New VersioneTypedColumns(Me)
    End Sub
    
    Public Overridable ReadOnly Property TypedColumns() As VersioneTypedColumns
        Get
            Return F_Colonne
        End Get
    End Property
    
    Public Overridable ReadOnly Property TypedRows() As VersioneTypedRowCollection
        Get
            Return CType(F_Records,VersioneTypedRowCollection)
        End Get
    End Property
    
    Protected Overrides Sub CreaColonne()
        MyBase.dtclmnCreaColonna(FLD_NUMEROVERSIONE, System.Type.GetType("System.Int32"), false, false, 0, 1, System.DBNull.Value, -1, false, true)
    End Sub
    
    Protected Overrides Sub CreaChiaviPrimarie()
        Me.AggiungiColonnaAChiavePrimaria(FLD_NUMEROVERSIONE)
    End Sub
    
    Protected Overrides Sub CreaOggetti()
        'Creo oggetto specifico di collection tipizzata
        F_Records = New VersioneTypedRowCollection(Me.Rows)
    End Sub
    
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New VersioneTypedRow(builder)
    End Function
    
    Protected Overrides Function GetRowType() As System.Type
        Return System.Type.GetType("TorreNex.Data.VersioneTypedRow")
    End Function
    
    Public Overridable Function FindByNumeroVersione(ByVal NumeroVersione As Integer) As VersioneTypedRow
        Return CType(Me.FindById(FLD_NUMEROVERSIONE, NumeroVersione),VersioneTypedRow)
    End Function
    
    '''<summary>
    '''Represents strongly named DataColumns class.
    '''</summary>
    Public Class VersioneTypedColumns
        Inherits clsDataColumns
        
        Public Sub New(ByVal dttbTabella As VersioneTable)
            MyBase.New()
            MyBase.F_DataTable = dttbTabella
        End Sub
        
        Public Overridable ReadOnly Property NumeroVersione() As System.Data.DataColumn
            Get
                Return Me.F_DataTable.Columns(VersioneTable.FLD_NUMEROVERSIONE)
            End Get
        End Property
    End Class
End Class

'''<summary>
'''Represents strongly named DataRow class.
'''</summary>
Public Class VersioneTypedRow
    Inherits clsDataRow
    
    Friend Sub New(ByVal builder As System.Data.DataRowBuilder)
        MyBase.New(builder)
    End Sub
    
    Public Overridable ReadOnly Property TypedItems() As VersioneTypedRowItems
        Get
            Return CType(F_TypedRow,VersioneTypedRowItems)
        End Get
    End Property
    
    Public Overridable ReadOnly Property NoTypedItems() As VersioneNoTypedRowItems
        Get
            Return CType(Me.F_NoTypedRow,VersioneNoTypedRowItems)
        End Get
    End Property
    
    Public Overridable ReadOnly Property IsNull() As VersioneIsNull
        Get
            Return CType(F_IsNullItem,VersioneIsNull)
        End Get
    End Property
    
    Public Overridable ReadOnly Property SetNull() As VersioneSetNull
        Get
            Return CType(F_SetNullItem,VersioneSetNull)
        End Get
    End Property
    
    Protected Overrides Sub InizializzaOggetti()
        F_TypedRow = New VersioneTypedRowItems(Me)
        F_NoTypedRow = New VersioneNoTypedRowItems(Me)
        F_IsNullItem = New VersioneIsNull(Me)
        F_SetNullItem = New VersioneSetNull(Me)
    End Sub
    
    '''<summary>
    '''Represents strongly named DataRowIsNull class.
    '''</summary>
    Public Class VersioneIsNull
        Inherits DataRowIsNullItem
        
        '''<summary>
        ''' Costruttore chiamato automaticamente dall'oggetto genitore che crea la collezione (il parametro  dtrwRecord e ' diverso da nothing)
        '''</summary>
        '''<remarks>Il parametro  dtrwRecord deve essere diverso da nothing.</remarks>
        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.New(dtrwRecord)
        End Sub
        
        '''<summary>
        ''' Costruttore chiamato manualmente: non passare il parametro dtrwRecord (verra' passato automaticamente in fase di inserimento).
        '''</summary>
        Friend Sub New()
            MyBase.New()
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRowSetNull class.
    '''</summary>
    Public Class VersioneSetNull
        Inherits DataRowSetNullItem
        
        '''<summary>
        ''' Costruttore chiamato automaticamente dall'oggetto genitore che crea la collezione (il parametro  dtrwRecord e ' diverso da nothing)
        '''</summary>
        '''<remarks>Il parametro  dtrwRecord deve essere diverso da nothing.</remarks>
        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.New(dtrwRecord)
        End Sub
        
        '''<summary>
        ''' Costruttore chiamato manualmente: non passare il parametro dtrwRecord (verra' passato automaticamente in fase di inserimento).
        '''</summary>
        Friend Sub New()
            MyBase.New()
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRowTypedItems class.
    '''</summary>
    Public Class VersioneTypedRowItems
        Inherits clsDataRowTypedItems
        
        '''<summary>
        ''' Costruttore chiamato automaticamente dall'oggetto genitore che crea la collezione (il parametro  dtrwRecord e ' diverso da nothing)
        '''</summary>
        '''<remarks>Il parametro  dtrwRecord deve essere diverso da nothing.</remarks>
        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.New(dtrwRecord)
        End Sub
        
        '''<summary>
        ''' Costruttore chiamato manualmente: non passare il parametro dtrwRecord (verra' passato automaticamente in fase di inserimento).
        '''</summary>
        Friend Sub New()
            MyBase.New()
        End Sub
        
        Public Overridable Property NumeroVersione() As Integer
            Get
                Return CType(Me.RestituisciValoreCampo(CType(CType(Me.F_Record.Table,VersioneTable).TypedColumns.NumeroVersione,System.Data.DataColumn),Nothing),Integer)
            End Get
            Set
                Me.F_Record.Item(CType(Me.F_Record.Table,VersioneTable).TypedColumns.NumeroVersione) = value
            End Set
        End Property
    End Class
    
    '''<summary>
    '''Represents strongly named DataNoTypedRowItems class.
    '''</summary>
    Public Class VersioneNoTypedRowItems
        Inherits clsDataRowItems
        
        '''<summary>
        ''' Costruttore chiamato automaticamente dall'oggetto genitore che crea la collezione (il parametro  dtrwRecord e ' diverso da nothing)
        '''</summary>
        '''<remarks>Il parametro  dtrwRecord deve essere diverso da nothing.</remarks>
        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.New(dtrwRecord)
        End Sub
        
        '''<summary>
        ''' Costruttore chiamato manualmente: non passare il parametro dtrwRecord (verra' passato automaticamente in fase di inserimento).
        '''</summary>
        Friend Sub New()
            MyBase.New()
        End Sub
        
        Public Overridable Property NumeroVersione() As Object
            Get
                Return Me.F_Record.Item(CType(Me.F_Record.Table,VersioneTable).TypedColumns.NumeroVersione)
            End Get
            Set
                Me.F_Record.Item(CType(Me.F_Record.Table,VersioneTable).TypedColumns.NumeroVersione) = value
            End Set
        End Property
    End Class
End Class

'''<summary>
'''Represents the strongly named DataRowCollection class.
'''</summary>
Public Class VersioneTypedRowCollection
    Inherits clsDataRowCollection
    
    Public Sub New(ByVal tprwcRecords As System.Data.DataRowCollection)
        MyBase.New
        F_Records = tprwcRecords
    End Sub
    
    Public Default ReadOnly Property Item(ByVal intIndex As Integer) As VersioneTypedRow
        Get
            Return CType(F_Records(intIndex),VersioneTypedRow)
        End Get
    End Property
    
    Private Sub Add(ByVal Record As VersioneTypedRow)
        F_Records.Add(Record)
    End Sub
End Class

'''<summary>
'''Represents the strongly named DataTable class.
'''</summary>
Public Class ViewBudgetItemTable
    Inherits BaseDataTable
    
    Public Const FLD_IDITEM As String = "IDItem"
    
    Public Const FLD_IDPROGETTO As String = "IDProgetto"
    
    Public Const FLD_DESCRIZIONE As String = "Descrizione"
    
    Public Const FLD_ORDINE As String = "Ordine"
    
    Public Const FLD_COSTOPREVISTO As String = "CostoPrevisto"
    
    Private F_Colonne As ViewBudgetItemTypedColumns
    
    Public Sub New()
        MyBase.New
        F_Colonne = New ViewBudgetItemTypedColumns(Me)
    End Sub
    
    Public Overridable ReadOnly Property TypedColumns() As ViewBudgetItemTypedColumns
        Get
            Return F_Colonne
        End Get
    End Property
    
    Public Overridable ReadOnly Property TypedRows() As ViewBudgetItemTypedRowCollection
        Get
            Return CType(F_Records,ViewBudgetItemTypedRowCollection)
        End Get
    End Property
    
    Protected Overrides Sub CreaColonne()
        MyBase.dtclmnCreaColonna(FLD_IDITEM, System.Type.GetType("System.Int32"), false, true, 0, 1, System.DBNull.Value, -1, false, false)
        MyBase.dtclmnCreaColonna(FLD_IDPROGETTO, System.Type.GetType("System.Int32"), true, false, 0, 1, System.DBNull.Value, -1, false, false)
        MyBase.dtclmnCreaColonna(FLD_DESCRIZIONE, System.Type.GetType("System.String"), true, false, 0, 1, System.DBNull.Value, 255, false, false)
        MyBase.dtclmnCreaColonna(FLD_ORDINE, System.Type.GetType("System.Int32"), true, false, 0, 1, System.DBNull.Value, -1, false, false)
        MyBase.dtclmnCreaColonna(FLD_COSTOPREVISTO, System.Type.GetType("System.Double"), true, false, 0, 1, System.DBNull.Value, -1, true, false)
    End Sub
    
    Protected Overrides Sub CreaChiaviPrimarie()
    End Sub
    
    Protected Overrides Sub CreaOggetti()
        'Creo oggetto specifico di collection tipizzata
        F_Records = New ViewBudgetItemTypedRowCollection(Me.Rows)
    End Sub
    
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New ViewBudgetItemTypedRow(builder)
    End Function
    
    Protected Overrides Function GetRowType() As System.Type
        Return System.Type.GetType("TorreNex.Data.ViewBudgetItemTypedRow")
    End Function
    
    Public Overridable Function FindByIDItem(ByVal IDItem As Integer) As ViewBudgetItemTypedRow
        Return CType(Me.FindById(FLD_IDITEM, IDItem),ViewBudgetItemTypedRow)
    End Function
    
    '''<summary>
    '''Represents strongly named DataColumns class.
    '''</summary>
    Public Class ViewBudgetItemTypedColumns
        Inherits clsDataColumns
        
        Public Sub New(ByVal dttbTabella As ViewBudgetItemTable)
            MyBase.New()
            MyBase.F_DataTable = dttbTabella
        End Sub
        
        Public Overridable ReadOnly Property IDItem() As System.Data.DataColumn
            Get
                Return Me.F_DataTable.Columns(ViewBudgetItemTable.FLD_IDITEM)
            End Get
        End Property
        
        Public Overridable ReadOnly Property IDProgetto() As System.Data.DataColumn
            Get
                Return Me.F_DataTable.Columns(ViewBudgetItemTable.FLD_IDPROGETTO)
            End Get
        End Property
        
        Public Overridable ReadOnly Property Descrizione() As System.Data.DataColumn
            Get
                Return Me.F_DataTable.Columns(ViewBudgetItemTable.FLD_DESCRIZIONE)
            End Get
        End Property
        
        Public Overridable ReadOnly Property Ordine() As System.Data.DataColumn
            Get
                Return Me.F_DataTable.Columns(ViewBudgetItemTable.FLD_ORDINE)
            End Get
        End Property
        
        Public Overridable ReadOnly Property CostoPrevisto() As System.Data.DataColumn
            Get
                Return Me.F_DataTable.Columns(ViewBudgetItemTable.FLD_COSTOPREVISTO)
            End Get
        End Property
    End Class
End Class

'''<summary>
'''Represents strongly named DataRow class.
'''</summary>
Public Class ViewBudgetItemTypedRow
    Inherits clsDataRow
    
    Friend Sub New(ByVal builder As System.Data.DataRowBuilder)
        MyBase.New(builder)
    End Sub
    
    Public Overridable ReadOnly Property TypedItems() As ViewBudgetItemTypedRowItems
        Get
            Return CType(F_TypedRow,ViewBudgetItemTypedRowItems)
        End Get
    End Property
    
    Public Overridable ReadOnly Property NoTypedItems() As ViewBudgetItemNoTypedRowItems
        Get
            Return CType(Me.F_NoTypedRow,ViewBudgetItemNoTypedRowItems)
        End Get
    End Property
    
    Public Overridable ReadOnly Property IsNull() As ViewBudgetItemIsNull
        Get
            Return CType(F_IsNullItem,ViewBudgetItemIsNull)
        End Get
    End Property
    
    Public Overridable ReadOnly Property SetNull() As ViewBudgetItemSetNull
        Get
            Return CType(F_SetNullItem,ViewBudgetItemSetNull)
        End Get
    End Property
    
    Protected Overrides Sub InizializzaOggetti()
        F_TypedRow = New ViewBudgetItemTypedRowItems(Me)
        F_NoTypedRow = New ViewBudgetItemNoTypedRowItems(Me)
        F_IsNullItem = New ViewBudgetItemIsNull(Me)
        F_SetNullItem = New ViewBudgetItemSetNull(Me)
    End Sub
    
    '''<summary>
    '''Represents strongly named DataRowIsNull class.
    '''</summary>
    Public Class ViewBudgetItemIsNull
        Inherits DataRowIsNullItem
        
        '''<summary>
        ''' Costruttore chiamato automaticamente dall'oggetto genitore che crea la collezione (il parametro  dtrwRecord e ' diverso da nothing)
        '''</summary>
        '''<remarks>Il parametro  dtrwRecord deve essere diverso da nothing.</remarks>
        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.New(dtrwRecord)
        End Sub
        
        '''<summary>
        ''' Costruttore chiamato manualmente: non passare il parametro dtrwRecord (verra' passato automaticamente in fase di inserimento).
        '''</summary>
        Friend Sub New()
            MyBase.New()
        End Sub
        
        Public Overridable Function IDProgetto() As Boolean
            Return IsDBNull(Me.F_Record.Item("IDProgetto"))
        End Function
        
        Public Overridable Function Descrizione() As Boolean
            Return IsDBNull(Me.F_Record.Item("Descrizione"))
        End Function
        
        Public Overridable Function Ordine() As Boolean
            Return IsDBNull(Me.F_Record.Item("Ordine"))
        End Function
        
        Public Overridable Function CostoPrevisto() As Boolean
            Return IsDBNull(Me.F_Record.Item("CostoPrevisto"))
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRowSetNull class.
    '''</summary>
    Public Class ViewBudgetItemSetNull
        Inherits DataRowSetNullItem
        
        '''<summary>
        ''' Costruttore chiamato automaticamente dall'oggetto genitore che crea la collezione (il parametro  dtrwRecord e ' diverso da nothing)
        '''</summary>
        '''<remarks>Il parametro  dtrwRecord deve essere diverso da nothing.</remarks>
        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.New(dtrwRecord)
        End Sub
        
        '''<summary>
        ''' Costruttore chiamato manualmente: non passare il parametro dtrwRecord (verra' passato automaticamente in fase di inserimento).
        '''</summary>
        Friend Sub New()
            MyBase.New()
        End Sub
        
        Public Overridable Sub IDProgetto()
            Me.F_Record.Item("IDProgetto") = System.DBNull.Value
        End Sub
        
        Public Overridable Sub Descrizione()
            Me.F_Record.Item("Descrizione") = System.DBNull.Value
        End Sub
        
        Public Overridable Sub Ordine()
            Me.F_Record.Item("Ordine") = System.DBNull.Value
        End Sub
        
        Public Overridable Sub CostoPrevisto()
            Me.F_Record.Item("CostoPrevisto") = System.DBNull.Value
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRowTypedItems class.
    '''</summary>
    Public Class ViewBudgetItemTypedRowItems
        Inherits clsDataRowTypedItems
        
        '''<summary>
        ''' Costruttore chiamato automaticamente dall'oggetto genitore che crea la collezione (il parametro  dtrwRecord e ' diverso da nothing)
        '''</summary>
        '''<remarks>Il parametro  dtrwRecord deve essere diverso da nothing.</remarks>
        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.New(dtrwRecord)
        End Sub
        
        '''<summary>
        ''' Costruttore chiamato manualmente: non passare il parametro dtrwRecord (verra' passato automaticamente in fase di inserimento).
        '''</summary>
        Friend Sub New()
            MyBase.New()
        End Sub
        
        Public Overridable Property IDItem() As Integer
            Get
                Return CType(Me.RestituisciValoreCampo(CType(CType(Me.F_Record.Table,ViewBudgetItemTable).TypedColumns.IDItem,System.Data.DataColumn),Nothing),Integer)
            End Get
            Set
                Me.F_Record.Item(CType(Me.F_Record.Table,ViewBudgetItemTable).TypedColumns.IDItem) = value
            End Set
        End Property
        
        Public Overridable Property IDProgetto() As Integer
            Get
                Return CType(Me.RestituisciValoreCampo(CType(CType(Me.F_Record.Table,ViewBudgetItemTable).TypedColumns.IDProgetto,System.Data.DataColumn),Nothing),Integer)
            End Get
            Set
                Me.F_Record.Item(CType(Me.F_Record.Table,ViewBudgetItemTable).TypedColumns.IDProgetto) = value
            End Set
        End Property
        
        Public Overridable Property Descrizione() As String
            Get
                Return CType(Me.RestituisciValoreCampo(CType(CType(Me.F_Record.Table,ViewBudgetItemTable).TypedColumns.Descrizione,System.Data.DataColumn),Nothing),String)
            End Get
            Set
                Me.F_Record.Item(CType(Me.F_Record.Table,ViewBudgetItemTable).TypedColumns.Descrizione) = value
            End Set
        End Property
        
        Public Overridable Property Ordine() As Integer
            Get
                Return CType(Me.RestituisciValoreCampo(CType(CType(Me.F_Record.Table,ViewBudgetItemTable).TypedColumns.Ordine,System.Data.DataColumn),Nothing),Integer)
            End Get
            Set
                Me.F_Record.Item(CType(Me.F_Record.Table,ViewBudgetItemTable).TypedColumns.Ordine) = value
            End Set
        End Property
        
        Public Overridable ReadOnly Property CostoPrevisto() As Double
            Get
                Return CType(Me.RestituisciValoreCampo(CType(CType(Me.F_Record.Table,ViewBudgetItemTable).TypedColumns.CostoPrevisto,System.Data.DataColumn),Nothing),Double)
            End Get
        End Property
    End Class
    
    '''<summary>
    '''Represents strongly named DataNoTypedRowItems class.
    '''</summary>
    Public Class ViewBudgetItemNoTypedRowItems
        Inherits clsDataRowItems
        
        '''<summary>
        ''' Costruttore chiamato automaticamente dall'oggetto genitore che crea la collezione (il parametro  dtrwRecord e ' diverso da nothing)
        '''</summary>
        '''<remarks>Il parametro  dtrwRecord deve essere diverso da nothing.</remarks>
        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.New(dtrwRecord)
        End Sub
        
        '''<summary>
        ''' Costruttore chiamato manualmente: non passare il parametro dtrwRecord (verra' passato automaticamente in fase di inserimento).
        '''</summary>
        Friend Sub New()
            MyBase.New()
        End Sub
        
        Public Overridable Property IDItem() As Object
            Get
                Return Me.F_Record.Item(CType(Me.F_Record.Table,ViewBudgetItemTable).TypedColumns.IDItem)
            End Get
            Set
                Me.F_Record.Item(CType(Me.F_Record.Table,ViewBudgetItemTable).TypedColumns.IDItem) = value
            End Set
        End Property
        
        Public Overridable Property IDProgetto() As Object
            Get
                Return Me.F_Record.Item(CType(Me.F_Record.Table,ViewBudgetItemTable).TypedColumns.IDProgetto)
            End Get
            Set
                Me.F_Record.Item(CType(Me.F_Record.Table,ViewBudgetItemTable).TypedColumns.IDProgetto) = value
            End Set
        End Property
        
        Public Overridable Property Descrizione() As Object
            Get
                Return Me.F_Record.Item(CType(Me.F_Record.Table,ViewBudgetItemTable).TypedColumns.Descrizione)
            End Get
            Set
                Me.F_Record.Item(CType(Me.F_Record.Table,ViewBudgetItemTable).TypedColumns.Descrizione) = value
            End Set
        End Property
        
        Public Overridable Property Ordine() As Object
            Get
                Return Me.F_Record.Item(CType(Me.F_Record.Table,ViewBudgetItemTable).TypedColumns.Ordine)
            End Get
            Set
                Me.F_Record.Item(CType(Me.F_Record.Table,ViewBudgetItemTable).TypedColumns.Ordine) = value
            End Set
        End Property
        
        Public Overridable ReadOnly Property CostoPrevisto() As Object
            Get
                Return Me.F_Record.Item(CType(Me.F_Record.Table,ViewBudgetItemTable).TypedColumns.CostoPrevisto)
            End Get
        End Property
    End Class
End Class

'''<summary>
'''Represents the strongly named DataRowCollection class.
'''</summary>
Public Class ViewBudgetItemTypedRowCollection
    Inherits clsDataRowCollection
    
    Public Sub New(ByVal tprwcRecords As System.Data.DataRowCollection)
        MyBase.New
        F_Records = tprwcRecords
    End Sub
    
    Public Default ReadOnly Property Item(ByVal intIndex As Integer) As ViewBudgetItemTypedRow
        Get
            Return CType(F_Records(intIndex),ViewBudgetItemTypedRow)
        End Get
    End Property
    
    Private Sub Add(ByVal Record As ViewBudgetItemTypedRow)
        F_Records.Add(Record)
    End Sub
End Class

'''<summary>
'''Represents the strongly named DataTable class.
'''</summary>
Public Class ViewBudgetSubitem1Table
    Inherits BaseDataTable
    
    Public Const FLD_IDSUBITEM1 As String = "IDSubitem1"
    
    Public Const FLD_IDITEM As String = "IDItem"
    
    Public Const FLD_DESCRIZIONE As String = "Descrizione"
    
    Public Const FLD_ORDINE As String = "Ordine"
    
    Public Const FLD_COSTOPREVISTO As String = "CostoPrevisto"
    
    Public Const FLD_COSTOPREVISTOTOTALE As String = "CostoPrevistoTotale"
    
    Public Const FLD_FIGLI As String = "Figli"
    
    Private F_Colonne As ViewBudgetSubitem1TypedColumns
    
    Public Sub New()
        MyBase.New
        F_Colonne = New ViewBudgetSubitem1TypedColumns(Me)
    End Sub
    
    Public Overridable ReadOnly Property TypedColumns() As ViewBudgetSubitem1TypedColumns
        Get
            Return F_Colonne
        End Get
    End Property
    
    Public Overridable ReadOnly Property TypedRows() As ViewBudgetSubitem1TypedRowCollection
        Get
            Return CType(F_Records,ViewBudgetSubitem1TypedRowCollection)
        End Get
    End Property
    
    Protected Overrides Sub CreaColonne()
        MyBase.dtclmnCreaColonna(FLD_IDSUBITEM1, System.Type.GetType("System.Int32"), false, true, 0, 1, System.DBNull.Value, -1, false, false)
        MyBase.dtclmnCreaColonna(FLD_IDITEM, System.Type.GetType("System.Int32"), true, false, 0, 1, System.DBNull.Value, -1, false, false)
        MyBase.dtclmnCreaColonna(FLD_DESCRIZIONE, System.Type.GetType("System.String"), true, false, 0, 1, System.DBNull.Value, 50, false, false)
        MyBase.dtclmnCreaColonna(FLD_ORDINE, System.Type.GetType("System.Int32"), true, false, 0, 1, System.DBNull.Value, -1, false, false)
        MyBase.dtclmnCreaColonna(FLD_COSTOPREVISTO, System.Type.GetType("System.Double"), true, false, 0, 1, System.DBNull.Value, -1, false, false)
        MyBase.dtclmnCreaColonna(FLD_COSTOPREVISTOTOTALE, System.Type.GetType("System.Double"), true, false, 0, 1, System.DBNull.Value, -1, true, false)
        MyBase.dtclmnCreaColonna(FLD_FIGLI, System.Type.GetType("System.Int32"), true, false, 0, 1, System.DBNull.Value, -1, false, false)
    End Sub
    
    Protected Overrides Sub CreaChiaviPrimarie()
    End Sub
    
    Protected Overrides Sub CreaOggetti()
        'Creo oggetto specifico di collection tipizzata
        F_Records = New ViewBudgetSubitem1TypedRowCollection(Me.Rows)
    End Sub
    
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New ViewBudgetSubitem1TypedRow(builder)
    End Function
    
    Protected Overrides Function GetRowType() As System.Type
        Return System.Type.GetType("TorreNex.Data.ViewBudgetSubitem1TypedRow")
    End Function
    
    Public Overridable Function FindByIDSubitem1(ByVal IDSubitem1 As Integer) As ViewBudgetSubitem1TypedRow
        Return CType(Me.FindById(FLD_IDSUBITEM1, IDSubitem1),ViewBudgetSubitem1TypedRow)
    End Function
    
    '''<summary>
    '''Represents strongly named DataColumns class.
    '''</summary>
    Public Class ViewBudgetSubitem1TypedColumns
        Inherits clsDataColumns
        
        Public Sub New(ByVal dttbTabella As ViewBudgetSubitem1Table)
            MyBase.New()
            MyBase.F_DataTable = dttbTabella
        End Sub
        
        Public Overridable ReadOnly Property IDSubitem1() As System.Data.DataColumn
            Get
                Return Me.F_DataTable.Columns(ViewBudgetSubitem1Table.FLD_IDSUBITEM1)
            End Get
        End Property
        
        Public Overridable ReadOnly Property IDItem() As System.Data.DataColumn
            Get
                Return Me.F_DataTable.Columns(ViewBudgetSubitem1Table.FLD_IDITEM)
            End Get
        End Property
        
        Public Overridable ReadOnly Property Descrizione() As System.Data.DataColumn
            Get
                Return Me.F_DataTable.Columns(ViewBudgetSubitem1Table.FLD_DESCRIZIONE)
            End Get
        End Property
        
        Public Overridable ReadOnly Property Ordine() As System.Data.DataColumn
            Get
                Return Me.F_DataTable.Columns(ViewBudgetSubitem1Table.FLD_ORDINE)
            End Get
        End Property
        
        Public Overridable ReadOnly Property CostoPrevisto() As System.Data.DataColumn
            Get
                Return Me.F_DataTable.Columns(ViewBudgetSubitem1Table.FLD_COSTOPREVISTO)
            End Get
        End Property
        
        Public Overridable ReadOnly Property CostoPrevistoTotale() As System.Data.DataColumn
            Get
                Return Me.F_DataTable.Columns(ViewBudgetSubitem1Table.FLD_COSTOPREVISTOTOTALE)
            End Get
        End Property
        
        Public Overridable ReadOnly Property Figli() As System.Data.DataColumn
            Get
                Return Me.F_DataTable.Columns(ViewBudgetSubitem1Table.FLD_FIGLI)
            End Get
        End Property
    End Class
End Class

'''<summary>
'''Represents the strongly named DataRowCollection class.
'''</summary>
Public Class Subitem2TypedRowCollection
    Inherits clsDataRowCollection
    
    Public Sub New(ByVal tprwcRecords As System.Data.DataRowCollection)
        MyBase.New
        F_Records = tprwcRecords
    End Sub
    
    Public Default ReadOnly Property Item(ByVal intIndex As Integer) As Subitem2TypedRow
        Get
            Return CType(F_Records(intIndex),Subitem2TypedRow)
        End Get
    End Property
    
    Private Sub Add(ByVal Record As Subitem2TypedRow)
        F_Records.Add(Record)
    End Sub
End Class
