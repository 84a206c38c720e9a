' Gives each SIL row four views onto its own fields: TypedItems reads and writes them as Integer,
' Date, Double or String, NoTypedItems as the raw Object stored in the row, IsNull tests a field
' for DBNull and SetNull writes DBNull into it. InizializzaOggetti builds all four helpers on the
' same DataRow, so a write through one is seen at once by the others. The typed and raw views find
' columns through the owning SILTable's TypedColumns, while IsNull and SetNull index the row by
' the field-name constants. SILTypedRowCollection exposes the table's rows by index.
Imports System.Data

''' <summary>
''' Row class produced by SILTable.NewRowFromBuilder; the helper properties below are the intended
''' way to read and write its fields.
''' </summary>
Public Class SILTypedRow
    Inherits Framework.Data.clsDataRow

#Region " Indicizzatore Record "

    ''' <summary>
    ''' Friend, so rows are created inside this assembly; the DataRowBuilder is the one the
    ''' DataTable passes to NewRowFromBuilder.
    ''' </summary>
    Friend Sub New(ByVal builder As DataRowBuilder)
        MyBase.New(builder)
    End Sub

    ''' <summary>
    ''' Permette di effettuare la lettura dei valori del record 
    ''' recuperando i dati dai campi fisici.
    ''' </summary>
    Public Overridable ReadOnly Property TypedItems() As SILTypedRowItems
        Get
            ' Returns the helper created in InizializzaOggetti; it is Nothing until that override
            ' has run.
            Return F_TypedRow
        End Get
    End Property

    ''' <summary>
    ''' Permette di effettuare la lettura e la scrittura dei valori del record accedendo direttamente ai nomi dei campi
    ''' senza passare attraverso una proprietà dedicata
    ''' </summary>
    ''' <remarks>
    ''' <example>
    ''' <code>MioSILRow.NoTypedItems.NomeCampo</code>
    ''' </example>
    ''' </remarks>
    Public Overridable ReadOnly Property NoTypedItems() As SILNoTypedRowItems
        Get
            ' Raw access is the way to store DBNull.Value or read it back unchanged, which the
            ' typed view cannot express for its Integer, Date and Double fields.
            Return F_NoTypedRow
        End Get
    End Property

    ''' <summary>
    ''' IsNull and SetNull are objects with one member per field, so a check reads as
    ''' row.IsNull.Fornitore() and a reset as row.SetNull.Fornitore().
    ''' </summary>
    Public Overridable ReadOnly Property IsNull() As SILIsNull
        Get
            Return F_IsNullItem
        End Get
    End Property

    Public Overridable ReadOnly Property SetNull() As SILSetNull
        Get
            Return F_SetNullItem
        End Get
    End Property

    ''' <summary>
    ''' Passes Me to each helper so all four work on this same row and share its current values.
    ''' </summary>
    Protected Overrides Sub InizializzaOggetti()
        F_TypedRow = New SILTypedRowItems(Me)
        F_NoTypedRow = New SILNoTypedRowItems(Me)
        F_IsNullItem = New SILIsNull(Me)
        F_SetNullItem = New SILSetNull(Me)
    End Sub

    ''' <summary>
    ''' Each function reports whether the field now holds DBNull, using the VB IsDBNull function on
    ''' the value read by column name; a name missing from the table makes the DataRow indexer throw
    ''' ArgumentException.
    ''' </summary>
    Public Class SILIsNull
        Inherits Framework.Data.DataRowIsNullItem

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        ''' <summary>
        ''' Binds no row, unlike the overload above; InizializzaOggetti uses only the row-bound
        ''' constructor.
        ''' </summary>
        Friend Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Checking IsNull first lets callers avoid reading an empty field through TypedItems,
        ''' whose result for DBNull depends on RestituisciValoreCampo.
        ''' </summary>
        Public Overridable Function IDSIL() As Boolean
            Return IsDBNull(Me.F_Record(SILTable.FLD_IDSIL))
        End Function
        Public Overridable Function Data() As Boolean
            Return IsDBNull(Me.F_Record(SILTable.FLD_DATA))
        End Function
        Public Overridable Function IDSubitem1() As Boolean
            Return IsDBNull(Me.F_Record(SILTable.FLD_IDSUBITEM1))
        End Function
        Public Overridable Function IDSubitem2() As Boolean
            Return IsDBNull(Me.F_Record(SILTable.FLD_IDSUBITEM2))
        End Function
        Public Overridable Function Valore() As Boolean
            Return IsDBNull(Me.F_Record(SILTable.FLD_VALORE))
        End Function
        Public Overridable Function IDOrdine() As Boolean
            Return IsDBNull(Me.F_Record(SILTable.FLD_IDORDINE))
        End Function
        Public Overridable Function Fornitore() As Boolean
            Return IsDBNull(Me.F_Record(SILTable.FLD_FORNITORE))
        End Function
        Public Overridable Function IDMacroOrdine() As Boolean
            Return IsDBNull(Me.F_Record(SILTable.FLD_IDMACROORDINE))
        End Function

        Public Overridable Function DataOrdine() As Boolean
            Return IsDBNull(Me.F_Record(SILTable.FLD_DATAORDINE))
        End Function
        Public Overridable Function NumeroOrdine() As Boolean
            Return IsDBNull(Me.F_Record(SILTable.FLD_NUMEROORDINE))
        End Function

    End Class

#End Region

    ''' <summary>
    ''' Each method stores DBNull.Value in one field; this is how to clear the numeric and date
    ''' fields, since the typed setters in SILTypedRowItems take Integer, Date or Double values that
    ''' cannot hold DBNull.
    ''' </summary>
    Public Class SILSetNull
        Inherits Framework.Data.DataRowSetNullItem
        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Clears the primary key column; the DataRow still applies the table's key and column
        ''' constraints to the assignment.
        ''' </summary>
        Public Overridable Sub IDSIL()
            Me.F_Record(SILTable.FLD_IDSIL) = DBNull.Value
        End Sub
        Public Overridable Sub Data()
            Me.F_Record(SILTable.FLD_DATA) = DBNull.Value
        End Sub
        Public Overridable Sub IDSubitem1()
            Me.F_Record(SILTable.FLD_IDSUBITEM1) = DBNull.Value
        End Sub
        Public Overridable Sub IDSubitem2()
            Me.F_Record(SILTable.FLD_IDSUBITEM2) = DBNull.Value
        End Sub
        Public Overridable Sub Valore()
            Me.F_Record(SILTable.FLD_VALORE) = DBNull.Value
        End Sub
        Public Overridable Sub IDOrdine()
            Me.F_Record(SILTable.FLD_IDORDINE) = DBNull.Value
        End Sub
        Public Overridable Sub Fornitore()
            Me.F_Record(SILTable.FLD_FORNITORE) = DBNull.Value
        End Sub
        Public Overridable Sub IDMacroOrdine()
            Me.F_Record(SILTable.FLD_IDMACROORDINE) = DBNull.Value
        End Sub
        Public Overridable Sub DataOrdine()
            Me.F_Record(SILTable.FLD_DATAORDINE) = DBNull.Value
        End Sub
        Public Overridable Sub NumeroOrdine()
            Me.F_Record(SILTable.FLD_NUMEROORDINE) = DBNull.Value
        End Sub
    End Class

#Region " Classe TypedItem "

    ''' <summary>
    ''' Typed view: each getter passes its column from SILTable.TypedColumns to
    ''' RestituisciValoreCampo with Nothing as the second argument and converts the result to the
    ''' property type; each setter writes the value straight into the row by column.
    ''' </summary>
    Public Class SILTypedRowItems
        Inherits Framework.Data.clsDataRowTypedItems

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.New()
        End Sub

#Region " ID "

        Public Overridable Property IDSIL() As Integer
            Get
                ' CType of F_Record.Table to SILTable throws InvalidCastException when the row's
                ' table is of another type, so these accessors work only on rows that belong to a
                ' SILTable.
                Return RestituisciValoreCampo(CType(CType(Me.F_Record.Table, SILTable).TypedColumns.IDSIL, DataColumn), Nothing)
            End Get
            Set(ByVal Value As Integer)
                ' The DataRow indexer converts the value to the column's DataType, Int32 here, and
                ' raises the table's ColumnChanging and ColumnChanged events as for any
                ' assignment.
                Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.IDSIL) = Value
            End Set
        End Property

#End Region

#Region " Data "

        ''' <summary>
        ''' Data is a DateTime column; a Date value is stored as is, with no rounding or time-zone
        ''' change done here.
        ''' </summary>
        Public Overridable Property Data() As Date
            Get
                Return RestituisciValoreCampo(CType(CType(Me.F_Record.Table, SILTable).TypedColumns.Data, DataColumn), Nothing)
            End Get
            Set(ByVal Value As Date)
                Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.Data) = Value
            End Set
        End Property

#End Region

#Region " IDSubitem1 "

        Public Overridable Property IDSubitem1() As Integer
            Get
                Return RestituisciValoreCampo(CType(CType(Me.F_Record.Table, SILTable).TypedColumns.IDSubitem1, DataColumn), Nothing)
            End Get
            Set(ByVal Value As Integer)
                Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.IDSubitem1) = Value
            End Set
        End Property

#End Region

#Region " IDSubitem2 "

        Public Overridable Property IDSubitem2() As Integer
            Get
                Return RestituisciValoreCampo(CType(CType(Me.F_Record.Table, SILTable).TypedColumns.IDSubitem2, DataColumn), Nothing)
            End Get
            Set(ByVal Value As Integer)
                Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.IDSubitem2) = Value
            End Set
        End Property

#End Region

#Region " Valore "

        ''' <summary>
        ''' Valore is a Double column; when the field may be empty, check IsNull.Valore() before
        ''' reading.
        ''' </summary>
        Public Overridable Property Valore() As Double
            Get
                Return RestituisciValoreCampo(CType(CType(Me.F_Record.Table, SILTable).TypedColumns.Valore, DataColumn), Nothing)
            End Get
            Set(ByVal Value As Double)
                Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.Valore) = Value
            End Set
        End Property

#End Region

        Public Overridable Property IDOrdine() As Integer
            Get
                Return RestituisciValoreCampo(CType(CType(Me.F_Record.Table, SILTable).TypedColumns.IDOrdine, DataColumn), Nothing)
            End Get
            Set(ByVal Value As Integer)
                Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.IDOrdine) = Value
            End Set
        End Property

        ''' <summary>
        ''' Fornitore was created with the extra argument 255 in SILTable.CreaColonne; this setter
        ''' passes the string to the row unchanged.
        ''' </summary>
        Public Overridable Property Fornitore() As String
            Get
                Return RestituisciValoreCampo(CType(CType(Me.F_Record.Table, SILTable).TypedColumns.Fornitore, DataColumn), Nothing)
            End Get
            Set(ByVal Value As String)
                Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.Fornitore) = Value
            End Set
        End Property

        Public Overridable Property IDMacroOrdine() As Integer
            Get
                Return RestituisciValoreCampo(CType(CType(Me.F_Record.Table, SILTable).TypedColumns.IDMacroOrdine, DataColumn), Nothing)
            End Get
            Set(ByVal Value As Integer)
                Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.IDMacroOrdine) = Value
            End Set
        End Property

        Public Overridable Property DataOrdine() As Date
            Get
                Return RestituisciValoreCampo(CType(CType(Me.F_Record.Table, SILTable).TypedColumns.DataOrdine, DataColumn), Nothing)
            End Get
            Set(ByVal Value As Date)
                Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.DataOrdine) = Value
            End Set
        End Property

        ''' <summary>
        ''' NumeroOrdine is a String column created with the extra argument 50; the value is passed
        ''' to the row unchanged, like Fornitore.
        ''' </summary>
        Public Overridable Property NumeroOrdine() As String
            Get
                Return RestituisciValoreCampo(CType(CType(Me.F_Record.Table, SILTable).TypedColumns.NumeroOrdine, DataColumn), Nothing)
            End Get
            Set(ByVal Value As String)
                Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.NumeroOrdine) = Value
            End Set
        End Property


    End Class

#End Region

#Region " Classe NoTypedItem "

    ''' <summary>
    ''' Untyped view: each property returns the raw Object stored in the row, DBNull.Value included,
    ''' and accepts any Object, leaving conversion or rejection with ArgumentException to the
    ''' DataRow indexer for the column's DataType.
    ''' </summary>
    Public Class SILNoTypedRowItems
        Inherits Framework.Data.clsDataRowItems

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.New()
        End Sub

#Region " IDSIL "


        ''' <summary>
        ''' Example: row.NoTypedItems.IDSIL = DBNull.Value clears the key field, which the Integer
        ''' setter in SILTypedRowItems cannot do; reading it back then returns DBNull.Value rather
        ''' than a number.
        ''' </summary>
        Public Overridable Property IDSIL() As Object
            Get
                Return Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.IDSIL)
            End Get
            Set(ByVal Value As Object)
                Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.IDSIL) = Value
            End Set
        End Property

#End Region

#Region " Data "

        Public Overridable Property Data() As Object
            Get
                Return Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.Data)
            End Get
            Set(ByVal Value As Object)
                Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.Data) = Value
            End Set
        End Property

#End Region

#Region " IDSubitem1 "

        Public Overridable Property IDSubitem1() As Object
            Get
                Return Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.IDSubitem1)
            End Get
            Set(ByVal Value As Object)
                Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.IDSubitem1) = Value
            End Set
        End Property

#End Region

#Region " IDSubitem2 "

        Public Overridable Property IDSubitem2() As Object
            Get
                Return Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.IDSubitem2)
            End Get
            Set(ByVal Value As Object)
                Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.IDSubitem2) = Value
            End Set
        End Property

#End Region

#Region " Valore "

        Public Overridable Property Valore() As Object
            Get
                Return Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.Valore)
            End Get
            Set(ByVal Value As Object)
                Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.Valore) = Value
            End Set
        End Property

#End Region

        Public Overridable Property IDOrdine() As Object
            Get
                Return Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.IDOrdine)
            End Get
            Set(ByVal Value As Object)
                Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.IDOrdine) = Value
            End Set
        End Property

        ''' <summary>
        ''' Assigning a number here is converted by the DataRow to the column's String type, so 12
        ''' is stored as "12".
        ''' </summary>
        Public Overridable Property Fornitore() As Object
            Get
                Return Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.Fornitore)
            End Get
            Set(ByVal Value As Object)
                Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.Fornitore) = Value
            End Set
        End Property

        Public Overridable Property IDMacroOrdine() As Object
            Get
                Return Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.IDMacroOrdine)
            End Get
            Set(ByVal Value As Object)
                Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.IDMacroOrdine) = Value
            End Set
        End Property

        Public Overridable Property DataOrdine() As Object
            Get
                Return Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.DataOrdine)
            End Get
            Set(ByVal Value As Object)
                Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.DataOrdine) = Value
            End Set
        End Property

        Public Overridable Property NumeroOrdine() As Object
            Get
                Return Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.NumeroOrdine)
            End Get
            Set(ByVal Value As Object)
                Me.F_Record(CType(Me.F_Record.Table, SILTable).TypedColumns.NumeroOrdine) = Value
            End Set
        End Property


    End Class

#End Region


End Class

''' <summary>
''' Wraps SILTable.Rows so callers get SILTypedRow by index without casting; it keeps a reference to
''' the table's own collection, so rows added to or removed from the table show up here.
''' </summary>
Public Class SILTypedRowCollection
    Inherits Framework.Data.clsDataRowCollection

#Region " Indicizzatore Collezione "

    ''' <summary>
    ''' SILTable.CreaOggetti passes Me.Rows, the table's live DataRowCollection.
    ''' </summary>
    Public Sub New(ByVal tprwcRecords As DataRowCollection)
        MyBase.New()
        F_Records = tprwcRecords
    End Sub

    ''' <summary>
    ''' Returns F_Records(intIndex) converted to SILTypedRow, which holds because
    ''' SILTable.NewRowFromBuilder builds every row as that type; an index outside 0 to Count - 1
    ''' makes DataRowCollection throw IndexOutOfRangeException.
    ''' </summary>
    Default Public Overridable ReadOnly Property Item(ByVal intIndex As Integer) As SILTypedRow
        Get
            Return F_Records(intIndex)
        End Get
    End Property
#End Region

#Region " Metodo Add "

    ''' <summary>
    ''' Private, so it can be called only from inside this class; it appends to the table's own
    ''' DataRowCollection, which throws ArgumentException for a row that belongs to another table.
    ''' </summary>
    Private Overloads Sub Add(ByVal Record As SILTypedRow)
        F_Records.Add(Record)
    End Sub

#End Region

End Class
