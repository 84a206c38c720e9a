''' <summary>
''' Wraps one row of the error-log table so that callers reach each column through four helper
''' objects instead of indexing the DataRow directly. InizializzaOggetti creates the helpers, all
''' bound to this same row, and stores them in inherited fields; the four read-only properties cast
''' those fields back to their concrete types. TypedItems converts field values to .NET types,
''' NoTypedItems passes raw objects including DBNull, IsNull tests a field for DBNull, and SetNull
''' clears a field. Every helper except IsNull finds its columns through the owning
''' FrameworkErrorLogTable's TypedColumns, so the row must belong to a table of that type.
''' </summary>
Public Class FrameworkErrorLogTypedRow
    Inherits Framework.Data.clsDataRow

    ''' <summary>
    ''' The constructor is Friend, so only code in this assembly can call it. In ADO.NET a
    ''' DataRowBuilder is supplied by the owning DataTable when it creates a row, so rows of this
    ''' type come from the table rather than from a direct New.
    ''' </summary>
    Friend Sub New(ByVal builder As System.Data.DataRowBuilder)
        MyBase.New(builder)
    End Sub

    ''' <summary>
    ''' Returns the helper that InizializzaOggetti stored. The CType succeeds only while that method
    ''' stores a FrameworkErrorLogTypedRowItems; an override that stores another type makes this
    ''' getter throw InvalidCastException. While the field is still Nothing, the getter returns
    ''' Nothing.
    ''' </summary>
    Public Overridable ReadOnly Property TypedItems() As FrameworkErrorLogTypedRowItems
        Get
            Return CType(F_TypedRow, FrameworkErrorLogTypedRowItems)
        End Get
    End Property

    ''' <summary>
    ''' Follows the same cast pattern over F_NoTypedRow. This is the accessor to use when DBNull
    ''' must be read or written as a value rather than converted.
    ''' </summary>
    Public Overridable ReadOnly Property NoTypedItems() As FrameworkErrorLogNoTypedRowItems
        Get
            Return CType(F_NoTypedRow, FrameworkErrorLogNoTypedRowItems)
        End Get
    End Property

    ''' <summary>
    ''' Casts F_IsNullItem. Its checks are functions that only read the row, so they are called as
    ''' row.IsNull.Message() and leave the row unchanged.
    ''' </summary>
    Public Overridable ReadOnly Property IsNull() As FrameworkErrorLogIsNull
        Get
            Return CType(F_IsNullItem, FrameworkErrorLogIsNull)
        End Get
    End Property

    ''' <summary>
    ''' Casts F_SetNullItem. Unlike IsNull, just reading one of its properties changes the row, for
    ''' example Dim cleared = row.SetNull.Message.
    ''' </summary>
    Public Overridable ReadOnly Property SetNull() As FrameworkErrorLogSetNull
        Get
            Return CType(F_SetNullItem, FrameworkErrorLogSetNull)
        End Get
    End Property


    ''' <summary>
    ''' Creates the four helpers and passes Me, so each one reads and writes this row. The property
    ''' getters above depend on every field receiving exactly these types. An override must
    ''' therefore store these types, or subclasses of them, in the same fields.
    ''' </summary>
    Protected Overrides Sub InizializzaOggetti()
        F_TypedRow = New FrameworkErrorLogTypedRowItems(Me)
        F_NoTypedRow = New FrameworkErrorLogNoTypedRowItems(Me)
        F_IsNullItem = New FrameworkErrorLogIsNull(Me)
        F_SetNullItem = New FrameworkErrorLogSetNull(Me)
    End Sub

    ''' <summary>
    ''' Read-only DBNull checks, one function per field. Unlike the other helpers, this one indexes
    ''' F_Record by the column name as a string. If a name here stops matching the table, the
    ''' DataRow raises an ArgumentException at run time rather than the code failing to compile.
    ''' IDFrameworkErrorLog and DateTime have no check in this helper.
    ''' </summary>
    Public Class FrameworkErrorLogIsNull
        Inherits Framework.Data.DataRowIsNullItem

        ''' <summary>
        ''' Binds the helper to one row; InizializzaOggetti passes the owning typed row.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        ''' <summary>
        ''' Passes no row to the base class, so the checks below can only work if F_Record is set by
        ''' other means before they are called.
        ''' </summary>
        Friend Sub New()
        End Sub

        'UserName
        Public Overridable Function UserName() As Boolean
            ' IsDBNull is True only for DBNull.Value. An empty string stored in the field counts
            ' as not null.
            Return IsDBNull(F_Record("UserName"))
        End Function

        'IP
        Public Overridable Function IP() As Boolean
            Return IsDBNull(F_Record("IP"))
        End Function

        'RequestForm
        Public Overridable Function RequestForm() As Boolean
            Return IsDBNull(F_Record("RequestForm"))
        End Function

        'QueryString
        Public Overridable Function QueryString() As Boolean
            Return IsDBNull(F_Record("QueryString"))
        End Function

        'Message
        Public Overridable Function Message() As Boolean
            Return IsDBNull(F_Record("Message"))
        End Function

        'Source
        Public Overridable Function Source() As Boolean
            Return IsDBNull(F_Record("Source"))
        End Function

        'StackTrace
        Public Overridable Function StackTrace() As Boolean
            Return IsDBNull(F_Record("StackTrace"))
        End Function

        'DataSetXML
        Public Overridable Function DataSetXML() As Boolean
            Return IsDBNull(F_Record("DataSetXML"))
        End Function

        'SQLLineNumber
        Public Overridable Function SQLLineNumber() As Boolean
            ' The typed SQLLineNumber property returns an Integer, which cannot express a missing
            ' value, so this check is what tells a stored 0 apart from no line number at all.
            Return IsDBNull(F_Record("SQLLineNumber"))
        End Function

        'SQLErrorNumber
        Public Overridable Function SQLErrorNumber() As Boolean
            ' Serves the same purpose for the Integer SQLErrorNumber: it separates an absent error
            ' number from a stored 0.
            Return IsDBNull(F_Record("SQLErrorNumber"))
        End Function

        'SQLProcedure
        Public Overridable Function SQLProcedure() As Boolean
            Return IsDBNull(F_Record("SQLProcedure"))
        End Function

        'SQLState
        Public Overridable Function SQLState() As Boolean
            ' TypedItems exposes SQLState as a Byte, so this check is the only way through the
            ' helpers to tell a missing state from state 0.
            Return IsDBNull(F_Record("SQLState"))
        End Function

        'SQLServer
        Public Overridable Function SQLServer() As Boolean
            Return IsDBNull(F_Record("SQLServer"))
        End Function

        'SQLErrors
        Public Overridable Function SQLErrors() As Boolean
            Return IsDBNull(F_Record("SQLErrors"))
        End Function

        'SQLParameters
        Public Overridable Function SQLParameters() As Boolean
            Return IsDBNull(F_Record("SQLParameters"))
        End Function

        'UserAgent
        Public Overridable Function UserAgent() As Boolean
            Return IsDBNull(F_Record("UserAgent"))
        End Function

        'Referrer
        Public Overridable Function Referrer() As Boolean
            ' Every check follows the same by-name pattern, so a column added to the table can
            ' only be tested here once a matching function exists.
            Return IsDBNull(F_Record("Referrer"))
        End Function

    End Class

    ''' <summary>
    ''' Helper bound to the same row as the other helpers. Each property writes DBNull.Value to the
    ''' matching field, found through FrameworkErrorLogTable.TypedColumns, and returns True once it is empty.
    ''' </summary>
    Public Class FrameworkErrorLogSetNull
        Inherits Framework.Data.DataRowSetNullItem

        ''' <summary>
        ''' Binds the helper to the row whose fields its properties clear.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        ''' <summary>
        ''' Passes no row to the base class, so the properties below need F_Record to be assigned by
        ''' other means before they are read.
        ''' </summary>
        Friend Sub New()
        End Sub

        'UserName
        Public Overridable ReadOnly Property UserName() As Boolean
            Get
                ' The write goes through the DataRow indexer. A row that was Unchanged becomes
                ' Modified, a column with AllowDBNull set to False throws NoNullAllowedException,
                ' and the column-changing events fire, all before the check on the next line runs.
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.UserName) = DBNull.Value
                ' Reads the field back after the write, so True confirms that the null was kept.
                ' Only a ColumnChanging handler that replaces the proposed value could make the
                ' result False.
                Return IsDBNull(F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.UserName))
            End Get
        End Property

        'IP
        Public Overridable ReadOnly Property IP() As Boolean
            Get
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.IP) = DBNull.Value
                Return IsDBNull(F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.IP))
            End Get
        End Property

        'RequestForm
        Public Overridable ReadOnly Property RequestForm() As Boolean
            Get
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.RequestForm) = DBNull.Value
                ' Clearing RequestForm here has the same effect as assigning DBNull.Value through
                ' NoTypedItems.RequestForm, with the read-back check added.
                Return IsDBNull(F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.RequestForm))
            End Get
        End Property

        'QueryString
        Public Overridable ReadOnly Property QueryString() As Boolean
            Get
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.QueryString) = DBNull.Value
                Return IsDBNull(F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.QueryString))
            End Get
        End Property

        'Message
        Public Overridable ReadOnly Property Message() As Boolean
            Get
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.Message) = DBNull.Value
                Return IsDBNull(F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.Message))
            End Get
        End Property

        'Source
        Public Overridable ReadOnly Property Source() As Boolean
            Get
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.Source) = DBNull.Value
                Return IsDBNull(F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.Source))
            End Get
        End Property

        'StackTrace
        Public Overridable ReadOnly Property StackTrace() As Boolean
            Get
                ' Because the write sits in a getter, any evaluation of this property clears
                ' StackTrace, even one made only to inspect the Boolean, such as a debugger watch.
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.StackTrace) = DBNull.Value
                Return IsDBNull(F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.StackTrace))
            End Get
        End Property

        'DataSetXML
        Public Overridable ReadOnly Property DataSetXML() As Boolean
            Get
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.DataSetXML) = DBNull.Value
                Return IsDBNull(F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.DataSetXML))
            End Get
        End Property

        'SQLLineNumber
        Public Overridable ReadOnly Property SQLLineNumber() As Boolean
            Get
                ' After this runs, IsNull.SQLLineNumber returns True, which is the state that
                ' callers test before they rely on TypedItems.SQLLineNumber.
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLLineNumber) = DBNull.Value
                Return IsDBNull(F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLLineNumber))
            End Get
        End Property

        'SQLErrorNumber
        Public Overridable ReadOnly Property SQLErrorNumber() As Boolean
            Get
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLErrorNumber) = DBNull.Value
                Return IsDBNull(F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLErrorNumber))
            End Get
        End Property

        'SQLProcedure
        Public Overridable ReadOnly Property SQLProcedure() As Boolean
            Get
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLProcedure) = DBNull.Value
                Return IsDBNull(F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLProcedure))
            End Get
        End Property

        'SQLState
        Public Overridable ReadOnly Property SQLState() As Boolean
            Get
                ' Clears the Byte-typed SQLState field. Afterwards the field holds DBNull rather
                ' than any value from 0 to 255.
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLState) = DBNull.Value
                Return IsDBNull(F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLState))
            End Get
        End Property

        'SQLServer
        Public Overridable ReadOnly Property SQLServer() As Boolean
            Get
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLServer) = DBNull.Value
                Return IsDBNull(F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLServer))
            End Get
        End Property

        'SQLErrors
        Public Overridable ReadOnly Property SQLErrors() As Boolean
            Get
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLErrors) = DBNull.Value
                Return IsDBNull(F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLErrors))
            End Get
        End Property

        'SQLParameters
        Public Overridable ReadOnly Property SQLParameters() As Boolean
            Get
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLParameters) = DBNull.Value
                Return IsDBNull(F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLParameters))
            End Get
        End Property

        'UserAgent
        Public Overridable ReadOnly Property UserAgent() As Boolean
            Get
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.UserAgent) = DBNull.Value
                Return IsDBNull(F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.UserAgent))
            End Get
        End Property

        'Referrer
        Public Overridable ReadOnly Property Referrer() As Boolean
            Get
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.Referrer) = DBNull.Value
                ' The same write-then-verify pattern as every other property in this helper; the
                ' Boolean result reflects what the row holds after the write.
                Return IsDBNull(F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.Referrer))
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Typed view of the fields. Each getter passes the column to the inherited
    ''' RestituisciValoreCampo, with Nothing as the second argument, and converts the result with
    ''' CInt, CDate, CStr or CByte. Each setter writes the typed value straight into the row. The
    ''' Integer, Date and Byte results cannot express a missing value, so the matching IsNull check
    ''' is what distinguishes one.
    ''' </summary>
    Public Class FrameworkErrorLogTypedRowItems
        Inherits Framework.Data.clsDataRowTypedItems

        ''' <summary>
        ''' Binds the helper to the row it reads and writes; InizializzaOggetti passes the owning
        ''' typed row.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        ''' <summary>
        ''' Passes no row to the base class, so the properties below need F_Record to be set by
        ''' other means first.
        ''' </summary>
        Friend Sub New()
        End Sub

        'IDFrameworkErrorLog
        Public Overridable ReadOnly Property IDFrameworkErrorLog() As Integer
            Get
                ' There is no setter, so the identifier cannot be written through this helper, and
                ' NoTypedItems offers only a getter for it as well.
                Return CInt(RestituisciValoreCampo(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.IDFrameworkErrorLog, Nothing))
            End Get
        End Property

        'DateTime
        Public Overridable Property DateTime() As System.DateTime
            Get
                ' CDate of Nothing yields DateTime.MinValue, so whenever RestituisciValoreCampo
                ' returns Nothing for this field, the getter produces DateTime.MinValue rather
                ' than failing.
                Return CDate(RestituisciValoreCampo(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.DateTime, Nothing))
            End Get
            Set(ByVal Value As System.DateTime)
                ' The value is boxed into the row and the DataRow converts it to the column's
                ' type; a value the column cannot store raises an ArgumentException there.
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.DateTime) = Value
            End Set
        End Property

        'UserName
        Public Overridable Property UserName() As String
            Get
                ' CStr of Nothing is Nothing, so a string field can come back as Nothing rather
                ' than as an empty string, depending on what RestituisciValoreCampo returns.
                ' ExtensionMethods.GetValueOrDefault can map that Nothing to a default value.
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.UserName, Nothing))
            End Get
            Set(ByVal Value As String)
                ' A Nothing argument is handed to the DataRow indexer as is; SetNull.UserName
                ' stores DBNull.Value explicitly instead.
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.UserName) = Value
            End Set
        End Property

        'IP
        Public Overridable Property IP() As String
            Get
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.IP, Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.IP) = Value
            End Set
        End Property

        'RequestForm
        Public Overridable Property RequestForm() As String
            Get
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.RequestForm, Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.RequestForm) = Value
            End Set
        End Property

        'QueryString
        Public Overridable Property QueryString() As String
            Get
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.QueryString, Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.QueryString) = Value
            End Set
        End Property

        'Message
        Public Overridable Property Message() As String
            Get
                ' Message is read with the same CStr conversion as the other text fields, so the
                ' Nothing case described for UserName applies here too.
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.Message, Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.Message) = Value
            End Set
        End Property

        'Source
        Public Overridable Property Source() As String
            Get
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.Source, Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.Source) = Value
            End Set
        End Property

        'StackTrace
        Public Overridable Property StackTrace() As String
            Get
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.StackTrace, Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.StackTrace) = Value
            End Set
        End Property

        'DataSetXML
        Public Overridable Property DataSetXML() As String
            Get
                ' The XML text is stored and returned as a plain string; nothing here parses or
                ' validates it.
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.DataSetXML, Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.DataSetXML) = Value
            End Set
        End Property

        'SQLLineNumber
        Public Overridable Property SQLLineNumber() As Integer
            Get
                ' CInt of Nothing is 0, so a missing line number can read as 0.
                ' IsNull.SQLLineNumber separates the two cases.
                Return CInt(RestituisciValoreCampo(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLLineNumber, Nothing))
            End Get
            Set(ByVal Value As Integer)
                ' The Integer is boxed and stored, so writing 0 records a real 0 rather than an
                ' absent value.
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLLineNumber) = Value
            End Set
        End Property

        'SQLErrorNumber
        Public Overridable Property SQLErrorNumber() As Integer
            Get
                ' Uses the same CInt conversion as SQLLineNumber, so the same ambiguity between 0
                ' and a missing value applies.
                Return CInt(RestituisciValoreCampo(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLErrorNumber, Nothing))
            End Get
            Set(ByVal Value As Integer)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLErrorNumber) = Value
            End Set
        End Property

        'SQLProcedure
        Public Overridable Property SQLProcedure() As String
            Get
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLProcedure, Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLProcedure) = Value
            End Set
        End Property

        'SQLState
        Public Overridable Property SQLState() As Byte
            Get
                ' CByte limits the result to the range 0 through 255. A stored value of 300, for
                ' example, makes CByte throw OverflowException rather than wrap around.
                Return CByte(RestituisciValoreCampo(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLState, Nothing))
            End Get
            Set(ByVal Value As Byte)
                ' The Byte parameter already limits what callers can write through this setter to
                ' 0 through 255; the DataRow then converts the value to the column type.
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLState) = Value
            End Set
        End Property

        'SQLServer
        Public Overridable Property SQLServer() As String
            Get
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLServer, Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLServer) = Value
            End Set
        End Property

        'SQLErrors
        Public Overridable Property SQLErrors() As String
            Get
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLErrors, Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLErrors) = Value
            End Set
        End Property

        'SQLParameters
        Public Overridable Property SQLParameters() As String
            Get
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLParameters, Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLParameters) = Value
            End Set
        End Property

        'UserAgent
        Public Overridable Property UserAgent() As String
            Get
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.UserAgent, Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.UserAgent) = Value
            End Set
        End Property

        'Referrer
        Public Overridable Property Referrer() As String
            Get
                ' This is the last typed field, and it is handled with the same CStr read and
                ' direct write as the other strings.
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.Referrer, Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.Referrer) = Value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Untyped view of the same fields. Getters return exactly what the DataRow holds, DBNull.Value
    ''' included, with no conversion. Setters accept any object and leave type checking to the
    ''' DataRow's conversion into the column type. This is the path for copying raw values between
    ''' rows, or for writing DBNull without the read-back done by SetNull.
    ''' </summary>
    Public Class FrameworkErrorLogNoTypedRowItems
        Inherits Framework.Data.clsDataRowItems

        ''' <summary>
        ''' Binds the helper to the row it reads and writes; InizializzaOggetti passes the owning
        ''' typed row.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        ''' <summary>
        ''' Passes no row to the base class, so F_Record must be set by other means before any
        ''' property is used.
        ''' </summary>
        Friend Sub New()
        End Sub

        'IDFrameworkErrorLog
        Public Overridable ReadOnly Property IDFrameworkErrorLog() As Object
            Get
                ' Returns the identifier as a boxed object that callers unbox themselves; it comes
                ' back as DBNull.Value when the field has no value.
                Return F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.IDFrameworkErrorLog)
            End Get
        End Property

        'DateTime
        Public Overridable Property [DateTime]() As Object
            Get
                ' The square brackets only escape the identifier. The property reads the same
                ' column as TypedItems.DateTime, without CDate.
                Return F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.DateTime)
            End Get
            Set(ByVal Value As Object)
                ' Accepts a DateTime or any value the column can convert, including DBNull.Value
                ' to clear the field; an object the column cannot convert raises ArgumentException
                ' from the DataRow.
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.DateTime) = Value
            End Set
        End Property

        'UserName
        Public Overridable Property UserName() As Object
            Get
                Return F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.UserName)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.UserName) = Value
            End Set
        End Property

        'IP
        Public Overridable Property IP() As Object
            Get
                Return F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.IP)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.IP) = Value
            End Set
        End Property

        'RequestForm
        Public Overridable Property RequestForm() As Object
            Get
                Return F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.RequestForm)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.RequestForm) = Value
            End Set
        End Property

        'QueryString
        Public Overridable Property QueryString() As Object
            Get
                Return F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.QueryString)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.QueryString) = Value
            End Set
        End Property

        'Message
        Public Overridable Property Message() As Object
            Get
                Return F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.Message)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.Message) = Value
            End Set
        End Property

        'Source
        Public Overridable Property Source() As Object
            Get
                Return F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.Source)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.Source) = Value
            End Set
        End Property

        'StackTrace
        Public Overridable Property StackTrace() As Object
            Get
                Return F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.StackTrace)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.StackTrace) = Value
            End Set
        End Property

        'DataSetXML
        Public Overridable Property DataSetXML() As Object
            Get
                Return F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.DataSetXML)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.DataSetXML) = Value
            End Set
        End Property

        'SQLLineNumber
        Public Overridable Property SQLLineNumber() As Object
            Get
                ' Returns the raw value, so a DBNull here is visible directly instead of passing
                ' through CInt.
                Return F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLLineNumber)
            End Get
            Set(ByVal Value As Object)
                ' Assigning DBNull.Value here has the same effect on the row as
                ' SetNull.SQLLineNumber, without the read-back check.
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLLineNumber) = Value
            End Set
        End Property

        'SQLErrorNumber
        Public Overridable Property SQLErrorNumber() As Object
            Get
                Return F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLErrorNumber)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLErrorNumber) = Value
            End Set
        End Property

        'SQLProcedure
        Public Overridable Property SQLProcedure() As Object
            Get
                Return F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLProcedure)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLProcedure) = Value
            End Set
        End Property

        'SQLState
        Public Overridable Property SQLState() As Object
            Get
                ' Returns whatever the column stores, so a value outside the Byte range, which
                ' would make TypedItems.SQLState throw, can still be read here.
                Return F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLState)
            End Get
            Set(ByVal Value As Object)
                ' Unlike the typed setter, this accepts any object, so values above 255 can be
                ' written if the column type allows them.
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLState) = Value
            End Set
        End Property

        'SQLServer
        Public Overridable Property SQLServer() As Object
            Get
                Return F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLServer)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLServer) = Value
            End Set
        End Property

        'SQLErrors
        Public Overridable Property SQLErrors() As Object
            Get
                Return F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLErrors)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLErrors) = Value
            End Set
        End Property

        'SQLParameters
        Public Overridable Property SQLParameters() As Object
            Get
                Return F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLParameters)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.SQLParameters) = Value
            End Set
        End Property

        'UserAgent
        Public Overridable Property UserAgent() As Object
            Get
                Return F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.UserAgent)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.UserAgent) = Value
            End Set
        End Property

        'Referrer
        Public Overridable Property Referrer() As Object
            Get
                Return F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.Referrer)
            End Get
            Set(ByVal Value As Object)
                ' As with the other untyped setters, no conversion happens here; the DataRow
                ' decides whether the object fits the column.
                F_Record(CType(F_Record.Table, FrameworkErrorLogTable).TypedColumns.Referrer) = Value
            End Set
        End Property

    End Class

End Class
