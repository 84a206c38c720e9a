' Wraps one row of an OrdineTable and gives four views of its columns: typed get/set, raw Object
' get/set, a DBNull test, and a DBNull assignment. ADO.NET builds the row from a DataRowBuilder.
' InizializzaOggetti then creates one helper of each nested type, bound to this same row, and
' stores them in base fields. The TypedItems, NoTypedItems, IsNull and SetNull properties cast
' those fields back to their concrete types. The typed and untyped helpers find columns through
' the DataColumn objects in the owning table's TypedColumns, while the null helpers look columns
' up by name strings. All four helpers hold the same row, so a write through one is seen by the
' others.
Imports Framework.Data

''' <summary>
''' Typed row for OrdineTable. The nested value helpers cast the row's Table to OrdineTable, so the
''' row must belong to that table type or a subclass of it. Otherwise every typed and untyped
''' accessor throws InvalidCastException.
''' </summary>
Public Class OrdineTypedRow
	Inherits clsDataRow

    ''' <summary>
    ''' Friend constructor that takes the DataRowBuilder ADO.NET supplies when a table creates a
    ''' row, so rows are created by the owning table and not by outside callers. The builder is
    ''' handed unchanged to clsDataRow.
    ''' </summary>
    Friend Sub New(ByVal builder As DataRowBuilder)
        MyBase.new(builder)
    End Sub

#Region "Proprieta' TypedRow Items e NoTypedRow Items"

    ''' <summary>
    ''' Returns F_TypedRow cast to OrdineTypedRowItems. CType on a reference gives Nothing when the
    ''' field is Nothing and throws InvalidCastException for an unrelated type. An override of
    ''' InizializzaOggetti must therefore store this type or a subclass of it.
    ''' </summary>
    Public Overridable ReadOnly Property TypedItems() As OrdineTypedRowItems
        Get
            Return CType(F_TypedRow, OrdineTypedRowItems)
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as TypedItems for the untyped view. Its properties exchange Object values, so
    ''' DBNull.Value passes through in both directions without conversion.
    ''' </summary>
    Public Overridable ReadOnly Property NoTypedItems() As OrdineNoTypedRowItems
        Get
            Return CType(F_NoTypedRow, OrdineNoTypedRowItems)
        End Get
    End Property

#End Region

#Region "IsNull e SetNull Items"

    ''' <summary>
    ''' Exposes the DBNull tests held in F_IsNullItem. Use them before reading a typed property of
    ''' type Integer, Double, Boolean or Date, because those value types cannot carry DBNull.
    ''' </summary>
    Public Overridable ReadOnly Property IsNull() As OrdineIsNull
        Get
            Return CType(F_IsNullItem, OrdineIsNull)
        End Get
    End Property

    ''' <summary>
    ''' Exposes the helper stored in F_SetNullItem. The typed setters only accept Integer, Double,
    ''' Boolean, Date or String, so this is how typed code clears a column back to DBNull.
    ''' </summary>
    Public Overridable ReadOnly Property SetNull() As OrdineSetNull
        Get
            Return CType(F_SetNullItem, OrdineSetNull)
        End Get
    End Property

#End Region

#Region "Metodi Protegge e Friend per il corretto funzionamento delle classi Items"

    ''' <summary>
    ''' Oggetti utilizzati per la gestione dei dati delle
    ''' righe
    ''' </summary>
    Protected Overrides Sub InizializzaOggetti()
        ' Each helper receives Me, the same row reference, so all four read and write one shared
        ' record and no copy of the row is made. A value set through TypedItems is exactly what
        ' IsNull and NoTypedItems see next.
        F_TypedRow = New OrdineTypedRowItems(Me)
        ' Untyped view over the same row, for code that needs the raw cell contents, including
        ' DBNull.Value.
        F_NoTypedRow = New OrdineNoTypedRowItems(Me)
        F_IsNullItem = New OrdineIsNull(Me)
        ' SetNull writes DBNull.Value straight into the shared row. For example, calling
        ' SetNull.Acconto() and then IsNull.Acconto() gives True.
        F_SetNullItem = New OrdineSetNull(Me)
    End Sub

#End Region

#Region "Classi Items"

    ''' <summary>
    ''' Boolean DBNull checks, one per column, reading the cell by its name string from F_Record,
    ''' the row given at construction. If a name no longer matches a column, DataRow.Item throws
    ''' ArgumentException. Renaming a column therefore means editing the string here and in
    ''' OrdineSetNull, as well as the TypedColumns entry.
    ''' </summary>
    Public Class OrdineIsNull
        Inherits DataRowIsNullItem

        ''' <summary>
        ''' Binds the checks to the given row; InizializzaOggetti passes the owning OrdineTypedRow.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        ''' <summary>
        ''' Passes no row to the base; InizializzaOggetti in this file uses only the row-taking
        ''' form.
        ''' </summary>
        Friend Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' True only when the cell holds DBNull.Value. A stored 0 is a real value, so it gives
        ''' False.
        ''' </summary>
        Public Overridable Function IDOrdine() As Boolean
            Return IsDBNull(F_Record.Item("IDOrdine"))
        End Function

        Public Overridable Function IDMacroOrdine() As Boolean
            Return IsDBNull(F_Record.Item("IDMacroOrdine"))
        End Function

        Public Overridable Function IDSubitem1() As Boolean
            Return IsDBNull(F_Record.Item("IDSubitem1"))
        End Function

        Public Overridable Function IDSubitem2() As Boolean
            Return IsDBNull(F_Record.Item("IDSubitem2"))
        End Function

        Public Overridable Function Descrizione() As Boolean
            Return IsDBNull(F_Record.Item("Descrizione"))
        End Function

        Public Overridable Function ValoreOrdine() As Boolean
            ' An order value of 0.0 is still a value, so this returns False. Only a cleared or
            ' never-filled cell returns True.
            Return IsDBNull(F_Record.Item("ValoreOrdine"))
        End Function

        Public Overridable Function ValoreVariante() As Boolean
            Return IsDBNull(F_Record.Item("ValoreVariante"))
        End Function

        Public Overridable Function ValoreScorporo() As Boolean
            Return IsDBNull(F_Record.Item("ValoreScorporo"))
        End Function

        ''' <summary>
        ''' Reads the current version of the row. DataRow.Item throws
        ''' DeletedRowInaccessibleException on a row in Deleted state, so check RowState first when
        ''' deleted rows may be present.
        ''' </summary>
        Public Overridable Function SALPrecedente() As Boolean
            Return IsDBNull(F_Record.Item("SALPrecedente"))
        End Function

        Public Overridable Function RitAccPrecedente() As Boolean
            Return IsDBNull(F_Record.Item("RitAccPrecedente"))
        End Function

        Public Overridable Function PenalePrecedente() As Boolean
            Return IsDBNull(F_Record.Item("PenalePrecedente"))
        End Function

        Public Overridable Function MesiRitardo() As Boolean
            Return IsDBNull(F_Record.Item("MesiRitardo"))
        End Function

        ''' <summary>
        ''' A Boolean cell that is DBNull is neither True nor False. This test separates that third
        ''' state from False, which TypedItems.Critica cannot express.
        ''' </summary>
        Public Overridable Function Critica() As Boolean
            Return IsDBNull(F_Record.Item("Critica"))
        End Function

        Public Overridable Function IDItem() As Boolean
            Return IsDBNull(F_Record.Item("IDItem"))
        End Function

        Public Overridable Function DescrizioneItem() As Boolean
            Return IsDBNull(F_Record.Item("DescrizioneItem"))
        End Function

        Public Overridable Function DescrizioneSubitem1() As Boolean
            Return IsDBNull(F_Record.Item("DescrizioneSubitem1"))
        End Function

        Public Overridable Function DescrizioneSubitem2() As Boolean
            Return IsDBNull(F_Record.Item("DescrizioneSubitem2"))
        End Function

        Public Overridable Function Distribuito() As Boolean
            Return IsDBNull(F_Record.Item("Distribuito"))
        End Function

        Public Overridable Function SAL() As Boolean
            Return IsDBNull(F_Record.Item("SAL"))
        End Function

        Public Overridable Function Acconto() As Boolean
            Return IsDBNull(F_Record.Item("Acconto"))
        End Function

        Public Overridable Function Fornitore() As Boolean
            Return IsDBNull(F_Record.Item("Fornitore"))
        End Function

        ''' <summary>
        ''' Check this before reading TypedItems.DataOrdine, since a Date value cannot carry DBNull.
        ''' </summary>
        Public Overridable Function DataOrdine() As Boolean
            Return IsDBNull(F_Record.Item("DataOrdine"))
        End Function

        ''' <summary>
        ''' Returns True only for DBNull. Any stored text counts as a value, even if it is blank.
        ''' </summary>
        Public Overridable Function NumeroOrdine() As Boolean
            Return IsDBNull(F_Record.Item("NumeroOrdine"))
        End Function


    End Class

    ''' <summary>
    ''' Clears single columns by assigning DBNull.Value through the column name. If a column has
    ''' AllowDBNull set to False, the row throws NoNullAllowedException, so these calls only succeed
    ''' on nullable columns.
    ''' </summary>
    Public Class OrdineSetNull
        Inherits DataRowSetNullItem

        ''' <summary>
        ''' Binds the setters to the given row; InizializzaOggetti passes the owning OrdineTypedRow.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Clearing the key column is coded like any other column. The table still applies its own
        ''' constraints, and a column that is part of a primary key rejects DBNull.
        ''' </summary>
        Public Overridable Sub IDOrdine()
            F_Record.Item("IDOrdine") = System.DBNull.Value
        End Sub

        Public Overridable Sub IDMacroOrdine()
            F_Record.Item("IDMacroOrdine") = System.DBNull.Value
        End Sub

        Public Overridable Sub IDSubitem1()
            F_Record.Item("IDSubitem1") = System.DBNull.Value
        End Sub

        Public Overridable Sub IDSubitem2()
            F_Record.Item("IDSubitem2") = System.DBNull.Value
        End Sub

        Public Overridable Sub Descrizione()
            F_Record.Item("Descrizione") = System.DBNull.Value
        End Sub

        ''' <summary>
        ''' Afterwards IsNull.ValoreOrdine returns True and NoTypedItems.ValoreOrdine returns
        ''' DBNull.Value.
        ''' </summary>
        Public Overridable Sub ValoreOrdine()
            F_Record.Item("ValoreOrdine") = System.DBNull.Value
        End Sub

        Public Overridable Sub ValoreVariante()
            F_Record.Item("ValoreVariante") = System.DBNull.Value
        End Sub

        Public Overridable Sub ValoreScorporo()
            F_Record.Item("ValoreScorporo") = System.DBNull.Value
        End Sub

        Public Overridable Sub SALPrecedente()
            F_Record.Item("SALPrecedente") = System.DBNull.Value
        End Sub

        Public Overridable Sub RitAccPrecedente()
            F_Record.Item("RitAccPrecedente") = System.DBNull.Value
        End Sub

        Public Overridable Sub PenalePrecedente()
            F_Record.Item("PenalePrecedente") = System.DBNull.Value
        End Sub

        Public Overridable Sub MesiRitardo()
            F_Record.Item("MesiRitardo") = System.DBNull.Value
        End Sub

        Public Overridable Sub Critica()
            F_Record.Item("Critica") = System.DBNull.Value
        End Sub

        ''' <summary>
        ''' The name lookup happens on every call, so a column missing from the table surfaces here
        ''' as ArgumentException, not at construction.
        ''' </summary>
        Public Overridable Sub IDItem()
            F_Record.Item("IDItem") = System.DBNull.Value
        End Sub

        Public Overridable Sub DescrizioneItem()
            F_Record.Item("DescrizioneItem") = System.DBNull.Value
        End Sub

        Public Overridable Sub DescrizioneSubitem1()
            F_Record.Item("DescrizioneSubitem1") = System.DBNull.Value
        End Sub

        Public Overridable Sub DescrizioneSubitem2()
            F_Record.Item("DescrizioneSubitem2") = System.DBNull.Value
        End Sub

        Public Overridable Sub Distribuito()
            F_Record.Item("Distribuito") = System.DBNull.Value
        End Sub

        Public Overridable Sub SAL()
            F_Record.Item("SAL") = System.DBNull.Value
        End Sub

        Public Overridable Sub Acconto()
            F_Record.Item("Acconto") = System.DBNull.Value
        End Sub

        Public Overridable Sub Fornitore()
            F_Record.Item("Fornitore") = System.DBNull.Value
        End Sub

        ''' <summary>
        ''' Clears the date entirely. There is no typed equivalent, because a Date passed to the
        ''' typed setter is always stored as a real date.
        ''' </summary>
        Public Overridable Sub DataOrdine()
            F_Record.Item("DataOrdine") = System.DBNull.Value
        End Sub

        ''' <summary>
        ''' Last of the per-column setters. Every column listed in OrdineIsNull has a matching
        ''' member here, so tests and clears pair up one to one.
        ''' </summary>
        Public Overridable Sub NumeroOrdine()
            F_Record.Item("NumeroOrdine") = System.DBNull.Value
        End Sub


    End Class

    ''' <summary>
    ''' Typed view. Each getter finds the DataColumn through OrdineTable.TypedColumns, fetches the
    ''' value through the inherited RestituisciValoreCampo with Nothing as the second argument, and
    ''' converts the result with CType. Each setter stores its value in that column directly.
    ''' Addressing by DataColumn rather than by name ties each property to the column instance the
    ''' table exposes and skips a name lookup.
    ''' </summary>
    Public Class OrdineTypedRowItems
        Inherits clsDataRowTypedItems

        ''' <summary>
        ''' Binds the properties to the given row; InizializzaOggetti passes the owning
        ''' OrdineTypedRow.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.New()
        End Sub

        Public Overridable Property IDOrdine() As Integer
            Get
                ' CType is a VB conversion, so a result from the helper that cannot be converted
                ' to Integer raises InvalidCastException. Test IsNull.IDOrdine first when the
                ' column may be empty.
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, OrdineTable).TypedColumns.IDOrdine, Nothing), Integer)
            End Get
            Set(ByVal Value As Integer)
                ' The Integer is boxed into the cell. DataRow converts it to the column's DataType
                ' or throws ArgumentException when it cannot, so writing 42 to an Int32 column
                ' stores 42.
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.IDOrdine) = Value
            End Set
        End Property

        Public Overridable Property IDMacroOrdine() As Integer
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, OrdineTable).TypedColumns.IDMacroOrdine, Nothing), Integer)
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.IDMacroOrdine) = Value
            End Set
        End Property

        Public Overridable Property IDSubitem1() As Integer
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, OrdineTable).TypedColumns.IDSubitem1, Nothing), Integer)
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.IDSubitem1) = Value
            End Set
        End Property

        Public Overridable Property IDSubitem2() As Integer
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, OrdineTable).TypedColumns.IDSubitem2, Nothing), Integer)
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.IDSubitem2) = Value
            End Set
        End Property

        Public Overridable Property Descrizione() As String
            Get
                ' For a String target, CType of Nothing yields Nothing rather than raising.
                ' Callers should therefore be ready for Nothing as well as text.
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, OrdineTable).TypedColumns.Descrizione, Nothing), String)
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.Descrizione) = Value
            End Set
        End Property

        Public Overridable Property ValoreOrdine() As Double
            Get
                ' Read as Double, so a cell holding 1234.5 returns 1234.5. Values with no exact
                ' binary form, such as 0.1, come back as the nearest Double.
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, OrdineTable).TypedColumns.ValoreOrdine, Nothing), Double)
            End Get
            Set(ByVal Value As Double)
                ' The Double goes straight into the cell. Any rounding to the column's own type is
                ' done by the row, not here.
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.ValoreOrdine) = Value
            End Set
        End Property

        Public Overridable Property ValoreVariante() As Double
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, OrdineTable).TypedColumns.ValoreVariante, Nothing), Double)
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.ValoreVariante) = Value
            End Set
        End Property

        Public Overridable Property ValoreScorporo() As Double
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, OrdineTable).TypedColumns.ValoreScorporo, Nothing), Double)
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.ValoreScorporo) = Value
            End Set
        End Property

        Public Overridable Property SALPrecedente() As Double
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, OrdineTable).TypedColumns.SALPrecedente, Nothing), Double)
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.SALPrecedente) = Value
            End Set
        End Property

        Public Overridable Property RitAccPrecedente() As Double
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, OrdineTable).TypedColumns.RitAccPrecedente, Nothing), Double)
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.RitAccPrecedente) = Value
            End Set
        End Property

        Public Overridable Property PenalePrecedente() As Double
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, OrdineTable).TypedColumns.PenalePrecedente, Nothing), Double)
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.PenalePrecedente) = Value
            End Set
        End Property

        Public Overridable Property MesiRitardo() As Integer
            Get
                ' Integer conversion with CType rounds half to even when the source is fractional:
                ' 2.5 becomes 2 and 3.5 becomes 4.
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, OrdineTable).TypedColumns.MesiRitardo, Nothing), Integer)
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.MesiRitardo) = Value
            End Set
        End Property

        Public Overridable Property Critica() As Boolean
            Get
                ' Returns only True or False. A DBNull cell has to be told apart through
                ' IsNull.Critica before this getter is relied on.
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, OrdineTable).TypedColumns.Critica, Nothing), Boolean)
            End Get
            Set(ByVal Value As Boolean)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.Critica) = Value
            End Set
        End Property

        Public Overridable Property IDItem() As Integer
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, OrdineTable).TypedColumns.IDItem, Nothing), Integer)
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.IDItem) = Value
            End Set
        End Property

        Public Overridable Property DescrizioneItem() As String
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, OrdineTable).TypedColumns.DescrizioneItem, Nothing), String)
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.DescrizioneItem) = Value
            End Set
        End Property

        Public Overridable Property DescrizioneSubitem1() As String
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, OrdineTable).TypedColumns.DescrizioneSubitem1, Nothing), String)
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.DescrizioneSubitem1) = Value
            End Set
        End Property

        Public Overridable Property DescrizioneSubitem2() As String
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, OrdineTable).TypedColumns.DescrizioneSubitem2, Nothing), String)
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.DescrizioneSubitem2) = Value
            End Set
        End Property

        Public Overridable Property Distribuito() As Double
            Get
                ' Same Double conversion as the other amount columns. Sums built from several of
                ' these properties carry ordinary floating-point rounding.
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, OrdineTable).TypedColumns.Distribuito, Nothing), Double)
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.Distribuito) = Value
            End Set
        End Property

        Public Overridable Property SAL() As Double
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, OrdineTable).TypedColumns.SAL, Nothing), Double)
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.SAL) = Value
            End Set
        End Property

        Public Overridable Property Acconto() As Double
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, OrdineTable).TypedColumns.Acconto, Nothing), Double)
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.Acconto) = Value
            End Set
        End Property

        Public Overridable Property Fornitore() As String
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, OrdineTable).TypedColumns.Fornitore, Nothing), String)
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.Fornitore) = Value
            End Set
        End Property

        Public Overridable Property DataOrdine() As Date
            Get
                ' Date is a value type, so the conversion cannot produce DBNull. Check
                ' IsNull.DataOrdine before reading when the column may be empty.
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, OrdineTable).TypedColumns.DataOrdine, Nothing), Date)
            End Get
            Set(ByVal Value As Date)
                ' The full Date, including its time part, is stored. Equality checks on this
                ' column therefore compare whole timestamps.
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.DataOrdine) = Value
            End Set
        End Property

        Public Overridable Property NumeroOrdine() As String
            Get
                ' Same String conversion as Descrizione: a Nothing result passes through, and
                ' other results become their string form.
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, OrdineTable).TypedColumns.NumeroOrdine, Nothing), String)
            End Get
            Set(ByVal Value As String)
                ' Writes the order number as given. Uniqueness, if any, is enforced by the table's
                ' constraints, not by this setter.
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.NumeroOrdine) = Value
            End Set
        End Property


    End Class

    ''' <summary>
    ''' Untyped view: getters return the raw cell contents as Object, including DBNull.Value, and
    ''' setters pass any Object to the row. It is the path for reading or writing a column without
    ''' VB conversion, or for assigning DBNull directly. Columns are found as in
    ''' OrdineTypedRowItems, so the same OrdineTable precondition applies.
    ''' </summary>
    Public Class OrdineNoTypedRowItems
        Inherits clsDataRowItems

        ''' <summary>
        ''' Binds the properties to the given row; InizializzaOggetti passes the owning
        ''' OrdineTypedRow.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.New()
        End Sub

        Public Overridable Property IDOrdine() As Object
            Get
                ' Returns the boxed value as stored, for example a boxed Integer or DBNull.Value.
                ' Compare against DBNull.Value or use IsNull before casting.
                Return F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.IDOrdine)
            End Get
            Set(ByVal Value As Object)
                ' Assigning DBNull.Value here has the same effect as SetNull.IDOrdine. Other
                ' objects are converted to the column type by the row, or rejected with
                ' ArgumentException.
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.IDOrdine) = Value
            End Set
        End Property

        Public Overridable Property IDMacroOrdine() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.IDMacroOrdine)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.IDMacroOrdine) = Value
            End Set
        End Property

        Public Overridable Property IDSubitem1() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.IDSubitem1)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.IDSubitem1) = Value
            End Set
        End Property

        Public Overridable Property IDSubitem2() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.IDSubitem2)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.IDSubitem2) = Value
            End Set
        End Property

        Public Overridable Property Descrizione() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.Descrizione)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.Descrizione) = Value
            End Set
        End Property

        Public Overridable Property ValoreOrdine() As Object
            Get
                ' Unlike TypedItems.ValoreOrdine, no conversion to Double happens, so the object
                ' keeps whatever type the column stores.
                Return F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.ValoreOrdine)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.ValoreOrdine) = Value
            End Set
        End Property

        Public Overridable Property ValoreVariante() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.ValoreVariante)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.ValoreVariante) = Value
            End Set
        End Property

        Public Overridable Property ValoreScorporo() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.ValoreScorporo)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.ValoreScorporo) = Value
            End Set
        End Property

        Public Overridable Property SALPrecedente() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.SALPrecedente)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.SALPrecedente) = Value
            End Set
        End Property

        Public Overridable Property RitAccPrecedente() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.RitAccPrecedente)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.RitAccPrecedente) = Value
            End Set
        End Property

        Public Overridable Property PenalePrecedente() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.PenalePrecedente)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.PenalePrecedente) = Value
            End Set
        End Property

        Public Overridable Property MesiRitardo() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.MesiRitardo)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.MesiRitardo) = Value
            End Set
        End Property

        Public Overridable Property Critica() As Object
            Get
                ' Returns a boxed Boolean or DBNull.Value, keeping the third state that the typed
                ' Critica property loses.
                Return F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.Critica)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.Critica) = Value
            End Set
        End Property

        Public Overridable Property IDItem() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.IDItem)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.IDItem) = Value
            End Set
        End Property

        Public Overridable Property DescrizioneItem() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.DescrizioneItem)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.DescrizioneItem) = Value
            End Set
        End Property

        Public Overridable Property DescrizioneSubitem1() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.DescrizioneSubitem1)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.DescrizioneSubitem1) = Value
            End Set
        End Property

        Public Overridable Property DescrizioneSubitem2() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.DescrizioneSubitem2)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.DescrizioneSubitem2) = Value
            End Set
        End Property

        Public Overridable Property Distribuito() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.Distribuito)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.Distribuito) = Value
            End Set
        End Property

        Public Overridable Property SAL() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.SAL)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.SAL) = Value
            End Set
        End Property

        Public Overridable Property Acconto() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.Acconto)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.Acconto) = Value
            End Set
        End Property

        Public Overridable Property Fornitore() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.Fornitore)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.Fornitore) = Value
            End Set
        End Property

        Public Overridable Property DataOrdine() As Object
            Get
                ' Returns a boxed Date or DBNull.Value. Reading it never raises for an empty cell,
                ' unlike the typed getter after conversion.
                Return F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.DataOrdine)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.DataOrdine) = Value
            End Set
        End Property

        Public Overridable Property NumeroOrdine() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.NumeroOrdine)
            End Get
            Set(ByVal Value As Object)
                ' Last untyped setter. Like the others it writes through the TypedColumns
                ' DataColumn, so after a write the IsNull, typed and untyped views all see the
                ' same value.
                F_Record.Item(CType(F_Record.Table, OrdineTable).TypedColumns.NumeroOrdine) = Value
            End Set
        End Property


    End Class

#End Region

End Class
