' Builds a strongly typed data table with an integer key, a date and a project id, together with
' its row class and a typed row collection. The table declares its columns and key in the
' CreaColonne and CreaChiaviPrimarie overrides. NewRowFromBuilder makes every new row a
' FestivoTypedRow, so the collection indexer and FindByIDFestivo can cast rows without checks.
' Each row creates four helpers in InizializzaOggetti: typed accessors, untyped Object accessors,
' null tests and null setters. All four read and write the same underlying DataRow. Every layer
' finds its columns by the FLD_ name strings, so those strings tie the types together.
Imports Framework.Data

Public Class FestivoTable
    Inherits BaseDataTable

#Region "Constants"

    ''' <summary>
    ''' Elenco dei nomi dei campi della classe FestivoTable.
    ''' </summary>
    Public Const FLD_IDFESTIVO As String = "IDFestivo"
    ''' <summary>
    ''' These name strings are the only link between the columns and the code that uses them. The
    ''' column objects, the null helpers and the row accessors all look columns up by these exact
    ''' names, so renaming one here renames it everywhere.
    ''' </summary>
    Public Const FLD_DATA As String = "Data"
    Public Const FLD_IDPROGETTO As String = "IDProgetto"


    ''' <summary>
    ''' Returns the one FestivoTypedColumns object created with the table; that object holds no
    ''' columns itself and resolves each one by name on every read.
    ''' </summary>
    Public Overridable Shadows ReadOnly Property TypedColumns() As FestivoTypedColumns
        Get
            TypedColumns = F_Colonne
        End Get
    End Property


    ''' <summary>
    ''' Views the base F_Records as the typed collection. This only works once CreaOggetti has
    ''' stored a FestivoTypedRowCollection there; DirectCast throws InvalidCastException if a
    ''' different collection type was assigned.
    ''' </summary>
    Public Overridable Shadows ReadOnly Property TypedRows() As FestivoTypedRowCollection
        Get
            TypedRows = DirectCast(F_Records, FestivoTypedRowCollection)
        End Get
    End Property

#End Region

#Region "Private Members"

    ''' <summary>
    ''' Built in the field initializer with Me, so it exists before any constructor body runs. This
    ''' works because it only stores the reference and defers every column lookup until one of its
    ''' properties is read.
    ''' </summary>
    Private F_Colonne As New FestivoTypedColumns(Me)

#End Region

#Region "Protected Methods"

    Protected Overrides Sub CreaColonne()
        ' The key column IDFestivo is built with different values in the third, fourth and last
        ' arguments than the two other columns. Data is DateTime and IDProgetto is Int32, and
        ' those types decide the conversions the typed accessors apply.
        dtclmnCreaColonna(FLD_IDFESTIVO, System.Type.GetType("System.Int32"), False, True, 0L, 1L, System.DBNull.Value, -1, False, True)
        dtclmnCreaColonna(FLD_DATA, System.Type.GetType("System.DateTime"), True, False, 0L, 1L, System.DBNull.Value, -1, False, False)
        dtclmnCreaColonna(FLD_IDPROGETTO, System.Type.GetType("System.Int32"), True, False, 0L, 1L, System.DBNull.Value, -1, False, False)
    End Sub

    Protected Overrides Sub CreaChiaviPrimarie()
        ' IDFestivo alone forms the primary key, and it is the column that FindByIDFestivo
        ' searches.
        AggiungiColonnaAChiavePrimaria(FLD_IDFESTIVO)
    End Sub

    Protected Overrides Sub CreaOggetti()
        ' Wraps the table's own Rows rather than a copy, so the typed collection always sees the
        ' rows the DataTable holds.
        F_Records = New FestivoTypedRowCollection(Rows)
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        ' DataTable calls this whenever it creates a row, so every row of this table is a
        ' FestivoTypedRow. The collection indexer and FindByIDFestivo rely on that for their
        ' casts.
        Return New FestivoTypedRow(builder)
    End Function

    Protected Overrides Function GetRowType() As System.Type
        ' Type.GetType with a name that has no assembly part searches only the calling assembly
        ' and the core library, and returns Nothing if the type is not found. This string must
        ' therefore match the row class's real namespace and name.
        Return System.Type.GetType("TorreNex.Data.FestivoTypedRow")
    End Function

#End Region

#Region "Public Methods"

    Public Overridable Shadows Function FindByIDFestivo(ByVal IDFestivo As Integer) As FestivoTypedRow
        ' Hands the key search to the base FindById on IDFestivo and narrows the result.
        ' DirectCast passes Nothing through, so a lookup that yields Nothing also returns Nothing
        ' here.
        Return DirectCast(FindById(FLD_IDFESTIVO, IDFestivo), FestivoTypedRow)
    End Function

#End Region

#Region "Classes"

    ''' <summary>
    ''' Each property returns the owning table's DataColumn for its FLD_ name. The
    ''' DataColumnCollection string indexer returns Nothing for an unknown name rather than
    ''' throwing.
    ''' </summary>
    Public Class FestivoTypedColumns
        Inherits clsDataColumns

#Region "Constructors"

        ''' <summary>
        ''' Classe FestivoTypedColumns, costruisce un nuovo
        ''' oggetto.
        ''' </summary>
        Public Sub New(ByVal dttbTabella As FestivoTable)
            MyBase.new()
            F_DataTable = dttbTabella
        End Sub

#End Region

#Region "Public Properties"

        Public Overridable Shadows ReadOnly Property IDFestivo() As DataColumn
            Get
                Return F_DataTable.Columns(FestivoTable.FLD_IDFESTIVO)
            End Get
        End Property

        Public Overridable Shadows ReadOnly Property Data() As DataColumn
            Get
                Return F_DataTable.Columns(FestivoTable.FLD_DATA)
            End Get
        End Property

        Public Overridable Shadows ReadOnly Property IDProgetto() As DataColumn
            Get
                Return F_DataTable.Columns(FestivoTable.FLD_IDPROGETTO)
            End Get
        End Property

#End Region

    End Class

#End Region

End Class

''' <summary>
''' Row type for FestivoTable. Its constructor is Friend, so code outside this assembly gets rows
''' only from the table, through NewRowFromBuilder.
''' </summary>
Public Class FestivoTypedRow
    Inherits clsDataRow

#Region "Constructors"

    ''' <summary>
    ''' Classe FestivoTypedRow, costruisce un nuovo
    ''' oggetto (solo dal builder).
    ''' </summary>
    Friend Sub New(ByVal builder As DataRowBuilder)
        MyBase.New(builder)
    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Permette di accedere ai campi del record mediante 
    ''' una serie di proprietà denominate con il nome del campo.
    ''' I membri di FestivoTypedRowItems sono tipati quindi,
    ''' in base al tipo di campo, i valori passati ed 
    ''' estratti vanno da/verso tipi di visual basic.
    ''' </summary>
    Public Overridable Shadows ReadOnly Property TypedItems() As FestivoTypedRowItems
        Get
            TypedItems = DirectCast(F_TypedRow, FestivoTypedRowItems)
        End Get
    End Property

    ''' <summary>
    ''' Like TypedItems, this property and the two after it cast the helpers made in
    ''' InizializzaOggetti back to their Festivo types. NoTypedItems hands back raw Object values,
    ''' DBNull.Value included.
    ''' </summary>
    Public Overridable Shadows ReadOnly Property NoTypedItems() As FestivoNoTypedRowItems
        Get
            NoTypedItems = DirectCast(F_NoTypedRow, FestivoNoTypedRowItems)
        End Get
    End Property

    Public Overridable Shadows ReadOnly Property IsNull() As FestivoIsNull
        Get
            IsNull = DirectCast(F_IsNullItem, FestivoIsNull)
        End Get
    End Property

    Public Overridable Shadows ReadOnly Property SetNull() As FestivoSetNull
        Get
            SetNull = DirectCast(F_SetNullItem, FestivoSetNull)
        End Get
    End Property

#End Region

#Region "Protected Methods"

    ''' <summary>
    ''' Creates one of each helper and binds it to this row. All four share this DataRow, so a value
    ''' written through one helper is seen at once through the others.
    ''' </summary>
    Protected Overrides Sub InizializzaOggetti()
        F_TypedRow = New FestivoTypedRowItems(Me)
        F_NoTypedRow = New FestivoNoTypedRowItems(Me)
        F_IsNullItem = New FestivoIsNull(Me)
        F_SetNullItem = New FestivoSetNull(Me)
    End Sub

#End Region


#Region "Classes"

    ''' <summary>
    ''' Holds one null test per non-key column; IDFestivo has none. Each test returns True only when
    ''' the field holds DBNull.Value.
    ''' </summary>
    Public Class FestivoIsNull
        Inherits DataRowIsNullItem


#Region "Constructors"

        ''' <summary>
        ''' Classe FestivoIsNull, costruisce un nuovo
        ''' oggetto.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.new(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.new()
        End Sub

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Verifica se il contenuto del campo è un riferimento nullo.
        ''' </summary>
        Public Overridable Function Data() As Boolean
            Return IsDBNull(F_Record.Item(FestivoTable.FLD_DATA))
        End Function

        Public Overridable Function IDProgetto() As Boolean
            Return IsDBNull(F_Record.Item(FestivoTable.FLD_IDPROGETTO))
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Writing DBNull.Value here is the only way to clear Data or IDProgetto, because the typed
    ''' setters take non-nullable Date and Integer values.
    ''' </summary>
    Public Class FestivoSetNull
        Inherits DataRowSetNullItem

#Region "Constructors"

        ''' <summary>
        ''' Classe FestivoSetNull, costruisce un nuovo
        ''' oggetto.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.new(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.new()
        End Sub

#End Region


#Region "Public Methods"

        ''' <summary>
        ''' Imposta a null il contenuto del campo corrispondente.
        ''' </summary>
        Public Overridable Sub Data()
            F_Record.Item(FestivoTable.FLD_DATA) = System.DBNull.Value
        End Sub

        Public Overridable Sub IDProgetto()
            F_Record.Item(FestivoTable.FLD_IDPROGETTO) = System.DBNull.Value
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Each getter passes its column and Nothing to RestituisciValoreCampo and converts the result
    ''' with CInt or CDate. Each setter boxes the value straight into the row.
    ''' </summary>
    Public Class FestivoTypedRowItems
        Inherits clsDataRowTypedItems

#Region "Constructors"

        ''' <summary>
        ''' Classe FestivoTypedRowItems, costruisce un nuovo
        ''' oggetto. Questo oggetto viene creato solo dal costruttore
        ''' TypedRow.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.new(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.new()
        End Sub

#End Region

#Region "Public Properties"

        Public Overridable Property IDFestivo() As Integer
            Get
                Return CInt(RestituisciValoreCampo(CType(F_Record.Table, FestivoTable).TypedColumns.IDFestivo, Nothing))
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, FestivoTable).TypedColumns.IDFestivo) = Value
            End Set
        End Property

        Public Overridable Property Data() As Date
            Get
                ' CDate turns Nothing into the default Date and throws on DBNull.Value, so the
                ' result for a null field depends on what RestituisciValoreCampo returns. Call
                ' IsNull.Data first when the field may be empty.
                Return CDate(RestituisciValoreCampo(CType(F_Record.Table, FestivoTable).TypedColumns.Data, Nothing))
            End Get
            Set(ByVal Value As Date)
                F_Record.Item(CType(F_Record.Table, FestivoTable).TypedColumns.Data) = Value
            End Set
        End Property

        Public Overridable Property IDProgetto() As Integer
            Get
                ' A result of 0 can be a real id or Nothing converted by CInt. IsNull.IDProgetto
                ' tells the two apart.
                Return CInt(RestituisciValoreCampo(CType(F_Record.Table, FestivoTable).TypedColumns.IDProgetto, Nothing))
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, FestivoTable).TypedColumns.IDProgetto) = Value
            End Set
        End Property


#End Region

    End Class

    ''' <summary>
    ''' These accessors return the stored Object, DBNull.Value included, and accept any value. The
    ''' DataRow setter converts the value to the column type or throws ArgumentException when it
    ''' cannot; for example the string "7" becomes Int32 7 in IDProgetto.
    ''' </summary>
    Public Class FestivoNoTypedRowItems
        Inherits clsDataRowItems

#Region "Constructors"

        ''' <summary>
        ''' Classe FestivoNoTypedRowItems, costruisce un nuovo
        ''' oggetto. Questo oggetto viene creato solo dal costruttore
        ''' TypedRow.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.new(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.new()
        End Sub

#End Region

#Region "Public Properties"

        Public Overridable Property IDFestivo() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, FestivoTable).TypedColumns.IDFestivo)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, FestivoTable).TypedColumns.IDFestivo) = Value
            End Set
        End Property

        Public Overridable Property Data() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, FestivoTable).TypedColumns.Data)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, FestivoTable).TypedColumns.Data) = Value
            End Set
        End Property

        Public Overridable Property IDProgetto() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, FestivoTable).TypedColumns.IDProgetto)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, FestivoTable).TypedColumns.IDProgetto) = Value
            End Set
        End Property


#End Region

    End Class

#End Region

End Class

Public Class FestivoTypedRowCollection
    Inherits clsDataRowCollection

#Region "Constructors"

    ''' <summary>
    ''' Classe FestivoTypedRowCollection, costruisce un nuovo
    ''' oggetto.
    ''' </summary>
    Public Sub New(ByVal tprwcRecords As DataRowCollection)
        MyBase.new()
        ' Keeps a reference to the collection passed in, normally the table's Rows from
        ' CreaOggetti, so no rows are copied.
        F_Records = tprwcRecords
    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Indica lo i-esimo record della collezione, dato il suo indice.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal intIndex As Integer) As FestivoTypedRow
        Get
            ' The cast holds because NewRowFromBuilder makes every row a FestivoTypedRow. An index
            ' outside 0 to Count - 1 makes the DataRowCollection throw IndexOutOfRangeException.
            Return DirectCast(F_Records.Item(intIndex), FestivoTypedRow)
        End Get
    End Property

#End Region


#Region "Private Methods"

    Private Sub Add(ByVal Record As FestivoTypedRow)
        ' Adds to the shared DataRowCollection, so the row joins the table itself.
        ' DataRowCollection.Add throws if the row belongs to another table.
        F_Records.Add(Record)
    End Sub

#End Region

End Class
