Imports Framework.Data

''' <summary>
''' Typed row for one record of ViewReportCertificatoTable. Its columns are reached through four
''' helper objects. TypedItems gives typed values and NoTypedItems gives raw Object values.
''' IsNull tests a column for DBNull and SetNull stores DBNull. All four wrap this same DataRow,
''' so a write through one is seen by the others.
''' </summary>
Public Class ViewReportCertificatoTypedRow

    Inherits clsDataRow

    ''' <summary>
    ''' A DataRowBuilder cannot be created by outside code, so rows of this type come from the
    ''' owning table (NewRow, Rows.Add, fills). Friend keeps that path inside this assembly.
    ''' </summary>
    Friend Sub New(ByVal builder As DataRowBuilder)
        ' The builder is only passed on to the base class. The helper fields the four properties
        ' return are usable only after InizializzaOggetti has filled them.
        MyBase.New(builder)
    End Sub

#Region "Metodi di accesso"

    ''' <summary>
    ''' Typed view of the columns. Getters return CLR values instead of DBNull, so use IsNull
    ''' first when a missing value has to be told apart from a real one.
    ''' </summary>
    Public Overridable ReadOnly Property TypedItems() As ViewReportCertificatoTypedRowItems
        Get
            ' Returns the object that InizializzaOggetti stored, not a new one per call. Two reads
            ' give the same instance, and both stay bound to this row.
            Return Me.F_TypedRow
        End Get
    End Property

    ''' <summary>
    ''' Untyped view of the columns. Values come back exactly as the DataRow holds them,
    ''' DBNull.Value included, so callers must handle DBNull themselves.
    ''' </summary>
    Public Overridable ReadOnly Property NoTypedItems() As ViewReportCertificatoNoTypedRowItems
        Get
            ' Values read through this helper are Objects. In VB, comparing two of them with = is
            ' resolved at run time rather than at compile time.
            Return Me.F_NoTypedRow
        End Get
    End Property

    ''' <summary>
    ''' Null tests per column. Each one reads the current value of this row.
    ''' </summary>
    Public Overridable ReadOnly Property IsNull() As ViewReportCertificatoIsNull
        Get
            ' Each test reads the row's Default version. Inside BeginEdit it therefore sees a
            ' value that was just proposed, not the original one.
            Return Me.F_IsNullItem
        End Get
    End Property

    ''' <summary>
    ''' Per-column writers of DBNull.Value. This is the way to clear a column, since the typed
    ''' setters take value types for most columns.
    ''' </summary>
    Public Overridable ReadOnly Property SetNull() As ViewReportCertificatoSetNull
        Get
            ' A column cleared here can be restored by the row's CancelEdit or RejectChanges,
            ' because SetNull writes through DataRow.Item like any other write.
            Return Me.F_SetNullItem
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Builds the four helpers, each bound to this row (Me). The four properties above return
    ''' these fields, so the helpers exist only once this override has run. Adding a column
    ''' means adding a member to each helper class, but nothing here changes.
    ''' </summary>
    Protected Overrides Sub InizializzaOggetti()
        ' Each helper receives only Me, so none of the four depends on another. What ties them
        ' together is that all four point at this one DataRow.
        Me.F_TypedRow = New ViewReportCertificatoTypedRowItems(Me)
        Me.F_NoTypedRow = New ViewReportCertificatoNoTypedRowItems(Me)
        Me.F_IsNullItem = New ViewReportCertificatoIsNull(Me)
        ' If this override ran again it would replace the four instances. Callers holding the old
        ' ones would still write to this same row, since each was bound to Me.
        Me.F_SetNullItem = New ViewReportCertificatoSetNull(Me)
    End Sub

    ''' <summary>
    ''' Typed accessors. Every member finds its column through the row's Table cast to
    ''' ViewReportCertificatoTable and its TypedColumns. The row must belong to a table of that
    ''' type. Otherwise DirectCast throws InvalidCastException on first access, not at
    ''' construction.
    ''' </summary>
    Public Class ViewReportCertificatoTypedRowItems
        Inherits clsDataRowTypedItems

        ''' <summary>
        ''' dtrwRecord becomes F_Record, which every member casts back to DataRow.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As DataRow)
            ' Friend means only code in this assembly, such as InizializzaOggetti, can bind this
            ' helper to a row.
            MyBase.New(dtrwRecord)
        End Sub

        ''' <summary>
        ''' Without a row, F_Record must refer to a DataRow of a ViewReportCertificatoTable
        ''' before any property is used, because each member dereferences it.
        ''' </summary>
        Friend Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' The getters all follow one pattern. The value goes through RestituisciValoreCampo
        ''' with Nothing as the second argument and then through CType. If that call yields
        ''' Nothing, CType gives the type's default. That is 0 for numbers, False for Boolean,
        ''' DateTime.MinValue for Date and Nothing for String. So a null ID can read as 0.
        ''' </summary>
        Public Overridable Property IDCertificato() As Integer
            Get
                ' CType from Object converts at run time. A value stored as Long or Decimal still
                ' reads as Integer when it fits, but 3000000000 throws OverflowException because
                ' Integer stops at 2147483647.
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.IDCertificato, Nothing), Integer)
            End Get
            Set(ByVal value As Integer)
                ' The setters write straight into DataRow.Item. That raises the table's
                ' ColumnChanging and ColumnChanged events and marks an unchanged row as
                ' Modified. A value the column's DataType cannot hold makes DataRow throw
                ' ArgumentException.
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.IDCertificato) = value
            End Set
        End Property

        ''' <summary>
        ''' Every get and set repeats the Table cast and the TypedColumns lookup. Nothing about the
        ''' column is cached in this helper, so each access works from the row as it is now.
        ''' </summary>
        Public Overridable Property Intestazione() As String
            Get
                ' CType to String turns any non-string value into text. A number that reached this
                ' column would come back as its string form, for example 12 as "12", rather than
                ' fail.
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Intestazione, Nothing), String)
            End Get
            Set(ByVal value As String)
                ' If the table sets a MaxLength on this column, a longer String makes DataRow
                ' throw ArgumentException.
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Intestazione) = value
            End Set
        End Property

        Public Overridable Property Cantiere() As String
            Get
                ' IsDBNull is False for an empty string. Only IsNull.Cantiere tells a blank site
                ' name apart from a missing one.
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Cantiere, Nothing), String)
            End Get
            Set(ByVal value As String)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Cantiere) = value
            End Set
        End Property

        Public Overridable Property NumeroOrdine() As String
            Get
                ' NumeroOrdine is text even though it holds an order number, so ordering by it is
                ' textual. Under ordinal string comparison "10" sorts before "9".
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.NumeroOrdine, Nothing), String)
            End Get
            Set(ByVal value As String)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.NumeroOrdine) = value
            End Set
        End Property

        ''' <summary>
        ''' If the stored value is null, this Date can come back as DateTime.MinValue. Check
        ''' IsNull.DataOrdine before printing or comparing it.
        ''' </summary>
        Public Overridable Property DataOrdine() As Date
            Get
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.DataOrdine, Nothing), Date)
            End Get
            Set(ByVal value As Date)
                ' Writing back a value read through the getter stores it as a real value. A column
                ' that read as DateTime.MinValue because it was null would stop being null, so use
                ' SetNull.DataOrdine to keep it empty.
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.DataOrdine) = value
            End Set
        End Property

        Public Overridable Property Fornitore() As String
            Get
                ' The text comes back exactly as stored. Any trimming or case folding is left to
                ' the caller.
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Fornitore, Nothing), String)
            End Get
            Set(ByVal value As String)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Fornitore) = value
            End Set
        End Property

        ''' <summary>
        ''' CType to Short throws OverflowException if the stored number is outside -32768 to
        ''' 32767.
        ''' </summary>
        Public Overridable Property MesiPagamento() As Short
            Get
                ' A Double stored here is rounded half to even before the range check. So 2.5
                ' reads as 2, while 32767.6 rounds to 32768 and overflows.
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.MesiPagamento, Nothing), Short)
            End Get
            Set(ByVal value As Short)
                ' The Short parameter keeps typed writes within -32768 to 32767 before DataRow
                ' sees them. If the column's DataType is wider, larger values can still arrive
                ' through NoTypedItems.MesiPagamento.
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.MesiPagamento) = value
            End Set
        End Property

        ''' <summary>
        ''' The amount columns read as Double. A null amount can read as 0, so a missing figure
        ''' adds nothing to a sum and only IsNull.Acconto can tell it apart from a real zero.
        ''' </summary>
        Public Overridable Property Acconto() As Double
            Get
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Acconto, Nothing), Double)
            End Get
            Set(ByVal value As Double)
                ' Writing 0 is not the same as SetNull.Acconto. Afterwards IsNull.Acconto is
                ' False, even though the typed getter may read 0 in both cases.
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Acconto) = value
            End Set
        End Property

        ''' <summary>
        ''' CType from a boxed Double to Integer rounds half to even. If this column stores
        ''' fractions, 2.5 reads as 2 and 3.5 as 4.
        ''' </summary>
        Public Overridable Property Garanzia() As Integer
            Get
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Garanzia, Nothing), Integer)
            End Get
            Set(ByVal value As Integer)
                ' This setter stores whole numbers only. A fraction already in the column is lost
                ' once a value read through this getter is written back.
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Garanzia) = value
            End Set
        End Property

        Public Overridable Property TotaleOrdine() As Double
            Get
                ' Double cannot hold every decimal amount exactly, so 0.1 plus 0.2 sums to
                ' 0.30000000000000004. Round before comparing totals built from these columns.
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.TotaleOrdine, Nothing), Double)
            End Get
            Set(ByVal value As Double)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.TotaleOrdine) = value
            End Set
        End Property

        Public Overridable Property CodiceCommessa() As String
            Get
                ' The value is read from the row on every call. A change made through
                ' NoTypedItems.CodiceCommessa shows here at once.
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.CodiceCommessa, Nothing), String)
            End Get
            Set(ByVal value As String)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.CodiceCommessa) = value
            End Set
        End Property

        Public Overridable Property IDCP() As String
            Get
                ' IDCP is read as a String while CP is read as a Double. They are separate
                ' columns, and nothing here derives one from the other.
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.IDCP, Nothing), String)
            End Get
            Set(ByVal value As String)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.IDCP) = value
            End Set
        End Property

        ''' <summary>
        ''' The Previous/Current pairs are separate columns. Nothing here keeps them consistent
        ''' with each other or with the totals below. Each setter writes only its own column.
        ''' </summary>
        Public Overridable Property SomSALPrecedente() As Double
            Get
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SomSALPrecedente, Nothing), Double)
            End Get
            Set(ByVal value As Double)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SomSALPrecedente) = value
            End Set
        End Property

        Public Overridable Property SomRitAccPrecedente() As Double
            Get
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SomRitAccPrecedente, Nothing), Double)
            End Get
            Set(ByVal value As Double)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SomRitAccPrecedente) = value
            End Set
        End Property

        Public Overridable Property PenalePrecedente() As Double
            Get
                ' The penalty columns read like the other amounts. A null penalty can read as 0,
                ' which changes nothing when it is subtracted from a total.
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.PenalePrecedente, Nothing), Double)
            End Get
            Set(ByVal value As Double)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.PenalePrecedente) = value
            End Set
        End Property

        Public Overridable Property SomSALAttuale() As Double
            Get
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SomSALAttuale, Nothing), Double)
            End Get
            Set(ByVal value As Double)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SomSALAttuale) = value
            End Set
        End Property

        Public Overridable Property SomRitGaranzia() As Double
            Get
                ' This amount is a Double while Garanzia is an Integer. The two are read with
                ' different conversions, and only the Integer one rounds.
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SomRitGaranzia, Nothing), Double)
            End Get
            Set(ByVal value As Double)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SomRitGaranzia) = value
            End Set
        End Property

        Public Overridable Property SomRitAccAttuale() As Double
            Get
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SomRitAccAttuale, Nothing), Double)
            End Get
            Set(ByVal value As Double)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SomRitAccAttuale) = value
            End Set
        End Property

        Public Overridable Property PenaleAttuale() As Double
            Get
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.PenaleAttuale, Nothing), Double)
            End Get
            Set(ByVal value As Double)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.PenaleAttuale) = value
            End Set
        End Property

        ''' <summary>
        ''' There is no setter on either accessor. From this class the column can only be
        ''' written by SetNull.TotAttuale.
        ''' </summary>
        Public Overridable ReadOnly Property TotAttuale() As Double
            Get
                ' The missing setter is enforced at compile time. Assigning TypedItems.TotAttuale
                ' does not compile, rather than failing at run time.
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.TotAttuale, Nothing), Double)
            End Get
        End Property

        ''' <summary>
        ''' There is no setter on either accessor, as with TotAttuale. Only
        ''' SetNull.TotPrecedente writes it here.
        ''' </summary>
        Public Overridable ReadOnly Property TotPrecedente() As Double
            Get
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.TotPrecedente, Nothing), Double)
            End Get
        End Property

        Public Overridable Property SomDeprezzamento() As Double
            Get
                ' IsNull and SetNull spell this column "somDeprezzamento". It still matches
                ' through the case-insensitive name lookup, like the other som columns.
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SomDeprezzamento, Nothing), Double)
            End Get
            Set(ByVal value As Double)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SomDeprezzamento) = value
            End Set
        End Property

        Public Overridable Property Detrazioni() As Double
            Get
                ' Detrazioni holds the amount and NoteDetrazioni holds its text. Clearing or
                ' writing one leaves the other as it was.
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Detrazioni, Nothing), Double)
            End Get
            Set(ByVal value As Double)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Detrazioni) = value
            End Set
        End Property

        ''' <summary>
        ''' Read-only as well. SetNull.CP is the only writer of this column in this class.
        ''' </summary>
        Public Overridable ReadOnly Property CP() As Double
            Get
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.CP, Nothing), Double)
            End Get
        End Property

        Public Overridable Property Codice() As Integer
            Get
                ' A null Codice can read as 0, the same as a real code of 0. IsNull.Codice
                ' separates the two cases.
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Codice, Nothing), Integer)
            End Get
            Set(ByVal value As Integer)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Codice) = value
            End Set
        End Property

        Public Overridable Property IDprogetto() As Integer
            Get
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.IDprogetto, Nothing), Integer)
            End Get
            Set(ByVal value As Integer)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.IDprogetto) = value
            End Set
        End Property

        Public Overridable Property IDMacroOrdine() As Integer
            Get
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.IDMacroOrdine, Nothing), Integer)
            End Get
            Set(ByVal value As Integer)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.IDMacroOrdine) = value
            End Set
        End Property

        ''' <summary>
        ''' Same null rule as DataOrdine: a null can read as DateTime.MinValue.
        ''' </summary>
        Public Overridable Property Data() As Date
            Get
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Data, Nothing), Date)
            End Get
            Set(ByVal value As Date)
                ' Date keeps its time of day, so the value is stored with whatever time it
                ' carries. Take .Date first if only the day matters.
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Data) = value
            End Set
        End Property

        ''' <summary>
        ''' An Integer CType rounds half to even if the column holds a fraction. For example
        ''' 12.5 reads as 12 and 13.5 as 14.
        ''' </summary>
        Public Overridable Property Percentuale() As Integer
            Get
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Percentuale, Nothing), Integer)
            End Get
            Set(ByVal value As Integer)
                ' Only whole percentages can be written here. A value such as 12.5 has to go
                ' through NoTypedItems.Percentuale, if the column accepts fractions.
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Percentuale) = value
            End Set
        End Property

        ''' <summary>
        ''' A null flag can read as False. When null must not count as "not closed", test
        ''' IsNull.Chiuso first.
        ''' </summary>
        Public Overridable Property Chiuso() As Boolean
            Get
                ' CType from Object to Boolean converts numbers and text. A stored 0 reads False,
                ' any other number such as 1 or -1 reads True, and the strings "True" and "False"
                ' convert as written.
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Chiuso, Nothing), Boolean)
            End Get
            Set(ByVal value As Boolean)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Chiuso) = value
            End Set
        End Property

        Public Overridable Property Notes() As String
            Get
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Notes, Nothing), String)
            End Get
            Set(ByVal value As String)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Notes) = value
            End Set
        End Property

        Public Overridable Property Descrizione() As String
            Get
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Descrizione, Nothing), String)
            End Get
            Set(ByVal value As String)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Descrizione) = value
            End Set
        End Property

        Public Overridable Property NoteCP() As String
            Get
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.NoteCP, Nothing), String)
            End Get
            Set(ByVal value As String)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.NoteCP) = value
            End Set
        End Property

        Public Overridable Property Progetto() As String
            Get
                ' Progetto is text and IDprogetto is an Integer. They are separate columns read
                ' independently, so nothing here checks that they describe the same project.
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Progetto, Nothing), String)
            End Get
            Set(ByVal value As String)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Progetto) = value
            End Set
        End Property

        Public Overridable Property NoteDetrazioni() As String
            Get
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.NoteDetrazioni, Nothing), String)
            End Get
            Set(ByVal value As String)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.NoteDetrazioni) = value
            End Set
        End Property

        ''' <summary>
        ''' As with Chiuso, a null can read as False. IsNull.SvincoloGaranzia separates "not
        ''' set" from "not released".
        ''' </summary>
        Public Overridable Property SvincoloGaranzia() As Boolean
            Get
                Return CType(Me.RestituisciValoreCampo(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SvincoloGaranzia, Nothing), Boolean)
            End Get
            Set(ByVal value As Boolean)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SvincoloGaranzia) = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Untyped accessors. They use the same TypedColumns lookup as the typed ones, so the same
    ''' table-type rule applies. Values pass through with no conversion in either direction.
    ''' </summary>
    Public Class ViewReportCertificatoNoTypedRowItems
        Inherits clsDataRowItems

        ''' <summary>
        ''' Friend, as in the typed class, so a row gets this helper only through InizializzaOggetti
        ''' in this assembly.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' The getters all return DataRow.Item unchanged, so a null column gives DBNull.Value,
        ''' not Nothing.
        ''' </summary>
        Public Overridable Property IDCertificato() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.IDCertificato)
            End Get
            Set(ByVal value As Object)
                ' Any Object can be assigned, DBNull.Value included, which clears the column
                ' like SetNull does. A value DataRow cannot convert to the column's DataType
                ' throws ArgumentException.
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.IDCertificato) = value
            End Set
        End Property

        Public Overridable Property Intestazione() As Object
            Get
                ' The Object passes through unchanged, so CStr(NoTypedItems.Intestazione) throws
                ' InvalidCastException on a null column. Test IsDBNull or IsNull.Intestazione
                ' first.
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Intestazione)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Intestazione) = value
            End Set
        End Property

        Public Overridable Property Cantiere() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Cantiere)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Cantiere) = value
            End Set
        End Property

        Public Overridable Property NumeroOrdine() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.NumeroOrdine)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.NumeroOrdine) = value
            End Set
        End Property

        Public Overridable Property DataOrdine() As Object
            Get
                ' A null comes back as DBNull.Value rather than DateTime.MinValue. Use this
                ' accessor when a missing order date has to stay missing.
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.DataOrdine)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.DataOrdine) = value
            End Set
        End Property

        Public Overridable Property Fornitore() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Fornitore)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Fornitore) = value
            End Set
        End Property

        Public Overridable Property MesiPagamento() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.MesiPagamento)
            End Get
            Set(ByVal value As Object)
                ' DataRow converts the assigned Object to the column's DataType. For example, "12"
                ' stores as the number 12, while "abc" throws ArgumentException.
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.MesiPagamento) = value
            End Set
        End Property

        Public Overridable Property Acconto() As Object
            Get
                ' Summing these Objects needs a DBNull check for each value. The typed Acconto
                ' getter avoids that check but loses the difference between null and zero.
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Acconto)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Acconto) = value
            End Set
        End Property

        Public Overridable Property Garanzia() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Garanzia)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Garanzia) = value
            End Set
        End Property

        Public Overridable Property TotaleOrdine() As Object
            Get
                ' The total comes back as whatever numeric type the column holds, boxed.
                ' Arithmetic on it in VB is resolved at run time.
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.TotaleOrdine)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.TotaleOrdine) = value
            End Set
        End Property

        Public Overridable Property CodiceCommessa() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.CodiceCommessa)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.CodiceCommessa) = value
            End Set
        End Property

        Public Overridable Property IDCP() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.IDCP)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.IDCP) = value
            End Set
        End Property

        Public Overridable Property SomSALPrecedente() As Object
            Get
                ' The column comes from TypedColumns, not from a name string. So this accessor
                ' does not rely on the case-insensitive match that IsNull.SomSALPrecedente uses.
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SomSALPrecedente)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SomSALPrecedente) = value
            End Set
        End Property

        Public Overridable Property SomRitAccPrecedente() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SomRitAccPrecedente)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SomRitAccPrecedente) = value
            End Set
        End Property

        Public Overridable Property PenalePrecedente() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.PenalePrecedente)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.PenalePrecedente) = value
            End Set
        End Property

        Public Overridable Property SomSALAttuale() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SomSALAttuale)
            End Get
            Set(ByVal value As Object)
                ' Assigning DBNull.Value here has the same effect as SetNull.SomSALAttuale, but
                ' the column is reached through TypedColumns instead of by its name.
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SomSALAttuale) = value
            End Set
        End Property

        Public Overridable Property SomRitGaranzia() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SomRitGaranzia)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SomRitGaranzia) = value
            End Set
        End Property

        Public Overridable Property SomRitAccAttuale() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SomRitAccAttuale)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SomRitAccAttuale) = value
            End Set
        End Property

        Public Overridable Property PenaleAttuale() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.PenaleAttuale)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.PenaleAttuale) = value
            End Set
        End Property

        ''' <summary>
        ''' Read-only here too, matching the typed accessor.
        ''' </summary>
        Public Overridable ReadOnly Property TotAttuale() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.TotAttuale)
            End Get
        End Property

        ''' <summary>
        ''' Read-only, matching TotAttuale above.
        ''' </summary>
        Public Overridable ReadOnly Property TotPrecedente() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.TotPrecedente)
            End Get
        End Property

        Public Overridable Property SomDeprezzamento() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SomDeprezzamento)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SomDeprezzamento) = value
            End Set
        End Property

        Public Overridable Property Detrazioni() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Detrazioni)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Detrazioni) = value
            End Set
        End Property

        ''' <summary>
        ''' Read-only, matching the typed CP.
        ''' </summary>
        Public Overridable ReadOnly Property CP() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.CP)
            End Get
        End Property

        Public Overridable Property Codice() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Codice)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Codice) = value
            End Set
        End Property

        Public Overridable Property IDprogetto() As Object
            Get
                ' The key is returned exactly as stored. A null project stays DBNull.Value instead
                ' of the 0 that the typed getter can give.
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.IDprogetto)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.IDprogetto) = value
            End Set
        End Property

        Public Overridable Property IDMacroOrdine() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.IDMacroOrdine)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.IDMacroOrdine) = value
            End Set
        End Property

        Public Overridable Property Data() As Object
            Get
                ' Use this to copy Data between rows. Assigning this Object to another row keeps a
                ' null as null, which the typed Date property cannot do.
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Data)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Data) = value
            End Set
        End Property

        Public Overridable Property Percentuale() As Object
            Get
                ' A fractional percentage comes back unrounded here, so 12.5 stays 12.5.
                ' TypedItems.Percentuale turns the same value into 12.
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Percentuale)
            End Get
            Set(ByVal value As Object)
                ' This is the one accessor that can store a fractional percentage such as 12.5,
                ' provided the column's DataType allows it.
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Percentuale) = value
            End Set
        End Property

        Public Overridable Property Chiuso() As Object
            Get
                ' The result has three states: True, False or DBNull.Value. CBool on DBNull.Value
                ' throws InvalidCastException, so check it first.
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Chiuso)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Chiuso) = value
            End Set
        End Property

        Public Overridable Property Notes() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Notes)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Notes) = value
            End Set
        End Property

        Public Overridable Property Descrizione() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Descrizione)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Descrizione) = value
            End Set
        End Property

        Public Overridable Property NoteCP() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.NoteCP)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.NoteCP) = value
            End Set
        End Property

        Public Overridable Property Progetto() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Progetto)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.Progetto) = value
            End Set
        End Property

        Public Overridable Property NoteDetrazioni() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.NoteDetrazioni)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.NoteDetrazioni) = value
            End Set
        End Property

        Public Overridable Property SvincoloGaranzia() As Object
            Get
                Return CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SvincoloGaranzia)
            End Get
            Set(ByVal value As Object)
                CType(Me.F_Record, DataRow).Item(DirectCast(CType(Me.F_Record, DataRow).Table, ViewReportCertificatoTable).TypedColumns.SvincoloGaranzia) = value
            End Set
        End Property

    End Class

#Region "IsNull"

    ''' <summary>
    ''' Null tests. Unlike the accessors, these look up columns by name string, not through
    ''' TypedColumns. Renaming a column in the table needs these strings changed as well, or
    ''' DataRow throws ArgumentException for an unknown column.
    ''' </summary>
    Public Class ViewReportCertificatoIsNull
        Inherits DataRowIsNullItem

        ''' <summary>
        ''' Bound to a row the same way as the accessor classes. F_Record must hold a DataRow.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As DataRow)
            ' Follows the same base pattern as the accessor classes. Every test then reads the
            ' bound DataRow by column name.
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.New()
        End Sub

        Public Overridable Function IDCertificato() As Boolean
            ' IsDBNull is True only for DBNull.Value. A String column holding an empty string
            ' counts as not null. Reading a Deleted row's current value throws
            ' DeletedRowInaccessibleException.
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("IDCertificato"))
        End Function

        Public Overridable Function Intestazione() As Boolean
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("Intestazione"))
        End Function

        Public Overridable Function Cantiere() As Boolean
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("Cantiere"))
        End Function

        Public Overridable Function NumeroOrdine() As Boolean
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("NumeroOrdine"))
        End Function

        Public Overridable Function DataOrdine() As Boolean
            ' A null order date gives True here, even though TypedItems.DataOrdine still returns a
            ' valid Date.
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("DataOrdine"))
        End Function

        Public Overridable Function Fornitore() As Boolean
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("Fornitore"))
        End Function

        Public Overridable Function MesiPagamento() As Boolean
            ' Check this before trusting TypedItems.MesiPagamento, where a null can read as 0
            ' months.
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("MesiPagamento"))
        End Function

        Public Overridable Function Acconto() As Boolean
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("Acconto"))
        End Function

        Public Overridable Function Garanzia() As Boolean
            ' The typed Garanzia getter can read a null as 0 and also rounds fractions. This is
            ' the only exact test for a missing value.
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("Garanzia"))
        End Function

        Public Overridable Function TotaleOrdine() As Boolean
            ' A null order total and a zero total read the same through TypedItems.TotaleOrdine.
            ' This test tells them apart.
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("TotaleOrdine"))
        End Function

        Public Overridable Function CodiceCommessa() As Boolean
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("CodiceCommessa"))
        End Function

        Public Overridable Function IDCP() As Boolean
            ' IDCP is text, so an empty string in it counts as a value here, not as null.
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("IDCP"))
        End Function

        Public Overridable Function SomSALPrecedente() As Boolean
            ' The name is spelled "somSALPrecedente" while the property is SomSALPrecedente.
            ' DataColumnCollection matches a name ignoring case when no two columns differ
            ' only by case, so it still finds the column.
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("somSALPrecedente"))
        End Function

        Public Overridable Function SomRitAccPrecedente() As Boolean
            ' Uses the same lower-case "som" spelling as somSALPrecedente. The name is resolved
            ' again on every call.
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("somRitAccPrecedente"))
        End Function

        Public Overridable Function PenalePrecedente() As Boolean
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("PenalePrecedente"))
        End Function

        Public Overridable Function SomSALAttuale() As Boolean
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("somSALAttuale"))
        End Function

        Public Overridable Function SomRitGaranzia() As Boolean
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("somRitGaranzia"))
        End Function

        Public Overridable Function SomRitAccAttuale() As Boolean
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("somRitAccAttuale"))
        End Function

        Public Overridable Function PenaleAttuale() As Boolean
            ' The penalty columns are spelled with a capital P in IsNull and SetNull as well,
            ' unlike the som columns.
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("PenaleAttuale"))
        End Function

        ''' <summary>
        ''' IsNull exists for TotAttuale even though it has no setter, so a caller can tell a
        ''' null total from a zero one.
        ''' </summary>
        Public Overridable Function TotAttuale() As Boolean
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("TotAttuale"))
        End Function

        Public Overridable Function TotPrecedente() As Boolean
            ' Pairs with the read-only TotPrecedente. Before comparing previous and current
            ' totals, both may need this test.
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("TotPrecedente"))
        End Function

        Public Overridable Function SomDeprezzamento() As Boolean
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("somDeprezzamento"))
        End Function

        Public Overridable Function Detrazioni() As Boolean
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("Detrazioni"))
        End Function

        Public Overridable Function CP() As Boolean
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("CP"))
        End Function

        Public Overridable Function Codice() As Boolean
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("Codice"))
        End Function

        Public Overridable Function IDprogetto() As Boolean
            ' When this returns True, TypedItems.IDprogetto may read 0. That 0 cannot serve as a
            ' project key.
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("IDprogetto"))
        End Function

        Public Overridable Function IDMacroOrdine() As Boolean
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("IDMacroOrdine"))
        End Function

        Public Overridable Function Data() As Boolean
            ' Test this before formatting TypedItems.Data, which can read a null as
            ' DateTime.MinValue.
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("Data"))
        End Function

        Public Overridable Function Percentuale() As Boolean
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("Percentuale"))
        End Function

        Public Overridable Function Chiuso() As Boolean
            ' Lets a caller treat a null Chiuso as unknown rather than as open.
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("Chiuso"))
        End Function

        Public Overridable Function Notes() As Boolean
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("Notes"))
        End Function

        Public Overridable Function Descrizione() As Boolean
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("Descrizione"))
        End Function

        Public Overridable Function NoteCP() As Boolean
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("NoteCP"))
        End Function

        Public Overridable Function Progetto() As Boolean
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("Progetto"))
        End Function

        Public Overridable Function NoteDetrazioni() As Boolean
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("NoteDetrazioni"))
        End Function

        Public Overridable Function SvincoloGaranzia() As Boolean
            Return IsDBNull(CType(Me.F_Record, DataRow).Item("SvincoloGaranzia"))
        End Function

    End Class

    ''' <summary>
    ''' Null writers. Each one assigns DBNull.Value to one column, looked up by name string as
    ''' in IsNull. Column renames must be mirrored here.
    ''' </summary>
    Public Class ViewReportCertificatoSetNull
        Inherits DataRowSetNullItem

        ''' <summary>
        ''' Bound to a row the same way as the other helper classes.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As DataRow)
            ' Friend like the other constructors. InizializzaOggetti is what binds this helper to
            ' its row.
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.New()
        End Sub

        Public Overridable Sub IDCertificato()
            ' Assigning DBNull.Value raises the column-change events and marks the row
            ' Modified, like any other write. A column that does not allow nulls rejects it
            ' with an exception.
            CType(Me.F_Record, DataRow).Item("IDCertificato") = DBNull.Value
        End Sub

        Public Overridable Sub Intestazione()
            CType(Me.F_Record, DataRow).Item("Intestazione") = DBNull.Value
        End Sub

        Public Overridable Sub Cantiere()
            CType(Me.F_Record, DataRow).Item("Cantiere") = DBNull.Value
        End Sub

        Public Overridable Sub NumeroOrdine()
            CType(Me.F_Record, DataRow).Item("NumeroOrdine") = DBNull.Value
        End Sub

        Public Overridable Sub DataOrdine()
            ' After this call IsNull.DataOrdine is True and NoTypedItems.DataOrdine gives
            ' DBNull.Value. TypedItems.DataOrdine can then read DateTime.MinValue.
            CType(Me.F_Record, DataRow).Item("DataOrdine") = DBNull.Value
        End Sub

        Public Overridable Sub Fornitore()
            CType(Me.F_Record, DataRow).Item("Fornitore") = DBNull.Value
        End Sub

        Public Overridable Sub MesiPagamento()
            CType(Me.F_Record, DataRow).Item("MesiPagamento") = DBNull.Value
        End Sub

        Public Overridable Sub Acconto()
            ' A Deleted row rejects this write with DeletedRowInaccessibleException, as it does
            ' any other write.
            CType(Me.F_Record, DataRow).Item("Acconto") = DBNull.Value
        End Sub

        Public Overridable Sub Garanzia()
            ' Garanzia and SomRitGaranzia are cleared separately. This call touches only Garanzia.
            CType(Me.F_Record, DataRow).Item("Garanzia") = DBNull.Value
        End Sub

        Public Overridable Sub TotaleOrdine()
            ' Inside BeginEdit the cleared value is only proposed until EndEdit. CancelEdit brings
            ' back the old total.
            CType(Me.F_Record, DataRow).Item("TotaleOrdine") = DBNull.Value
        End Sub

        Public Overridable Sub CodiceCommessa()
            CType(Me.F_Record, DataRow).Item("CodiceCommessa") = DBNull.Value
        End Sub

        Public Overridable Sub IDCP()
            ' Clearing IDCP is not the same as setting it to an empty string. IsNull.IDCP reports
            ' an empty string as not null.
            CType(Me.F_Record, DataRow).Item("IDCP") = DBNull.Value
        End Sub

        Public Overridable Sub SomSALPrecedente()
            ' The lower-case "som" spelling matches the column through the case-insensitive
            ' name lookup, the same as in IsNull.
            CType(Me.F_Record, DataRow).Item("somSALPrecedente") = DBNull.Value
        End Sub

        Public Overridable Sub SomRitAccPrecedente()
            CType(Me.F_Record, DataRow).Item("somRitAccPrecedente") = DBNull.Value
        End Sub

        Public Overridable Sub PenalePrecedente()
            CType(Me.F_Record, DataRow).Item("PenalePrecedente") = DBNull.Value
        End Sub

        Public Overridable Sub SomSALAttuale()
            CType(Me.F_Record, DataRow).Item("somSALAttuale") = DBNull.Value
        End Sub

        Public Overridable Sub SomRitGaranzia()
            CType(Me.F_Record, DataRow).Item("somRitGaranzia") = DBNull.Value
        End Sub

        Public Overridable Sub SomRitAccAttuale()
            CType(Me.F_Record, DataRow).Item("somRitAccAttuale") = DBNull.Value
        End Sub

        Public Overridable Sub PenaleAttuale()
            CType(Me.F_Record, DataRow).Item("PenaleAttuale") = DBNull.Value
        End Sub

        Public Overridable Sub TotAttuale()
            ' This clears a column that has no setter in either accessor class, so the total
            ' can be emptied but not given a value from this row.
            CType(Me.F_Record, DataRow).Item("TotAttuale") = DBNull.Value
        End Sub

        Public Overridable Sub TotPrecedente()
            ' There is no typed setter to restore the previous total once it is cleared. Only
            ' CancelEdit or RejectChanges can bring the old value back.
            CType(Me.F_Record, DataRow).Item("TotPrecedente") = DBNull.Value
        End Sub

        Public Overridable Sub SomDeprezzamento()
            CType(Me.F_Record, DataRow).Item("somDeprezzamento") = DBNull.Value
        End Sub

        Public Overridable Sub Detrazioni()
            CType(Me.F_Record, DataRow).Item("Detrazioni") = DBNull.Value
        End Sub

        Public Overridable Sub CP()
            CType(Me.F_Record, DataRow).Item("CP") = DBNull.Value
        End Sub

        Public Overridable Sub Codice()
            ' A column with AllowDBNull set to False rejects this with NoNullAllowedException.
            ' Making a column part of the table's primary key sets AllowDBNull to False.
            CType(Me.F_Record, DataRow).Item("Codice") = DBNull.Value
        End Sub

        Public Overridable Sub IDprogetto()
            ' Each key column is cleared independently. Clearing IDprogetto leaves Progetto and
            ' IDMacroOrdine as they were.
            CType(Me.F_Record, DataRow).Item("IDprogetto") = DBNull.Value
        End Sub

        Public Overridable Sub IDMacroOrdine()
            CType(Me.F_Record, DataRow).Item("IDMacroOrdine") = DBNull.Value
        End Sub

        Public Overridable Sub Data()
            CType(Me.F_Record, DataRow).Item("Data") = DBNull.Value
        End Sub

        Public Overridable Sub Percentuale()
            CType(Me.F_Record, DataRow).Item("Percentuale") = DBNull.Value
        End Sub

        Public Overridable Sub Chiuso()
            ' Returns Chiuso to unset. TypedItems.Chiuso may then read False, the same as an open
            ' record.
            CType(Me.F_Record, DataRow).Item("Chiuso") = DBNull.Value
        End Sub

        Public Overridable Sub Notes()
            CType(Me.F_Record, DataRow).Item("Notes") = DBNull.Value
        End Sub

        Public Overridable Sub Descrizione()
            CType(Me.F_Record, DataRow).Item("Descrizione") = DBNull.Value
        End Sub

        Public Overridable Sub NoteCP()
            CType(Me.F_Record, DataRow).Item("NoteCP") = DBNull.Value
        End Sub

        Public Overridable Sub Progetto()
            CType(Me.F_Record, DataRow).Item("Progetto") = DBNull.Value
        End Sub

        Public Overridable Sub NoteDetrazioni()
            CType(Me.F_Record, DataRow).Item("NoteDetrazioni") = DBNull.Value
        End Sub

        Public Overridable Sub SvincoloGaranzia()
            ' Unlike writing False through TypedItems.SvincoloGaranzia, this leaves
            ' IsNull.SvincoloGaranzia True. A caller can then tell "not set" from "not released".
            CType(Me.F_Record, DataRow).Item("SvincoloGaranzia") = DBNull.Value
        End Sub

    End Class

#End Region

End Class
