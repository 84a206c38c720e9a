' Declares a strongly typed DataTable with the same four columns, types and structure as
' ViewSpalmaturaSILInternoTable: Data, IDSubitem1, IDSubitem2 and ValoreSIL. CreaColonne adds the
' columns, CreaOggetti puts a typed collection over Rows, and NewRowFromBuilder makes every row a
' ViewSpalmaturaSILSoloEsternoTypedRow. Each row gives its fields four ways through helpers
' created in InizializzaOggetti: typed values, raw Objects, NULL tests and NULL clearing. Every
' helper works on the same row, so a change made through one is seen through the others.
Imports Framework.Data

#Region " Classe [ViewSpalmaturaSILSoloEsternoTypedRow] "

''' <summary>
''' Row class whose helper properties cast the objects that InizializzaOggetti stores; before that
''' runs, each property returns Nothing.
''' </summary>
Public Class ViewSpalmaturaSILSoloEsternoTypedRow
    Inherits clsDataRow

#Region " Costruttori "

    ''' <summary>
    ''' Friend, so outside this assembly the only source of rows is the table's NewRowFromBuilder.
    ''' </summary>
    Friend Sub New(ByVal builder As DataRowBuilder)
        MyBase.New(builder)
    End Sub

#End Region

#Region " Proprieta' "

    ''' <summary>
    ''' Accede alle informazioni organizzate per tipo di dato e a NULL
    ''' </summary>
    Public Overridable ReadOnly Property TypedItems() As ViewSpalmaturaSILSoloEsternoTypedRowItems
        Get
            ' Typed view; value-type properties can't show NULL, so pair reads with IsNull where a
            ' field may be empty.
            TypedItems = DirectCast(F_TypedRow, ViewSpalmaturaSILSoloEsternoTypedRowItems)
        End Get
    End Property

    Public Overridable ReadOnly Property NoTypedItems() As ViewSpalmaturaSILSoloEsternoNoTypedRowItems
        Get
            ' Untyped view; getters give DBNull.Value for a NULL field instead of a default number
            ' or date.
            NoTypedItems = DirectCast(F_NoTypedRow, ViewSpalmaturaSILSoloEsternoNoTypedRowItems)
        End Get
    End Property

    ''' <summary>
    ''' Verifica se il campo e' NULL
    ''' </summary>
    Public Overridable ReadOnly Property IsNull() As ViewSpalmaturaSILSoloEsternoIsNull
        Get
            IsNull = DirectCast(F_IsNullItem, ViewSpalmaturaSILSoloEsternoIsNull)
        End Get
    End Property

    ''' <summary>
    ''' Imposta il campo NULL
    ''' </summary>
    Public Overridable ReadOnly Property SetNull() As ViewSpalmaturaSILSoloEsternoSetNull
        Get
            SetNull = DirectCast(F_SetNullItem, ViewSpalmaturaSILSoloEsternoSetNull)
        End Get
    End Property

#End Region

#Region " Inizializzazione "

    ''' <summary>
    ''' All four helpers get this row. The property casts above expect exactly these classes, so
    ''' another class here ends in InvalidCastException.
    ''' </summary>
    Protected Overrides Sub InizializzaOggetti()
        F_TypedRow = New ViewSpalmaturaSILSoloEsternoTypedRowItems(Me)
        F_NoTypedRow = New ViewSpalmaturaSILSoloEsternoNoTypedRowItems(Me)
        F_IsNullItem = New ViewSpalmaturaSILSoloEsternoIsNull(Me)
        F_SetNullItem = New ViewSpalmaturaSILSoloEsternoSetNull(Me)
    End Sub

#End Region

#Region " Classi annidate "

    ''' <summary>
    ''' Verifica se un campo e' a NULL
    ''' </summary>
    Public Class ViewSpalmaturaSILSoloEsternoIsNull
        Inherits DataRowIsNullItem

#Region " Costruttori "

        ''' <summary>
        ''' Hands the owning row to the base; the tests below read it as F_Record.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
        End Sub

#End Region

#Region " Proprieta' "

        ''' <summary>
        ''' Reads the field by its name constant. DataRow.Item(String) throws ArgumentException if
        ''' the table has no such column, so the constant must match the name in CreaColonne.
        ''' </summary>
        Public Overridable Function Data() As Boolean
            Return (IsDBNull(F_Record.Item(ViewSpalmaturaSILSoloEsternoTable.FLD_DATA)))
        End Function

        Public Overridable Function IDSubitem1() As Boolean
            Return (IsDBNull(F_Record.Item(ViewSpalmaturaSILSoloEsternoTable.FLD_IDSUBITEM1)))
        End Function

        Public Overridable Function IDSubitem2() As Boolean
            Return (IsDBNull(F_Record.Item(ViewSpalmaturaSILSoloEsternoTable.FLD_IDSUBITEM2)))
        End Function

        ''' <summary>
        ''' True only when the stored value is DBNull.Value; a stored 0.0 returns False.
        ''' </summary>
        Public Overridable Function ValoreSIL() As Boolean
            Return (IsDBNull(F_Record.Item(ViewSpalmaturaSILSoloEsternoTable.FLD_VALORESIL)))
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Imposta a NULL il campo
    ''' </summary>
    Public Class ViewSpalmaturaSILSoloEsternoSetNull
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
        ''' Stores DBNull.Value in the field. If the column disallows nulls, DataRow throws
        ''' NoNullAllowedException.
        ''' </summary>
        Public Overridable Sub Data()
            F_Record.Item(ViewSpalmaturaSILSoloEsternoTable.FLD_DATA) = DBNull.Value
        End Sub

        Public Overridable Sub IDSubitem1()
            F_Record.Item(ViewSpalmaturaSILSoloEsternoTable.FLD_IDSUBITEM1) = DBNull.Value
        End Sub

        Public Overridable Sub IDSubitem2()
            F_Record.Item(ViewSpalmaturaSILSoloEsternoTable.FLD_IDSUBITEM2) = DBNull.Value
        End Sub

        ''' <summary>
        ''' Clears ValoreSIL; the typed setter can't do this because it takes a Double.
        ''' </summary>
        Public Overridable Sub ValoreSIL()
            F_Record.Item(ViewSpalmaturaSILSoloEsternoTable.FLD_VALORESIL) = DBNull.Value
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Fornisce il valore con il tipo di dato corretto
    ''' </summary>
    Public Class ViewSpalmaturaSILSoloEsternoTypedRowItems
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
                ' Gets the DataColumn through the owning table's TypedColumns and passes it, with
                ' Nothing, to RestituisciValoreCampo. CType converts a Nothing result to
                ' DateTime's default value. The DirectCast of F_Record.Table fails if the row
                ' belongs to another table class.
                Return CType(RestituisciValoreCampo(DirectCast(F_Record.Table, ViewSpalmaturaSILSoloEsternoTable).TypedColumns.Data, Nothing), DateTime)
            End Get
            Set(ByVal Value As DateTime)
                ' Stores the boxed DateTime; to set NULL, call SetNull.Data instead.
                F_Record.Item(DirectCast(F_Record.Table, ViewSpalmaturaSILSoloEsternoTable).TypedColumns.Data) = Value
            End Set
        End Property

        Public Overridable Property IDSubitem1() As Integer
            Get
                ' Nothing from RestituisciValoreCampo becomes 0 here. For example, a NULL
                ' IDSubitem1 and a stored 0 can read the same, and only IsNull.IDSubitem1 tells
                ' them apart.
                Return CType(RestituisciValoreCampo(DirectCast(F_Record.Table, ViewSpalmaturaSILSoloEsternoTable).TypedColumns.IDSubitem1, Nothing), Integer)
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(DirectCast(F_Record.Table, ViewSpalmaturaSILSoloEsternoTable).TypedColumns.IDSubitem1) = Value
            End Set
        End Property

        Public Overridable Property IDSubitem2() As Integer
            Get
                Return CType(RestituisciValoreCampo(DirectCast(F_Record.Table, ViewSpalmaturaSILSoloEsternoTable).TypedColumns.IDSubitem2, Nothing), Integer)
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(DirectCast(F_Record.Table, ViewSpalmaturaSILSoloEsternoTable).TypedColumns.IDSubitem2) = Value
            End Set
        End Property

        ''' <summary>
        ''' Double result; Nothing becomes 0.0 through CType, just as the Integer fields become 0.
        ''' </summary>
        Public Overridable Property ValoreSIL() As Double
            Get
                ' Same lookup path as the other typed getters, reaching the column through
                ' TypedColumns.ValoreSIL.
                Return CType(RestituisciValoreCampo(DirectCast(F_Record.Table, ViewSpalmaturaSILSoloEsternoTable).TypedColumns.ValoreSIL, Nothing), Double)
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(DirectCast(F_Record.Table, ViewSpalmaturaSILSoloEsternoTable).TypedColumns.ValoreSIL) = Value
            End Set
        End Property

#End Region

    End Class

    ''' <summary>
    ''' Fornisce il valore senza alcun cast di tipo
    ''' </summary>
    Public Class ViewSpalmaturaSILSoloEsternoNoTypedRowItems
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
                ' Returns the stored Object as is: a boxed DateTime, or DBNull.Value when the
                ' field is NULL.
                Return (F_Record.Item(DirectCast(F_Record.Table, ViewSpalmaturaSILSoloEsternoTable).TypedColumns.Data))
            End Get
            Set(ByVal Value As Object)
                ' Any Object goes in; DataRow converts it to the column type or throws
                ' ArgumentException. DBNull.Value clears the field.
                F_Record.Item(DirectCast(F_Record.Table, ViewSpalmaturaSILSoloEsternoTable).TypedColumns.Data) = Value
            End Set
        End Property

        Public Overridable Property IDSubitem1() As Object
            Get
                Return (F_Record.Item(DirectCast(F_Record.Table, ViewSpalmaturaSILSoloEsternoTable).TypedColumns.IDSubitem1))
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(DirectCast(F_Record.Table, ViewSpalmaturaSILSoloEsternoTable).TypedColumns.IDSubitem1) = Value
            End Set
        End Property

        Public Overridable Property IDSubitem2() As Object
            Get
                Return (F_Record.Item(DirectCast(F_Record.Table, ViewSpalmaturaSILSoloEsternoTable).TypedColumns.IDSubitem2))
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(DirectCast(F_Record.Table, ViewSpalmaturaSILSoloEsternoTable).TypedColumns.IDSubitem2) = Value
            End Set
        End Property

        Public Overridable Property ValoreSIL() As Object
            Get
                ' Returns a boxed Double or DBNull.Value; test with IsDBNull before casting.
                Return (F_Record.Item(DirectCast(F_Record.Table, ViewSpalmaturaSILSoloEsternoTable).TypedColumns.ValoreSIL))
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(DirectCast(F_Record.Table, ViewSpalmaturaSILSoloEsternoTable).TypedColumns.ValoreSIL) = Value
            End Set
        End Property

#End Region

    End Class

#End Region

End Class
#End Region

#Region " Classe [ViewSpalmaturaSILSoloEsternoTypedRowCollection] "

''' <summary>
''' Typed indexer over the DataRowCollection that the table's CreaOggetti passes in.
''' </summary>
Public Class ViewSpalmaturaSILSoloEsternoTypedRowCollection
    Inherits clsDataRowCollection


#Region " Costruttori "

    Public Sub New(ByVal tprwcRecords As DataRowCollection)
        F_Records = tprwcRecords
    End Sub

#End Region

#Region " Metodi Items "

    Public Default ReadOnly Property Item(ByVal intIndex As Integer) As ViewSpalmaturaSILSoloEsternoTypedRow
        Get
            ' The cast works because this table's NewRowFromBuilder makes every row it creates a
            ' ViewSpalmaturaSILSoloEsternoTypedRow. DataRowCollection throws
            ' IndexOutOfRangeException for an index outside 0 to Count-1.
            Item = DirectCast(F_Records.Item(intIndex), ViewSpalmaturaSILSoloEsternoTypedRow)
        End Get
    End Property

#End Region

#Region " Altri metodi "

    ''' <summary>
    ''' Aggiunge un Record alla collezione
    ''' </summary>
    Private Overloads Sub Add(ByVal Record As ViewSpalmaturaSILSoloEsternoTypedRow)
        ' DataRowCollection.Add throws ArgumentException for a row that already belongs to a
        ' table.
        F_Records.Add(Record)
    End Sub

#End Region

End Class
#End Region

#Region " Classe [ViewSpalmaturaSILSoloEsternoTable] "

''' <summary>
''' Typed DataTable; because DataTable routes row creation through NewRowFromBuilder, the casts in
''' TypedRows, the collection and the row helpers hold for the rows it creates.
''' </summary>
Public Class ViewSpalmaturaSILSoloEsternoTable
    Inherits BaseDataTable


    ''' <summary>
    ''' These constants drive IsNull, SetNull and TypedColumns, while CreaColonne uses matching
    ''' literals; the two must stay equal for lookups by name to succeed.
    ''' </summary>
    Public Const FLD_DATA As String = "Data"
    Public Const FLD_IDSUBITEM1 As String = "IDSubitem1"
    Public Const FLD_IDSUBITEM2 As String = "IDSubitem2"
    Public Const FLD_VALORESIL As String = "ValoreSIL"

#Region " Costruttori e variabili "

    ''' <summary>
    ''' Initialized only after the base constructor has finished, as for any VB field initializer,
    ''' so code run from that constructor sees Nothing here.
    ''' </summary>
    Private F_Colonne As New ViewSpalmaturaSILSoloEsternoTypedColumns(Me)

#End Region

#Region " Proprieta' "

    Public Overridable ReadOnly Property TypedColumns() As ViewSpalmaturaSILSoloEsternoTypedColumns
        Get
            TypedColumns = F_Colonne
        End Get
    End Property

    Public Overridable ReadOnly Property TypedRows() As ViewSpalmaturaSILSoloEsternoTypedRowCollection
        Get
            ' Returns Nothing until CreaOggetti has stored the typed collection.
            TypedRows = DirectCast(F_Records, ViewSpalmaturaSILSoloEsternoTypedRowCollection)
        End Get
    End Property

#End Region

#Region " Inizializzazione "


    Protected Overrides Sub CreaColonne()
        ' The four columns share every setting but name and type. The type names are core types,
        ' so Type.GetType finds them without an assembly name.
        dtclmnCreaColonna("Data", Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value, -1, False, False)
        dtclmnCreaColonna("IDSubitem1", Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value, -1, False, False)
        dtclmnCreaColonna("IDSubitem2", Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value, -1, False, False)
        dtclmnCreaColonna("ValoreSIL", Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
    End Sub


    ''' <summary>
    ''' No primary key is defined, so DataRowCollection.Find throws MissingPrimaryKeyException for
    ''' this table.
    ''' </summary>
    Protected Overrides Sub CreaChiaviPrimarie()
    End Sub


    Protected Overrides Sub CreaOggetti()
        ' Puts the typed collection over this table's Rows for TypedRows to return.
        F_Records = New ViewSpalmaturaSILSoloEsternoTypedRowCollection(Rows)
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        ' DataTable calls this for each row it builds, so those rows get the typed helpers.
        NewRowFromBuilder = New ViewSpalmaturaSILSoloEsternoTypedRow(builder)
    End Function

    Protected Overrides Function GetRowType() As System.Type
        ' Type.GetType searches only the calling assembly and the core library for this
        ' namespace-qualified name, and gives Nothing when it finds no match.
        GetRowType = System.Type.GetType("TorreNex.Data.ViewSpalmaturaSILSoloEsternoTypedRow")
    End Function

#End Region

#Region " Classi annidate "

    ''' <summary>
    ''' Resolves each DataColumn by name whenever it is read. DataColumnCollection.Item(String)
    ''' yields Nothing for a missing name, and DataRow.Item then fails on that Nothing.
    ''' </summary>
    Public Class ViewSpalmaturaSILSoloEsternoTypedColumns
        Inherits clsDataColumns

#Region " Costruttori "

        Public Sub New(ByVal dttbTabella As ViewSpalmaturaSILSoloEsternoTable)
            F_DataTable = dttbTabella
        End Sub

#End Region

#Region " Proprieta' "

        Public Overridable ReadOnly Property Data() As System.Data.DataColumn
            Get
                Data = F_DataTable.Columns.Item(ViewSpalmaturaSILSoloEsternoTable.FLD_DATA)
            End Get
        End Property

        Public Overridable ReadOnly Property IDSubitem1() As System.Data.DataColumn
            Get
                IDSubitem1 = F_DataTable.Columns.Item(ViewSpalmaturaSILSoloEsternoTable.FLD_IDSUBITEM1)
            End Get
        End Property

        Public Overridable ReadOnly Property IDSubitem2() As System.Data.DataColumn
            Get
                IDSubitem2 = F_DataTable.Columns.Item(ViewSpalmaturaSILSoloEsternoTable.FLD_IDSUBITEM2)
            End Get
        End Property

        Public Overridable ReadOnly Property ValoreSIL() As System.Data.DataColumn
            Get
                ValoreSIL = F_DataTable.Columns.Item(ViewSpalmaturaSILSoloEsternoTable.FLD_VALORESIL)
            End Get
        End Property

#End Region

    End Class

#End Region

End Class
#End Region
