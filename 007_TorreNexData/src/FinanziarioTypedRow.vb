' Builds a strongly typed data table with an integer key, an order id, two sub-item ids, a date
' and a floating-point value, together with its row class and a typed row collection. CreaColonne
' fixes the column types. CreaChiaviPrimarie makes IDFinanziario the only key. NewRowFromBuilder
' makes every row a FinanziarioTypedRow, which the collection indexer and FindByIDFinanziario rely
' on when they cast. Each row creates four helpers in InizializzaOggetti, and all of them work on
' that same DataRow: converting accessors, raw Object accessors, DBNull tests and DBNull setters.
' The FLD_ name strings are the only link between the columns and all this code.
Imports Framework.Data

Public Class FinanziarioTable
    Inherits BaseDataTable

#Region "Constants"

    ''' <summary>
    ''' Elenco dei nomi dei campi della classe FinanziarioTable.
    ''' </summary>
    Public Const FLD_IDFINANZIARIO As String = "IDFinanziario"
    ''' <summary>
    ''' Every other layer reaches its column through these strings. A rename here carries over to
    ''' the typed columns, the null helpers and both accessor classes, but any data source that
    ''' fills the table must use the same names.
    ''' </summary>
    Public Const FLD_IDORDINE As String = "IDOrdine"
    Public Const FLD_IDSUBITEM1 As String = "IDSubitem1"
    Public Const FLD_IDSUBITEM2 As String = "IDSubitem2"
    Public Const FLD_DATA As String = "Data"
    Public Const FLD_VALORE As String = "Valore"


    ''' <summary>
    ''' Returns the one FinanziarioTypedColumns object. It stores only the table reference and looks
    ''' up each column by name when a property is read.
    ''' </summary>
    Public Overridable Shadows ReadOnly Property TypedColumns() As FinanziarioTypedColumns
        Get
            TypedColumns = F_Colonne
        End Get
    End Property


    ''' <summary>
    ''' Casts F_Records to the typed collection. The result is correct only after CreaOggetti has
    ''' assigned a FinanziarioTypedRowCollection; any other type makes DirectCast throw
    ''' InvalidCastException.
    ''' </summary>
    Public Overridable Shadows ReadOnly Property TypedRows() As FinanziarioTypedRowCollection
        Get
            TypedRows = DirectCast(F_Records, FinanziarioTypedRowCollection)
        End Get
    End Property

#End Region

#Region "Private Members"

    ''' <summary>
    ''' Created in the field initializer with Me, before the constructor body runs. It does no
    ''' lookups at that point, so the columns only need to exist by the time a property is read.
    ''' </summary>
    Private F_Colonne As New FinanziarioTypedColumns(Me)

#End Region

#Region "Protected Methods"

    Protected Overrides Sub CreaColonne()
        ' Only the key is created with different values in the third, fourth and last arguments.
        ' The key and the three id columns are Int32, Data is DateTime and Valore is Double, and
        ' the typed accessors convert with CInt, CDate and CDbl to match.
        dtclmnCreaColonna(FLD_IDFINANZIARIO, System.Type.GetType("System.Int32"), False, True, 0L, 1L, System.DBNull.Value, -1, False, True)
        dtclmnCreaColonna(FLD_IDORDINE, System.Type.GetType("System.Int32"), True, False, 0L, 1L, System.DBNull.Value, -1, False, False)
        dtclmnCreaColonna(FLD_IDSUBITEM1, System.Type.GetType("System.Int32"), True, False, 0L, 1L, System.DBNull.Value, -1, False, False)
        dtclmnCreaColonna(FLD_IDSUBITEM2, System.Type.GetType("System.Int32"), True, False, 0L, 1L, System.DBNull.Value, -1, False, False)
        dtclmnCreaColonna(FLD_DATA, System.Type.GetType("System.DateTime"), True, False, 0L, 1L, System.DBNull.Value, -1, False, False)
        dtclmnCreaColonna(FLD_VALORE, System.Type.GetType("System.Double"), True, False, 0L, 1L, System.DBNull.Value, -1, False, False)
    End Sub

    Protected Overrides Sub CreaChiaviPrimarie()
        ' IDFinanziario alone is the primary key; the order and sub-item ids are plain columns and
        ' are not searched by FindByIDFinanziario.
        AggiungiColonnaAChiavePrimaria(FLD_IDFINANZIARIO)
    End Sub

    Protected Overrides Sub CreaOggetti()
        ' Passes the table's own Rows, so the typed collection and the table share one row set.
        F_Records = New FinanziarioTypedRowCollection(Rows)
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        ' Every row this table creates goes through here, which guarantees the FinanziarioTypedRow
        ' type that the casts in TypedRows' indexer and FindByIDFinanziario expect.
        Return New FinanziarioTypedRow(builder)
    End Function

    Protected Overrides Function GetRowType() As System.Type
        ' Type.GetType with no assembly part looks only in the calling assembly and the core
        ' library and returns Nothing when nothing matches. The string must follow any rename or
        ' namespace change of FinanziarioTypedRow.
        Return System.Type.GetType("TorreNex.Data.FinanziarioTypedRow")
    End Function

#End Region

#Region "Public Methods"

    Public Overridable Shadows Function FindByIDFinanziario(ByVal IDFinanziario As Integer) As FinanziarioTypedRow
        ' Searches the key column through the base FindById and narrows the result. DirectCast
        ' keeps Nothing as Nothing, so the cast adds no exception of its own for a missing id.
        Return DirectCast(FindById(FLD_IDFINANZIARIO, IDFinanziario), FinanziarioTypedRow)
    End Function

#End Region

#Region "Classes"

    ''' <summary>
    ''' Maps each field to the DataColumn of the owning table by its FLD_ name. An unknown name
    ''' makes the DataColumnCollection indexer return Nothing, and the typed row accessors would
    ''' then pass that Nothing on.
    ''' </summary>
    Public Class FinanziarioTypedColumns
        Inherits clsDataColumns

#Region "Constructors"

        ''' <summary>
        ''' Classe FinanziarioTypedColumns, costruisce un nuovo
        ''' oggetto.
        ''' </summary>
        Public Sub New(ByVal dttbTabella As FinanziarioTable)
            MyBase.new()
            F_DataTable = dttbTabella
        End Sub

#End Region

#Region "Public Properties"

        Public Overridable Shadows ReadOnly Property IDFinanziario() As DataColumn
            Get
                Return F_DataTable.Columns(FinanziarioTable.FLD_IDFINANZIARIO)
            End Get
        End Property

        Public Overridable Shadows ReadOnly Property IDOrdine() As DataColumn
            Get
                Return F_DataTable.Columns(FinanziarioTable.FLD_IDORDINE)
            End Get
        End Property

        Public Overridable Shadows ReadOnly Property IDSubitem1() As DataColumn
            Get
                Return F_DataTable.Columns(FinanziarioTable.FLD_IDSUBITEM1)
            End Get
        End Property

        Public Overridable Shadows ReadOnly Property IDSubitem2() As DataColumn
            Get
                Return F_DataTable.Columns(FinanziarioTable.FLD_IDSUBITEM2)
            End Get
        End Property

        Public Overridable Shadows ReadOnly Property Data() As DataColumn
            Get
                Return F_DataTable.Columns(FinanziarioTable.FLD_DATA)
            End Get
        End Property

        Public Overridable Shadows ReadOnly Property Valore() As DataColumn
            Get
                Return F_DataTable.Columns(FinanziarioTable.FLD_VALORE)
            End Get
        End Property

#End Region

    End Class

#End Region

End Class

''' <summary>
''' Row type for FinanziarioTable. Its Friend constructor lets code outside this assembly obtain
''' rows only through the table.
''' </summary>
Public Class FinanziarioTypedRow
    Inherits clsDataRow

#Region "Constructors"

    ''' <summary>
    ''' Classe FinanziarioTypedRow, costruisce un nuovo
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
    ''' I membri di FinanziarioTypedRowItems sono tipati quindi,
    ''' in base al tipo di campo, i valori passati ed 
    ''' estratti vanno da/verso tipi di visual basic.
    ''' </summary>
    Public Overridable Shadows ReadOnly Property TypedItems() As FinanziarioTypedRowItems
        Get
            TypedItems = DirectCast(F_TypedRow, FinanziarioTypedRowItems)
        End Get
    End Property

    ''' <summary>
    ''' Together with TypedItems, IsNull and SetNull, this casts one of the helpers that
    ''' InizializzaOggetti stored. NoTypedItems gives untyped access that can read and write
    ''' DBNull.Value directly.
    ''' </summary>
    Public Overridable Shadows ReadOnly Property NoTypedItems() As FinanziarioNoTypedRowItems
        Get
            NoTypedItems = DirectCast(F_NoTypedRow, FinanziarioNoTypedRowItems)
        End Get
    End Property

    Public Overridable Shadows ReadOnly Property IsNull() As FinanziarioIsNull
        Get
            IsNull = DirectCast(F_IsNullItem, FinanziarioIsNull)
        End Get
    End Property

    Public Overridable Shadows ReadOnly Property SetNull() As FinanziarioSetNull
        Get
            SetNull = DirectCast(F_SetNullItem, FinanziarioSetNull)
        End Get
    End Property

#End Region

#Region "Protected Methods"

    ''' <summary>
    ''' Creates the four helpers around this row. Because they share the DataRow, setting IDOrdine
    ''' through TypedItems makes IsNull.IDOrdine return False straight away.
    ''' </summary>
    Protected Overrides Sub InizializzaOggetti()
        F_TypedRow = New FinanziarioTypedRowItems(Me)
        F_NoTypedRow = New FinanziarioNoTypedRowItems(Me)
        F_IsNullItem = New FinanziarioIsNull(Me)
        F_SetNullItem = New FinanziarioSetNull(Me)
    End Sub

#End Region


#Region "Classes"

    ''' <summary>
    ''' Offers a DBNull test for each of the five non-key columns; IDFinanziario has none.
    ''' </summary>
    Public Class FinanziarioIsNull
        Inherits DataRowIsNullItem


#Region "Constructors"

        ''' <summary>
        ''' Classe FinanziarioIsNull, costruisce un nuovo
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
        Public Overridable Function IDOrdine() As Boolean
            ' Returns True only for DBNull.Value; a stored 0 is a value and gives False.
            Return IsDBNull(F_Record.Item(FinanziarioTable.FLD_IDORDINE))
        End Function

        Public Overridable Function IDSubitem1() As Boolean
            Return IsDBNull(F_Record.Item(FinanziarioTable.FLD_IDSUBITEM1))
        End Function

        Public Overridable Function IDSubitem2() As Boolean
            Return IsDBNull(F_Record.Item(FinanziarioTable.FLD_IDSUBITEM2))
        End Function

        Public Overridable Function Data() As Boolean
            Return IsDBNull(F_Record.Item(FinanziarioTable.FLD_DATA))
        End Function

        Public Overridable Function Valore() As Boolean
            Return IsDBNull(F_Record.Item(FinanziarioTable.FLD_VALORE))
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Writes DBNull.Value into one field each. This is the only way to empty these columns through
    ''' typed code, since the typed setters take Integer, Date and Double.
    ''' </summary>
    Public Class FinanziarioSetNull
        Inherits DataRowSetNullItem

#Region "Constructors"

        ''' <summary>
        ''' Classe FinanziarioSetNull, costruisce un nuovo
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
        Public Overridable Sub IDOrdine()
            F_Record.Item(FinanziarioTable.FLD_IDORDINE) = System.DBNull.Value
        End Sub

        Public Overridable Sub IDSubitem1()
            F_Record.Item(FinanziarioTable.FLD_IDSUBITEM1) = System.DBNull.Value
        End Sub

        Public Overridable Sub IDSubitem2()
            F_Record.Item(FinanziarioTable.FLD_IDSUBITEM2) = System.DBNull.Value
        End Sub

        Public Overridable Sub Data()
            F_Record.Item(FinanziarioTable.FLD_DATA) = System.DBNull.Value
        End Sub

        Public Overridable Sub Valore()
            F_Record.Item(FinanziarioTable.FLD_VALORE) = System.DBNull.Value
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' Getters pass the column and Nothing to RestituisciValoreCampo and convert the result with
    ''' CInt, CDate or CDbl. Setters box the value into the row.
    ''' </summary>
    Public Class FinanziarioTypedRowItems
        Inherits clsDataRowTypedItems

#Region "Constructors"

        ''' <summary>
        ''' Classe FinanziarioTypedRowItems, costruisce un nuovo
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

        Public Overridable Property IDFinanziario() As Integer
            Get
                Return CInt(RestituisciValoreCampo(CType(F_Record.Table, FinanziarioTable).TypedColumns.IDFinanziario, Nothing))
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, FinanziarioTable).TypedColumns.IDFinanziario) = Value
            End Set
        End Property

        Public Overridable Property IDOrdine() As Integer
            Get
                ' CInt turns Nothing into 0 and throws on DBNull.Value, so the result for an empty
                ' IDOrdine depends on what RestituisciValoreCampo returns. Check IsNull.IDOrdine
                ' when 0 could be a real id.
                Return CInt(RestituisciValoreCampo(CType(F_Record.Table, FinanziarioTable).TypedColumns.IDOrdine, Nothing))
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, FinanziarioTable).TypedColumns.IDOrdine) = Value
            End Set
        End Property

        Public Overridable Property IDSubitem1() As Integer
            Get
                ' IDSubitem1 and IDSubitem2 are independent columns; setting one neither reads nor
                ' changes the other.
                Return CInt(RestituisciValoreCampo(CType(F_Record.Table, FinanziarioTable).TypedColumns.IDSubitem1, Nothing))
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, FinanziarioTable).TypedColumns.IDSubitem1) = Value
            End Set
        End Property

        Public Overridable Property IDSubitem2() As Integer
            Get
                Return CInt(RestituisciValoreCampo(CType(F_Record.Table, FinanziarioTable).TypedColumns.IDSubitem2, Nothing))
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, FinanziarioTable).TypedColumns.IDSubitem2) = Value
            End Set
        End Property

        Public Overridable Property Data() As Date
            Get
                ' CDate turns Nothing into the default Date and throws on DBNull.Value, so test
                ' IsNull.Data before reading a date that may be empty.
                Return CDate(RestituisciValoreCampo(CType(F_Record.Table, FinanziarioTable).TypedColumns.Data, Nothing))
            End Get
            Set(ByVal Value As Date)
                F_Record.Item(CType(F_Record.Table, FinanziarioTable).TypedColumns.Data) = Value
            End Set
        End Property

        Public Overridable Property Valore() As Double
            Get
                ' CDbl turns Nothing into 0 and throws on DBNull.Value, so a read of 0 does not
                ' prove the field was ever set; IsNull.Valore does.
                Return CDbl(RestituisciValoreCampo(CType(F_Record.Table, FinanziarioTable).TypedColumns.Valore, Nothing))
            End Get
            Set(ByVal Value As Double)
                ' Stores the Double as given; for example 12.5 is boxed and kept in the Double
                ' column as 12.5, with no rounding.
                F_Record.Item(CType(F_Record.Table, FinanziarioTable).TypedColumns.Valore) = Value
            End Set
        End Property


#End Region

    End Class

    ''' <summary>
    ''' Returns the stored Object, DBNull.Value included, and accepts any value. The DataRow setter
    ''' converts it to the column type or throws ArgumentException; for example "3.5" assigned to
    ''' Valore becomes the Double 3.5.
    ''' </summary>
    Public Class FinanziarioNoTypedRowItems
        Inherits clsDataRowItems

#Region "Constructors"

        ''' <summary>
        ''' Classe FinanziarioNoTypedRowItems, costruisce un nuovo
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

        Public Overridable Property IDFinanziario() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, FinanziarioTable).TypedColumns.IDFinanziario)
            End Get
            Set(ByVal Value As Object)
                ' Writing here changes the primary key value of the row. The table's key
                ' constraint then applies, so a duplicate IDFinanziario is rejected.
                F_Record.Item(CType(F_Record.Table, FinanziarioTable).TypedColumns.IDFinanziario) = Value
            End Set
        End Property

        Public Overridable Property IDOrdine() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, FinanziarioTable).TypedColumns.IDOrdine)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, FinanziarioTable).TypedColumns.IDOrdine) = Value
            End Set
        End Property

        Public Overridable Property IDSubitem1() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, FinanziarioTable).TypedColumns.IDSubitem1)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, FinanziarioTable).TypedColumns.IDSubitem1) = Value
            End Set
        End Property

        Public Overridable Property IDSubitem2() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, FinanziarioTable).TypedColumns.IDSubitem2)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, FinanziarioTable).TypedColumns.IDSubitem2) = Value
            End Set
        End Property

        Public Overridable Property Data() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, FinanziarioTable).TypedColumns.Data)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, FinanziarioTable).TypedColumns.Data) = Value
            End Set
        End Property

        Public Overridable Property Valore() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, FinanziarioTable).TypedColumns.Valore)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, FinanziarioTable).TypedColumns.Valore) = Value
            End Set
        End Property


#End Region

    End Class

#End Region

End Class

Public Class FinanziarioTypedRowCollection
    Inherits clsDataRowCollection

#Region "Constructors"

    ''' <summary>
    ''' Classe FinanziarioTypedRowCollection, costruisce un nuovo
    ''' oggetto.
    ''' </summary>
    Public Sub New(ByVal tprwcRecords As DataRowCollection)
        MyBase.new()
        ' Stores a reference to the collection handed in, normally the table's Rows, so no row is
        ' copied.
        F_Records = tprwcRecords
    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Indica lo i-esimo record della collezione, dato il suo indice.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal intIndex As Integer) As FinanziarioTypedRow
        Get
            ' The cast relies on NewRowFromBuilder producing only FinanziarioTypedRow objects. An
            ' index outside 0 to Count - 1 makes DataRowCollection throw IndexOutOfRangeException.
            Return DirectCast(F_Records.Item(intIndex), FinanziarioTypedRow)
        End Get
    End Property

#End Region


#Region "Private Methods"

    Private Sub Add(ByVal Record As FinanziarioTypedRow)
        ' Adds to the shared collection, so the row joins the table. DataRowCollection.Add throws
        ' if the row already belongs to another table.
        F_Records.Add(Record)
    End Sub

#End Region

End Class
