' Defines a strongly typed DataTable with four fields: Data as DateTime, IDSubitem1 and IDSubitem2
' as Int32, and ValoreSIL as Double. The table builds its columns from literal names in
' CreaColonne and makes every row through NewRowFromBuilder as a ViewSpalmaturaSILInternoTypedRow.
' CreaOggetti wraps Rows in a typed collection, which TypedRows returns. Each row builds four
' helpers around itself in InizializzaOggetti: typed values, raw values, NULL checks and NULL
' setting. The FLD_ constants tie these together, because the helpers find columns by those names,
' either directly or through TypedColumns.
Imports Framework.Data

#Region " Classe [ViewSpalmaturaSILInternoTypedRow] "

''' <summary>
''' Row class for this table. Its four properties DirectCast fields that InizializzaOggetti fills;
''' DirectCast of a field that was never set yields Nothing rather than an error.
''' </summary>
Public Class ViewSpalmaturaSILInternoTypedRow
    Inherits clsDataRow

#Region " Costruttori "

    ''' <summary>
    ''' Friend, so code outside this assembly can't construct rows directly; they come from
    ''' NewRowFromBuilder with the DataRowBuilder that DataTable supplies.
    ''' </summary>
    Friend Sub New(ByVal builder As DataRowBuilder)
        MyBase.New(builder)
    End Sub

#End Region

#Region " Proprieta' "

    ''' <summary>
    ''' Accede alle informazioni organizzate per tipo di dato e a NULL
    ''' </summary>
    Public Overridable ReadOnly Property TypedItems() As ViewSpalmaturaSILInternoTypedRowItems
        Get
            TypedItems = DirectCast(F_TypedRow, ViewSpalmaturaSILInternoTypedRowItems)
        End Get
    End Property

    ''' <summary>
    ''' Raw access: getters return the stored Object, which is DBNull.Value for a NULL field, so
    ''' this is the view to use when NULL must stay visible.
    ''' </summary>
    Public Overridable ReadOnly Property NoTypedItems() As ViewSpalmaturaSILInternoNoTypedRowItems
        Get
            NoTypedItems = DirectCast(F_NoTypedRow, ViewSpalmaturaSILInternoNoTypedRowItems)
        End Get
    End Property

    ''' <summary>
    ''' Verifica se il campo e' NULL
    ''' </summary>
    Public Overridable ReadOnly Property IsNull() As ViewSpalmaturaSILInternoIsNull
        Get
            IsNull = DirectCast(F_IsNullItem, ViewSpalmaturaSILInternoIsNull)
        End Get
    End Property

    ''' <summary>
    ''' Imposta il campo NULL
    ''' </summary>
    Public Overridable ReadOnly Property SetNull() As ViewSpalmaturaSILInternoSetNull
        Get
            SetNull = DirectCast(F_SetNullItem, ViewSpalmaturaSILInternoSetNull)
        End Get
    End Property

#End Region

#Region " Inizializzazione "

    ''' <summary>
    ''' Builds one helper of each kind around this same row. The four properties above cast to
    ''' exactly these classes, so putting another class here makes them throw InvalidCastException.
    ''' </summary>
    Protected Overrides Sub InizializzaOggetti()
        F_TypedRow = New ViewSpalmaturaSILInternoTypedRowItems(Me)
        F_NoTypedRow = New ViewSpalmaturaSILInternoNoTypedRowItems(Me)
        F_IsNullItem = New ViewSpalmaturaSILInternoIsNull(Me)
        F_SetNullItem = New ViewSpalmaturaSILInternoSetNull(Me)
    End Sub

#End Region

#Region " Classi annidate "

    ''' <summary>
    ''' Verifica se un campo e' a NULL
    ''' </summary>
    Public Class ViewSpalmaturaSILInternoIsNull
        Inherits DataRowIsNullItem

#Region " Costruttori "

        ''' <summary>
        ''' Passes the owning row to the base; the checks below read it back as F_Record.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
        End Sub

#End Region

#Region " Proprieta' "

        ''' <summary>
        ''' Finds the field by its name constant rather than through TypedColumns.
        ''' DataRow.Item(String) throws ArgumentException when no column has that name, and IsDBNull
        ''' is True only for DBNull.Value.
        ''' </summary>
        Public Overridable Function Data() As Boolean
            Return (IsDBNull(F_Record.Item(ViewSpalmaturaSILInternoTable.FLD_DATA)))
        End Function

        Public Overridable Function IDSubitem1() As Boolean
            Return (IsDBNull(F_Record.Item(ViewSpalmaturaSILInternoTable.FLD_IDSUBITEM1)))
        End Function

        Public Overridable Function IDSubitem2() As Boolean
            Return (IsDBNull(F_Record.Item(ViewSpalmaturaSILInternoTable.FLD_IDSUBITEM2)))
        End Function

        Public Overridable Function ValoreSIL() As Boolean
            Return (IsDBNull(F_Record.Item(ViewSpalmaturaSILInternoTable.FLD_VALORESIL)))
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Imposta a NULL il campo
    ''' </summary>
    Public Class ViewSpalmaturaSILInternoSetNull
        Inherits DataRowSetNullItem

#Region " Costruttori "

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
        End Sub

#End Region

#Region " Proprieta' "

        ''' <summary>
        ''' Writing DBNull.Value is the only way to clear a field, because the typed setters take
        ''' value types. If the column disallows nulls, DataRow rejects the write with
        ''' NoNullAllowedException.
        ''' </summary>
        Public Overridable Sub Data()
            F_Record.Item(ViewSpalmaturaSILInternoTable.FLD_DATA) = DBNull.Value
        End Sub

        Public Overridable Sub IDSubitem1()
            F_Record.Item(ViewSpalmaturaSILInternoTable.FLD_IDSUBITEM1) = DBNull.Value
        End Sub

        Public Overridable Sub IDSubitem2()
            F_Record.Item(ViewSpalmaturaSILInternoTable.FLD_IDSUBITEM2) = DBNull.Value
        End Sub

        Public Overridable Sub ValoreSIL()
            F_Record.Item(ViewSpalmaturaSILInternoTable.FLD_VALORESIL) = DBNull.Value
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Fornisce il valore con il tipo di dato corretto
    ''' </summary>
    Public Class ViewSpalmaturaSILInternoTypedRowItems
        Inherits clsDataRowTypedItems

#Region " Costruttori "

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
        End Sub

#End Region

#Region " Proprieta' "

        Public Overridable Property Data() As DateTime
            Get
                ' Gets the column through the owning table's TypedColumns and reads it with
                ' RestituisciValoreCampo, passing Nothing as the second argument. If the call
                ' returns Nothing, CType turns it into DateTime's default value rather than
                ' failing. The DirectCast throws InvalidCastException if the row sits in a table
                ' of another class.
                Return CType(RestituisciValoreCampo(DirectCast(F_Record.Table, ViewSpalmaturaSILInternoTable).TypedColumns.Data, Nothing), DateTime)
            End Get
            Set(ByVal Value As DateTime)
                ' Boxes the DateTime into the row; NULL can't be expressed through this setter, so
                ' use SetNull.Data for that.
                F_Record.Item(DirectCast(F_Record.Table, ViewSpalmaturaSILInternoTable).TypedColumns.Data) = Value
            End Set
        End Property

        Public Overridable Property IDSubitem1() As Integer
            Get
                ' Same path as Data. A Nothing result becomes 0, which can't be told apart from a
                ' stored 0 without IsNull.IDSubitem1.
                Return CType(RestituisciValoreCampo(DirectCast(F_Record.Table, ViewSpalmaturaSILInternoTable).TypedColumns.IDSubitem1, Nothing), Integer)
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(DirectCast(F_Record.Table, ViewSpalmaturaSILInternoTable).TypedColumns.IDSubitem1) = Value
            End Set
        End Property

        Public Overridable Property IDSubitem2() As Integer
            Get
                Return CType(RestituisciValoreCampo(DirectCast(F_Record.Table, ViewSpalmaturaSILInternoTable).TypedColumns.IDSubitem2, Nothing), Integer)
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(DirectCast(F_Record.Table, ViewSpalmaturaSILInternoTable).TypedColumns.IDSubitem2) = Value
            End Set
        End Property

        Public Overridable Property ValoreSIL() As Double
            Get
                ' A Nothing result becomes 0.0, so check IsNull.ValoreSIL before treating 0.0 as a
                ' real stored value.
                Return CType(RestituisciValoreCampo(DirectCast(F_Record.Table, ViewSpalmaturaSILInternoTable).TypedColumns.ValoreSIL, Nothing), Double)
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(DirectCast(F_Record.Table, ViewSpalmaturaSILInternoTable).TypedColumns.ValoreSIL) = Value
            End Set
        End Property

#End Region

    End Class

    ''' <summary>
    ''' Fornisce il valore senza alcun cast di tipo
    ''' </summary>
    Public Class ViewSpalmaturaSILInternoNoTypedRowItems
        Inherits clsDataRowItems

#Region " Costruttori "

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
        End Sub

#End Region

#Region " Proprieta' "

        Public Overridable Property Data() As Object
            Get
                ' Returns the stored Object unconverted, DBNull.Value for NULL, so callers test it
                ' before casting.
                Return (F_Record.Item(DirectCast(F_Record.Table, ViewSpalmaturaSILInternoTable).TypedColumns.Data))
            End Get
            Set(ByVal Value As Object)
                ' Takes any Object; DataRow converts it to the column's DateTime type or throws
                ' ArgumentException. Assigning DBNull.Value here clears the field just as
                ' SetNull.Data does.
                F_Record.Item(DirectCast(F_Record.Table, ViewSpalmaturaSILInternoTable).TypedColumns.Data) = Value
            End Set
        End Property

        Public Overridable Property IDSubitem1() As Object
            Get
                Return (F_Record.Item(DirectCast(F_Record.Table, ViewSpalmaturaSILInternoTable).TypedColumns.IDSubitem1))
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(DirectCast(F_Record.Table, ViewSpalmaturaSILInternoTable).TypedColumns.IDSubitem1) = Value
            End Set
        End Property

        Public Overridable Property IDSubitem2() As Object
            Get
                Return (F_Record.Item(DirectCast(F_Record.Table, ViewSpalmaturaSILInternoTable).TypedColumns.IDSubitem2))
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(DirectCast(F_Record.Table, ViewSpalmaturaSILInternoTable).TypedColumns.IDSubitem2) = Value
            End Set
        End Property

        Public Overridable Property ValoreSIL() As Object
            Get
                Return (F_Record.Item(DirectCast(F_Record.Table, ViewSpalmaturaSILInternoTable).TypedColumns.ValoreSIL))
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(DirectCast(F_Record.Table, ViewSpalmaturaSILInternoTable).TypedColumns.ValoreSIL) = Value
            End Set
        End Property

#End Region

    End Class

#End Region

End Class
#End Region

#Region " Classe [ViewSpalmaturaSILInternoTypedRowCollection] "

''' <summary>
''' Typed indexer over the DataRowCollection that the table's CreaOggetti hands in.
''' </summary>
Public Class ViewSpalmaturaSILInternoTypedRowCollection
    Inherits clsDataRowCollection


#Region " Costruttori "

    Public Sub New(ByVal tprwcRecords As DataRowCollection)
        F_Records = tprwcRecords
    End Sub

#End Region

#Region " Metodi Items "

    Public Default ReadOnly Property Item(ByVal intIndex As Integer) As ViewSpalmaturaSILInternoTypedRow
        Get
            ' The DirectCast holds for rows built by this table, because NewRowFromBuilder makes
            ' each one a ViewSpalmaturaSILInternoTypedRow. An index outside 0 to Count-1 makes
            ' DataRowCollection throw IndexOutOfRangeException.
            Item = DirectCast(F_Records.Item(intIndex), ViewSpalmaturaSILInternoTypedRow)
        End Get
    End Property

#End Region

#Region " Altri metodi "

    ''' <summary>
    ''' Aggiunge un Record alla collezione
    ''' </summary>
    Private Overloads Sub Add(ByVal Record As ViewSpalmaturaSILInternoTypedRow)
        ' DataRowCollection.Add throws ArgumentException if the row already belongs to a table.
        F_Records.Add(Record)
    End Sub

#End Region

End Class
#End Region

#Region " Classe [ViewSpalmaturaSILInternoTable] "

''' <summary>
''' Typed DataTable; DataTable calls NewRowFromBuilder whenever it creates a row, and the casts in
''' TypedRows and the row helpers depend on that.
''' </summary>
Public Class ViewSpalmaturaSILInternoTable
    Inherits BaseDataTable


    ''' <summary>
    ''' Name constants used by IsNull, SetNull and TypedColumns. CreaColonne repeats the same names
    ''' as literals, so renaming a column means changing both, or lookups by constant stop finding
    ''' it.
    ''' </summary>
    Public Const FLD_DATA As String = "Data"
    Public Const FLD_IDSUBITEM1 As String = "IDSubitem1"
    Public Const FLD_IDSUBITEM2 As String = "IDSubitem2"
    Public Const FLD_VALORESIL As String = "ValoreSIL"

#Region " Costruttori e variabili "

    ''' <summary>
    ''' Field initializers run only after the base constructor returns, so this is still Nothing
    ''' during anything the base constructor calls. The columns object resolves names on each
    ''' access, so it also sees columns added later.
    ''' </summary>
    Private F_Colonne As New ViewSpalmaturaSILInternoTypedColumns(Me)

#End Region

#Region " Proprieta' "

    Public Overridable ReadOnly Property TypedColumns() As ViewSpalmaturaSILInternoTypedColumns
        Get
            TypedColumns = F_Colonne
        End Get
    End Property

    Public Overridable ReadOnly Property TypedRows() As ViewSpalmaturaSILInternoTypedRowCollection
        Get
            ' Casts whatever CreaOggetti stored; the result is Nothing until CreaOggetti has run.
            TypedRows = DirectCast(F_Records, ViewSpalmaturaSILInternoTypedRowCollection)
        End Get
    End Property

#End Region

#Region " Inizializzazione "


    Protected Overrides Sub CreaColonne()
        ' The four calls differ only in name and type. Type.GetType finds these core types without
        ' an assembly qualifier.
        dtclmnCreaColonna("Data", Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value, -1, False, False)
        dtclmnCreaColonna("IDSubitem1", Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value, -1, False, False)
        dtclmnCreaColonna("IDSubitem2", Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value, -1, False, False)
        dtclmnCreaColonna("ValoreSIL", Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
    End Sub


    ''' <summary>
    ''' Left empty, so the table has no primary key and DataRowCollection.Find throws
    ''' MissingPrimaryKeyException on it.
    ''' </summary>
    Protected Overrides Sub CreaChiaviPrimarie()
    End Sub


    Protected Overrides Sub CreaOggetti()
        ' Wraps this table's Rows so that TypedRows can hand it out with typed indexing.
        F_Records = New ViewSpalmaturaSILInternoTypedRowCollection(Rows)
    End Sub

    ''' <summary>
    ''' Called by DataTable for each new row, so every row it creates carries the typed helpers.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        NewRowFromBuilder = New ViewSpalmaturaSILInternoTypedRow(builder)
    End Function

    Protected Overrides Function GetRowType() As System.Type
        ' Type.GetType needs the full name including namespace, and returns Nothing if it finds no
        ' such type in the calling assembly or the core library.
        GetRowType = System.Type.GetType("TorreNex.Data.ViewSpalmaturaSILInternoTypedRow")
    End Function

#End Region

#Region " Classi annidate "

    ''' <summary>
    ''' Hands out each column as a DataColumn, found by name on every call.
    ''' DataColumnCollection.Item(String) returns Nothing for an unknown name, and DataRow.Item then
    ''' fails when given that Nothing.
    ''' </summary>
    Public Class ViewSpalmaturaSILInternoTypedColumns
        Inherits clsDataColumns

#Region " Costruttori "

        Public Sub New(ByVal dttbTabella As ViewSpalmaturaSILInternoTable)
            F_DataTable = dttbTabella
        End Sub

#End Region

#Region " Proprieta' "

        Public Overridable ReadOnly Property Data() As System.Data.DataColumn
            Get
                Data = F_DataTable.Columns.Item(ViewSpalmaturaSILInternoTable.FLD_DATA)
            End Get
        End Property

        Public Overridable ReadOnly Property IDSubitem1() As System.Data.DataColumn
            Get
                IDSubitem1 = F_DataTable.Columns.Item(ViewSpalmaturaSILInternoTable.FLD_IDSUBITEM1)
            End Get
        End Property

        Public Overridable ReadOnly Property IDSubitem2() As System.Data.DataColumn
            Get
                IDSubitem2 = F_DataTable.Columns.Item(ViewSpalmaturaSILInternoTable.FLD_IDSUBITEM2)
            End Get
        End Property

        Public Overridable ReadOnly Property ValoreSIL() As System.Data.DataColumn
            Get
                ValoreSIL = F_DataTable.Columns.Item(ViewSpalmaturaSILInternoTable.FLD_VALORESIL)
            End Get
        End Property

#End Region

    End Class

#End Region

End Class
#End Region
