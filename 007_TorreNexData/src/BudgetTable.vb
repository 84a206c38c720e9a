Imports Framework.Data

''' <summary>
''' Budget table with IDBudget as its only key column, plus a day, two subitem IDs and a value.
''' The FLD_ constants name the columns both here and in the row helpers, so changing one
''' renames the column everywhere it is used.
''' </summary>
Public Class BudgetTable
    Inherits BaseDataTable

    ''' <summary>
    ''' Costante che rappresenta la colonna IDBudget
    ''' </summary>
    Public Const FLD_IDBUDGET As String = "IDBudget"
    ''' <summary>
    ''' Costante che rappresenta la colonna Giorno
    ''' </summary>
    Public Const FLD_GIORNO As String = "Giorno"
    ''' <summary>
    ''' Costante che rappresenta la colonna IDSubitem1
    ''' </summary>
    Public Const FLD_IDSUBITEM1 As String = "IDSubitem1"
    ''' <summary>
    ''' Costante che rappresenta la colonna IDSubitem2
    ''' </summary>
    Public Const FLD_IDSUBITEM2 As String = "IDSubitem2"
    ''' <summary>
    ''' Costante che rappresenta la colonna Valore
    ''' </summary>
    Public Const FLD_VALORE As String = "Valore"

    Private F_Colonne As BudgetTypedColumns

    ''' <summary>
    ''' MyBase.New runs first, and F_Colonne is set only after it returns. TypedColumns is
    ''' therefore Nothing during any code the base constructor runs, including overrides it may
    ''' call.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        F_Colonne = New BudgetTypedColumns(Me)
    End Sub

    Public Overridable ReadOnly Property TypedColumns() As BudgetTypedColumns
        Get
            Return F_Colonne
        End Get
    End Property

    ''' <summary>
    ''' Throws InvalidCastException if F_Records holds anything but the BudgetTypedRowCollection
    ''' that CreaOggetti stores.
    ''' </summary>
    Public Overridable ReadOnly Property TypedRows() As BudgetTypedRowCollection
        Get
            Return CType(F_Records, BudgetTypedRowCollection)
        End Get
    End Property

    ''' <summary>
    ''' These types must match the typed item properties: Int32 for IDBudget and both subitems
    ''' (Integer), DateTime for Giorno (Date), Double for Valore. A mismatch breaks typed reads
    ''' and writes at run time. Type.GetType finds these names in mscorlib without an assembly
    ''' name.
    ''' </summary>
    Protected Overrides Sub CreaColonne()
        MyBase.dtclmnCreaColonna(Me.FLD_IDBUDGET, System.Type.GetType("System.Int32"), False, True, 0, 1, System.DBNull.Value, -1, False, True)
        MyBase.dtclmnCreaColonna(Me.FLD_GIORNO, System.Type.GetType("System.DateTime"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
        MyBase.dtclmnCreaColonna(Me.FLD_IDSUBITEM1, System.Type.GetType("System.Int32"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
        MyBase.dtclmnCreaColonna(Me.FLD_IDSUBITEM2, System.Type.GetType("System.Int32"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
        MyBase.dtclmnCreaColonna(Me.FLD_VALORE, System.Type.GetType("System.Double"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
    End Sub

    ''' <summary>
    ''' FindByIDBudget looks rows up by this column.
    ''' </summary>
    Protected Overrides Sub CreaChiaviPrimarie()
        MyBase.AggiungiColonnaAChiavePrimaria(Me.FLD_IDBUDGET)
    End Sub

    ''' <summary>
    ''' Wrapping Me.Rows keeps the typed collection in step with the table's current rows.
    ''' </summary>
    Protected Overrides Sub CreaOggetti()
        F_Records = New BudgetTypedRowCollection(Me.Rows)
    End Sub

    ''' <summary>
    ''' ADO.NET calls this for every row it creates for the table, so each row is a
    ''' BudgetTypedRow. The casts in BudgetTypedRowCollection.Item and FindByIDBudget rely on
    ''' this.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New BudgetTypedRow(builder)
    End Function

    ''' <summary>
    ''' Type.GetType with a name that has no assembly part searches only the calling assembly
    ''' and mscorlib, and returns Nothing when nothing matches. The string must equal the full
    ''' name of BudgetTypedRow, including any root namespace the project adds.
    ''' </summary>
    Protected Overrides Function GetRowType() As System.Type
        Return System.Type.GetType("TorreNex.Data.BudgetTypedRow")
    End Function

    ''' <summary>
    ''' If FindById returns Nothing, CType passes it through, so an unknown ID gives Nothing
    ''' rather than an exception.
    ''' </summary>
    Public Overridable Function FindByIDBudget(ByVal IDBudget As Integer) As BudgetTypedRow
        Return CType(Me.FindById(Me.FLD_IDBUDGET, IDBudget), BudgetTypedRow)
    End Function

    ''' <summary>
    ''' Each property looks its column up by name on every call; nothing is cached.
    ''' DataColumnCollection returns Nothing for a name the table does not have.
    ''' </summary>
    Public Class BudgetTypedColumns
        Inherits clsDataColumns

        Public Sub New(ByVal dttbTabella As BudgetTable)
            F_DataTable = dttbTabella
        End Sub

        Public Overridable ReadOnly Property IDBudget() As System.Data.DataColumn
            Get
                Return F_DataTable.Columns(BudgetTable.FLD_IDBUDGET)
            End Get
        End Property

        Public Overridable ReadOnly Property Giorno() As System.Data.DataColumn
            Get
                Return F_DataTable.Columns(BudgetTable.FLD_GIORNO)
            End Get
        End Property

        Public Overridable ReadOnly Property IDSubitem1() As System.Data.DataColumn
            Get
                Return F_DataTable.Columns(BudgetTable.FLD_IDSUBITEM1)
            End Get
        End Property

        Public Overridable ReadOnly Property IDSubitem2() As System.Data.DataColumn
            Get
                Return F_DataTable.Columns(BudgetTable.FLD_IDSUBITEM2)
            End Get
        End Property

        Public Overridable ReadOnly Property Valore() As System.Data.DataColumn
            Get
                Return F_DataTable.Columns(BudgetTable.FLD_VALORE)
            End Get
        End Property
    End Class
End Class

'''''''''''''''''''''''''''''''''''''''''
'''''''''' BudgetTypedRow
'''''''''''''''''''''''''''''''''''''''''

Public Class BudgetTypedRow
    Inherits clsDataRow

    ''' <summary>
    ''' Rows are built from the DataRowBuilder that ADO.NET passes to NewRowFromBuilder. Friend
    ''' keeps other assemblies from calling this constructor.
    ''' </summary>
    Friend Sub New(ByVal builder As System.Data.DataRowBuilder)
        MyBase.New(builder)
    End Sub


    Public Overridable ReadOnly Property TypedItems() As BudgetTypedRowItems
        Get
            Return CType(F_TypedRow, BudgetTypedRowItems)
        End Get
    End Property

    Public Overridable ReadOnly Property NoTypedItems() As BudgetNoTypedRowItems
        Get
            Return CType(F_NoTypedRow, BudgetNoTypedRowItems)
        End Get
    End Property

    Public Overridable ReadOnly Property IsNull() As BudgetIsNull
        Get
            Return CType(F_IsNullItem, BudgetIsNull)
        End Get
    End Property

    Public Overridable ReadOnly Property SetNull() As BudgetSetNull
        Get
            Return CType(F_SetNullItem, BudgetSetNull)
        End Get
    End Property

    ''' <summary>
    ''' Each helper is bound to this row. TypedItems, NoTypedItems, IsNull and SetNull throw
    ''' InvalidCastException if an override stores other types.
    ''' </summary>
    Protected Overrides Sub InizializzaOggetti()
        Me.F_TypedRow = New BudgetTypedRowItems(Me)
        Me.F_NoTypedRow = New BudgetNoTypedRowItems(Me)
        Me.F_IsNullItem = New BudgetIsNull(Me)
        Me.F_SetNullItem = New BudgetSetNull(Me)
    End Sub


#Region "Classes"
    '/// <summary>
    '/// Gestisce il check degli elementi null.
    '/// </summary>
    Public Class BudgetIsNull
        Inherits DataRowIsNullItem

        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.new(dtrwRecord)
        End Sub
        '/// <summary>
        '/// Inzializza la classe
        '/// </summary>
        Friend Sub New()
            MyBase.new()
        End Sub

        '/// <summary>
        '/// Campo Null Giorno
        '/// </summary>
        Public Overridable Function Giorno() As Boolean
            ' Unlike the AvanzamentoOrdine helpers, these use the FLD_ constants, so they
            ' follow any change to a column name.
            Return IsDBNull(F_Record.Item(BudgetTable.FLD_GIORNO))
        End Function
        '/// <summary>
        '/// Campo Null IDSubitem1
        '/// </summary>
        Public Overridable Function IDSubitem1() As Boolean
            Return IsDBNull(F_Record.Item(BudgetTable.FLD_IDSUBITEM1))
        End Function
        '/// <summary>
        '/// Campo Null IDSubitem2
        '/// </summary>
        Public Overridable Function IDSubitem2() As Boolean
            Return IsDBNull(F_Record.Item(BudgetTable.FLD_IDSUBITEM2))
        End Function
        '/// <summary>
        '/// Campo Null Valore
        '/// </summary>
        Public Overridable Function Valore() As Boolean
            Return IsDBNull(F_Record.Item(BudgetTable.FLD_VALORE))
        End Function
    End Class

    '/// <summary>
    '/// Gestisce il set dei valori a null
    '/// </summary>
    Public Class BudgetSetNull
        Inherits DataRowSetNullItem

        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.new(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.new()
        End Sub

        '/// <summary>
        '/// Assegna la costante DBNull.value al campo Giorno.
        '/// </summary>
        Public Overridable Sub Giorno()
            ' If the column does not allow DBNull, ADO.NET throws NoNullAllowedException.
            F_Record.Item(BudgetTable.FLD_GIORNO) = System.DBNull.Value
        End Sub

        '/// <summary>
        '/// Assegna la costante DBNull.value al campo IDSubitem1.
        '/// </summary>
        Public Overridable Sub IDSubitem1()
            F_Record.Item(BudgetTable.FLD_IDSUBITEM1) = System.DBNull.Value
        End Sub

        '/// <summary>
        '/// Assegna la costante DBNull.value al campo IDSubitem2.
        '/// </summary>
        Public Overridable Sub IDSubitem2()
            F_Record.Item(BudgetTable.FLD_IDSUBITEM2) = System.DBNull.Value
        End Sub

        '/// <summary>
        '/// Assegna la costante DBNull.value al campo Valore.
        '/// </summary>
        Public Overridable Sub Valore()
            F_Record.Item(BudgetTable.FLD_VALORE) = System.DBNull.Value
        End Sub

    End Class

    '/// <summary>
    '/// Gestisce il recupero e l'assegnazione dei valori, il formateo automatico e la validazione dei campi. [Valori Tipizzati]
    '/// </summary>
    Public Class BudgetTypedRowItems
        Inherits clsDataRowTypedItems

        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.new(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.new()
        End Sub

        '/// <summary>
        '/// [Tipizzato] Gestisce i valori del campo IDBudget.
        '/// </summary>
        Public Overridable Property IDBudget() As Integer
            Get
                ' If RestituisciValoreCampo yields Nothing, CType gives 0 here and for the
                ' subitems, #1/1/0001# for Giorno and 0.0 for Valore. A null field then reads
                ' like a stored zero, so test IsNull first where that matters.
                Return CType(Me.RestituisciValoreCampo(CType(F_Record.Table, BudgetTable).TypedColumns.IDBudget, Nothing), System.Int32)
            End Get
            Set(ByVal Value As Integer)
                ' Stores the boxed value. No typed setter writes DBNull; use SetNull for that.
                F_Record.Item(CType(F_Record.Table, BudgetTable).TypedColumns.IDBudget) = Value
            End Set
        End Property

        '/// <summary>
        '/// [Tipizzato] Gestisce i valori del campo Giorno.
        '/// </summary>
        Public Overridable Property Giorno() As Date
            Get
                Return CType(Me.RestituisciValoreCampo(CType(F_Record.Table, BudgetTable).TypedColumns.Giorno, Nothing), Date)
            End Get
            Set(ByVal Value As Date)
                F_Record.Item(CType(F_Record.Table, BudgetTable).TypedColumns.Giorno) = Value
            End Set
        End Property

        '/// <summary>
        '/// [Tipizzato] Gestisce i valori del campo IDSubitem1.
        '/// </summary>
        Public Overridable Property IDSubitem1() As Integer
            Get
                Return CType(Me.RestituisciValoreCampo(CType(F_Record.Table, BudgetTable).TypedColumns.IDSubitem1, Nothing), System.Int32)
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, BudgetTable).TypedColumns.IDSubitem1) = Value
            End Set
        End Property

        '/// <summary>
        '/// [Tipizzato] Gestisce i valori del campo IDSubitem2.
        '/// </summary>
        Public Overridable Property IDSubitem2() As Integer
            Get
                Return CType(Me.RestituisciValoreCampo(CType(F_Record.Table, BudgetTable).TypedColumns.IDSubitem2, Nothing), System.Int32)
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, BudgetTable).TypedColumns.IDSubitem2) = Value
            End Set
        End Property

        '/// <summary>
        '/// [Tipizzato] Gestisce i valori del campo Valore.
        '/// </summary>
        Public Overridable Property Valore() As Double
            Get
                Return CType(Me.RestituisciValoreCampo(CType(F_Record.Table, BudgetTable).TypedColumns.Valore, Nothing), System.Double)
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, BudgetTable).TypedColumns.Valore) = Value
            End Set
        End Property

    End Class

    '/// <summary>
    '/// Gestisce il recupero e l'assegnazione dei valori, il formateo automatico e la validazione dei campi. [Valori Non Tipizzati]
    '/// </summary>
    Public Class BudgetNoTypedRowItems
        Inherits clsDataRowItems

        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.new(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.new()
        End Sub

        '/// <summary>
        '/// [Non Tipizzato] Gestisce i valori del campo IDBudget.
        '/// </summary>
        Public Overridable Property IDBudget() As Object
            Get
                ' Returns the stored object unchanged, DBNull.Value when the field is null.
                Return F_Record.Item(CType(F_Record.Table, BudgetTable).TypedColumns.IDBudget)
            End Get
            Set(ByVal Value As Object)
                ' DBNull.Value clears the field. ADO.NET converts other values to the column's
                ' DataType and throws if it cannot.
                F_Record.Item(CType(F_Record.Table, BudgetTable).TypedColumns.IDBudget) = Value
            End Set
        End Property

        '/// <summary>
        '/// [Non Tipizzato] Gestisce i valori del campo Giorno.
        '/// </summary>
        Public Overridable Property Giorno() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, BudgetTable).TypedColumns.Giorno)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, BudgetTable).TypedColumns.Giorno) = Value
            End Set
        End Property

        '/// <summary>
        '/// [Non Tipizzato] Gestisce i valori del campo IDSubitem1.
        '/// </summary>
        Public Overridable Property IDSubitem1() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, BudgetTable).TypedColumns.IDSubitem1)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, BudgetTable).TypedColumns.IDSubitem1) = Value
            End Set
        End Property

        '/// <summary>
        '/// [Non Tipizzato] Gestisce i valori del campo IDSubitem2.
        '/// </summary>
        Public Overridable Property IDSubitem2() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, BudgetTable).TypedColumns.IDSubitem2)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, BudgetTable).TypedColumns.IDSubitem2) = Value
            End Set
        End Property

        '/// <summary>
        '/// [Non Tipizzato] Gestisce i valori del campo Valore.
        '/// </summary>
        Public Overridable Property Valore() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, BudgetTable).TypedColumns.Valore)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, BudgetTable).TypedColumns.Valore) = Value
            End Set
        End Property

    End Class
#End Region

End Class

'/// <summary>
'/// Implementazione della classe di gestione automatica delle collezioni DataRowCollection per la DataTable Budget
'''''''''''''''''''''''''''''''''''''''''''''''''''
'''''''''''''''' BudgetTypedRowCollection
'''''''''''''''''''''''''''''''''''''''''''''''''''


Public Class BudgetTypedRowCollection
    Inherits clsDataRowCollection


    ''' <summary>
    ''' Only the reference is kept, so this collection always shows the table's current rows.
    ''' </summary>
    Public Sub New(ByVal tprwcRecords As System.Data.DataRowCollection)
        F_Records = tprwcRecords
    End Sub

    ''' <summary>
    '''  [Tipizzato] Recupera un elemento dalla collezione.
    ''' </summary>
    Public Default ReadOnly Property Item(ByVal intIndex As Integer) As BudgetTypedRow
        Get
            ' Throws IndexOutOfRangeException for an index outside 0 to Count - 1. Throws
            ' InvalidCastException if the row is not a BudgetTypedRow.
            Return CType(F_Records.Item(intIndex), BudgetTypedRow)
        End Get
    End Property

    Private Sub Add(ByVal Record As BudgetTypedRow)
        F_Records.Add(Record)
    End Sub

End Class
