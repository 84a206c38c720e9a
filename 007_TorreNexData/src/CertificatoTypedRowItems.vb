Imports Framework.Data

Partial Public Class CertificatoTypedRow

    ''' <summary>
    ''' Reports whether each field holds DBNull. Fields are found by column-name strings rather
    ''' than through TypedColumns, so each string must keep matching a column in the table.
    ''' </summary>
    Public Class CertificatoIsNull
        Inherits DataRowIsNullItem

#Region " Costructors "

        ''' <summary>
        ''' The CType throws InvalidCastException when the row passed in is not a clsDataRow.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As DataRow)
            ' Friend, so only code in this assembly can build the item; the converted row goes to
            ' the DataRowIsNullItem base, and every check below reads through F_Record rather than
            ' through this parameter.
            MyBase.New(CType(dtrwRecord, clsDataRow))
        End Sub

        ''' <summary>
        ''' Builds the item without a row argument; each check reads F_Record, so it answers for
        ''' whatever record the base holds at the moment it is called.
        ''' </summary>
        Friend Sub New()
            MyBase.New()
        End Sub

#End Region

#Region " Metodi proprieta "

        ''' <summary>
        ''' Returns True only when the stored object is DBNull.Value. A field holding 0 gives False,
        ''' because IsDBNull tests for the DBNull type and not for a zero value.
        ''' </summary>
        Public Overridable Function IDCertificato() As Boolean
            ' Check this before reading the typed IDCertificato, because its Integer result
            ' has no way to express an empty field.
            Return IsDBNull(F_Record("IDCertificato"))
        End Function

        ''' <summary>
        ''' A column string that matches no column is not caught when compiling. The lookup by name
        ''' raises ArgumentException at the first call instead.
        ''' </summary>
        Public Overridable Function IDMacroOrdine() As Boolean
            Return IsDBNull(F_Record("IDMacroOrdine"))
        End Function

        ''' <summary>
        ''' The typed Codice getter converts with CInt, so call this first whenever the field may be
        ''' empty.
        ''' </summary>
        Public Overridable Function Codice() As Boolean
            Return IsDBNull(F_Record("Codice"))
        End Function

        ''' <summary>
        ''' Data is found by its plain column string. The typed Data getter would throw on the same
        ''' empty field, so this check has to come before it.
        ''' </summary>
        Public Overridable Function Data() As Boolean
            Return IsDBNull(F_Record("Data"))
        End Function

        ''' <summary>
        ''' A Percentuale of 0 gives False here and only a truly empty field gives True, so zero
        ''' percent and no percent stay distinct.
        ''' </summary>
        Public Overridable Function Percentuale() As Boolean
            Return IsDBNull(F_Record("Percentuale"))
        End Function

        ''' <summary>
        ''' True here means the field records neither True nor False. The typed Chiuso property has
        ''' only two values and cannot show this third state.
        ''' </summary>
        Public Overridable Function Chiuso() As Boolean
            Return IsDBNull(F_Record("Chiuso"))
        End Function

        ''' <summary>
        ''' An empty string in Notes gives False, since only DBNull gives True. Callers that treat
        ''' blank text as missing must also test the length.
        ''' </summary>
        Public Overridable Function Notes() As Boolean
            Return IsDBNull(F_Record("Notes"))
        End Function

        ''' <summary>
        ''' NoteCP uses the same DBNull-only test, so whitespace or empty text still counts as
        ''' present.
        ''' </summary>
        Public Overridable Function NoteCP() As Boolean
            Return IsDBNull(F_Record("NoteCP"))
        End Function

        ''' <summary>
        ''' Tells a missing previous penalty apart from a penalty of 0.0 before sums are made, since
        ''' the typed Double getter has no empty value.
        ''' </summary>
        Public Overridable Function PenalePrecedente() As Boolean
            Return IsDBNull(F_Record("PenalePrecedente"))
        End Function

        Public Overridable Function PenaleAttuale() As Boolean
            Return IsDBNull(F_Record("PenaleAttuale"))
        End Function

        ''' <summary>
        ''' Detrazioni returns False for a stored 0.0, so a zero deduction and an unrecorded one
        ''' give different answers here.
        ''' </summary>
        Public Overridable Function Detrazioni() As Boolean
            Return IsDBNull(F_Record("Detrazioni"))
        End Function

        Public Overridable Function NoteDetrazioni() As Boolean
            Return IsDBNull(F_Record("NoteDetrazioni"))
        End Function

        ''' <summary>
        ''' Check this before reading the typed SvincoloGaranzia, whose CBool conversion cannot
        ''' yield an empty answer.
        ''' </summary>
        Public Overridable Function SvincoloGaranzia() As Boolean
            Return IsDBNull(F_Record("SvincoloGaranzia"))
        End Function

        Public Overridable Function TotalePrecedente() As Boolean
            Return IsDBNull(F_Record("TotalePrecedente"))
        End Function

        ''' <summary>
        ''' Fornitore is tested by name like every other field here, so a renamed column breaks this
        ''' check only at run time.
        ''' </summary>
        Public Overridable Function Fornitore() As Boolean
            Return IsDBNull(F_Record("Fornitore"))
        End Function

        Public Overridable Function NumeroOrdine() As Boolean
            Return IsDBNull(F_Record("NumeroOrdine"))
        End Function

        ''' <summary>
        ''' DataOrdine needs this check before CDate in the typed getter whenever the order date may
        ''' be unset.
        ''' </summary>
        Public Overridable Function DataOrdine() As Boolean
            Return IsDBNull(F_Record("DataOrdine"))
        End Function

        ''' <summary>
        ''' Check this before the typed StrChiuso getter, whose CStr conversion fails on an empty
        ''' field.
        ''' </summary>
        Public Overridable Function StrChiuso() As Boolean
            ' The column string is spelled "strChiuso" with a lower-case s, unlike the method
            ' name. The lookup uses this spelling as written.
            Return IsDBNull(F_Record("strChiuso"))
        End Function

        Public Overridable Function StrSvincoloGaranzia() As Boolean
            ' Same lower-case "str" spelling as strChiuso above.
            Return IsDBNull(F_Record("strSvincoloGaranzia"))
        End Function

        Public Overridable Function TotaleAttuale() As Boolean
            Return IsDBNull(F_Record("TotaleAttuale"))
        End Function

        ''' <summary>
        ''' For TotaleCertificato, as for the other totals, an empty field and 0.0 give different
        ''' answers here.
        ''' </summary>
        Public Overridable Function TotaleCertificato() As Boolean
            Return IsDBNull(F_Record("TotaleCertificato"))
        End Function

        Public Overridable Function SAL() As Boolean
            Return IsDBNull(F_Record("SAL"))
        End Function

        ''' <summary>
        ''' Deprezzamenti is the last field in this class. Each method is Overridable, so a derived
        ''' class can change how any single field is judged empty.
        ''' </summary>
        Public Overridable Function Deprezzamenti() As Boolean
            Return IsDBNull(F_Record("Deprezzamenti"))
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Clears a field by storing DBNull.Value in the row, which marks an unchanged row as
    ''' Modified. ADO.NET throws NoNullAllowedException if the column disallows nulls and
    ''' ReadOnlyException if the column is read-only.
    ''' </summary>
    Public Class CertificatoSetNull
        Inherits DataRowSetNullItem

#Region " Costructors "

        ''' <summary>
        ''' The CType throws InvalidCastException when the row passed in is not a clsDataRow.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As DataRow)
            ' Friend, like the other constructors here. The converted row reaches the
            ' DataRowSetNullItem base, and each Sub below writes into F_Record, changing the row
            ' that the base holds.
            MyBase.New(CType(dtrwRecord, clsDataRow))
        End Sub

        ''' <summary>
        ''' Without a row argument, the Subs write into whatever record the base holds when they
        ''' run.
        ''' </summary>
        Friend Sub New()
            MyBase.New()
        End Sub

#End Region

#Region " Metodi proprieta "

        ''' <summary>
        ''' After this call IsNull.IDCertificato returns True, and the typed getter throws until a
        ''' value is stored again.
        ''' </summary>
        Public Overridable Sub IDCertificato()
            ' If IDCertificato is a primary-key column, ADO.NET disallows nulls on it and this
            ' assignment throws.
            F_Record("IDCertificato") = DBNull.Value
        End Sub

        ''' <summary>
        ''' If IDMacroOrdine is the child key of a relation, ADO.NET skips the foreign-key check for
        ''' a null key, so clearing it leaves the row linked to no parent without an error.
        ''' </summary>
        Public Overridable Sub IDMacroOrdine()
            F_Record("IDMacroOrdine") = DBNull.Value
        End Sub

        ''' <summary>
        ''' The assignment raises the table's ColumnChanging and ColumnChanged events, as any other
        ''' write to Codice does.
        ''' </summary>
        Public Overridable Sub Codice()
            F_Record("Codice") = DBNull.Value
        End Sub

        ''' <summary>
        ''' Storing DBNull.Value is the only way to empty Data through these items, because the
        ''' typed Date setter has no empty value.
        ''' </summary>
        Public Overridable Sub Data()
            F_Record("Data") = DBNull.Value
        End Sub

        ''' <summary>
        ''' Calling this twice leaves the field empty as before; the second call stores the same
        ''' DBNull.Value again.
        ''' </summary>
        Public Overridable Sub Percentuale()
            F_Record("Percentuale") = DBNull.Value
        End Sub

        ''' <summary>
        ''' Clearing differs from storing False: IsNull.Chiuso returns True afterwards, and the
        ''' typed Chiuso getter throws.
        ''' </summary>
        Public Overridable Sub Chiuso()
            F_Record("Chiuso") = DBNull.Value
        End Sub

        ''' <summary>
        ''' On a row already marked Deleted, ADO.NET throws DeletedRowInaccessibleException here
        ''' instead of clearing the field.
        ''' </summary>
        Public Overridable Sub Notes()
            F_Record("Notes") = DBNull.Value
        End Sub

        Public Overridable Sub NoteCP()
            F_Record("NoteCP") = DBNull.Value
        End Sub

        ''' <summary>
        ''' Between BeginEdit and EndEdit the empty value stays in the proposed version, and
        ''' CancelEdit restores the earlier penalty.
        ''' </summary>
        Public Overridable Sub PenalePrecedente()
            F_Record("PenalePrecedente") = DBNull.Value
        End Sub

        Public Overridable Sub PenaleAttuale()
            F_Record("PenaleAttuale") = DBNull.Value
        End Sub

        ''' <summary>
        ''' On a row not yet added to its table, the field is emptied with no change-state tracking,
        ''' since the row is still Detached.
        ''' </summary>
        Public Overridable Sub Detrazioni()
            F_Record("Detrazioni") = DBNull.Value
        End Sub

        Public Overridable Sub NoteDetrazioni()
            F_Record("NoteDetrazioni") = DBNull.Value
        End Sub

        ''' <summary>
        ''' After this call the typed SvincoloGaranzia getter fails, so readers must go through
        ''' IsNull.SvincoloGaranzia first.
        ''' </summary>
        Public Overridable Sub SvincoloGaranzia()
            F_Record("SvincoloGaranzia") = DBNull.Value
        End Sub

        Public Overridable Sub TotalePrecedente()
            F_Record("TotalePrecedente") = DBNull.Value
        End Sub

        ''' <summary>
        ''' Fornitore is cleared by its name string, so this string must match the one used in
        ''' IsNull.Fornitore and the column itself.
        ''' </summary>
        Public Overridable Sub Fornitore()
            F_Record("Fornitore") = DBNull.Value
        End Sub

        Public Overridable Sub NumeroOrdine()
            F_Record("NumeroOrdine") = DBNull.Value
        End Sub

        ''' <summary>
        ''' Once DataOrdine is cleared, the typed DataOrdine getter throws until a Date is stored
        ''' again.
        ''' </summary>
        Public Overridable Sub DataOrdine()
            F_Record("DataOrdine") = DBNull.Value
        End Sub

        Public Overridable Sub StrChiuso()
            ' Uses the same "strChiuso" spelling as the IsNull check. The typed and untyped
            ' items expose this field without a setter.
            F_Record("strChiuso") = DBNull.Value
        End Sub

        ''' <summary>
        ''' As with strChiuso, this Sub is the only member in this file that writes
        ''' strSvincoloGaranzia.
        ''' </summary>
        Public Overridable Sub StrSvincoloGaranzia()
            F_Record("strSvincoloGaranzia") = DBNull.Value
        End Sub

        Public Overridable Sub TotaleAttuale()
            F_Record("TotaleAttuale") = DBNull.Value
        End Sub

        ''' <summary>
        ''' Clearing TotaleCertificato leaves TotaleAttuale and TotalePrecedente as they were, since
        ''' each total sits in its own column.
        ''' </summary>
        Public Overridable Sub TotaleCertificato()
            F_Record("TotaleCertificato") = DBNull.Value
        End Sub

        Public Overridable Sub SAL()
            F_Record("SAL") = DBNull.Value
        End Sub

        Public Overridable Sub Deprezzamenti()
            ' Deprezzamenti follows the same rule as every Sub here: the value is emptied at once,
            ' or proposed if an edit is open.
            F_Record("Deprezzamenti") = DBNull.Value
        End Sub

#End Region
    End Class

    ''' <summary>
    ''' Typed access. Getters pass the value through RestituisciValoreCampo and then a VB
    ''' conversion, while setters store the value straight into the column. Every member casts
    ''' F_Record.Table to CertificatoTable, so a row from any other table makes the CType throw
    ''' InvalidCastException.
    ''' </summary>
    Public Class CertificatoTypedRowItems
        Inherits clsDataRowTypedItems

#Region " Costructors "

        ''' <summary>
        ''' The CType throws InvalidCastException when the row passed in is not a clsDataRow.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As DataRow)
            ' The base receives the converted row. Each property then resolves its column through
            ' TypedColumns of that row's own table, so the DataColumn always belongs to the row
            ' being indexed.
            MyBase.New(CType(dtrwRecord, clsDataRow))
        End Sub

        ''' <summary>
        ''' Without a row argument, each property works on whatever record the base holds when it is
        ''' called.
        ''' </summary>
        Friend Sub New()
            MyBase.New()
        End Sub

#End Region

#Region " Metodi proprieta "

        ''' <summary>
        ''' An unset Integer is 0, so assigning an uninitialised variable stores 0 and does not
        ''' leave the field empty; use SetNull.IDCertificato for that.
        ''' </summary>
        Public Overridable Property IDCertificato() As Integer
            Get
                ' If the value handed back is DBNull, CInt throws InvalidCastException. Test
                ' IsNull first for fields that may be empty.
                Return CInt(RestituisciValoreCampo(CType(F_Record.Table, CertificatoTable).TypedColumns.IDCertificato, Nothing))
            End Get
            Set(ByVal Value As Integer)
                ' If the column carries a unique or primary-key constraint, a duplicate value
                ' throws ConstraintException while constraints are enforced.
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.IDCertificato) = Value
            End Set
        End Property

        Public Overridable Property IDMacroOrdine() As Integer
            Get
                ' The getter passes Nothing as the second argument of RestituisciValoreCampo, as
                ' every getter in this class does, and CInt then converts whatever comes back.
                Return CInt(RestituisciValoreCampo(CType(F_Record.Table, CertificatoTable).TypedColumns.IDMacroOrdine, Nothing))
            End Get
            Set(ByVal Value As Integer)
                ' If the column type is narrower than Integer, such as Int16, a value like 40000
                ' does not fit, and ADO.NET throws ArgumentException.
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.IDMacroOrdine) = Value
            End Set
        End Property

        Public Overridable Property Codice() As Integer
            Get
                ' If the stored value is a Long or Decimal outside the Integer range, for example
                ' 3000000000, CInt throws OverflowException.
                Return CInt(RestituisciValoreCampo(CType(F_Record.Table, CertificatoTable).TypedColumns.Codice, Nothing))
            End Get
            Set(ByVal Value As Integer)
                ' Writing a new Codice changes the current version only; the original version
                ' keeps the old number until AcceptChanges.
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.Codice) = Value
            End Set
        End Property

        Public Overridable Property Data() As Date
            Get
                ' CDate of DBNull also throws InvalidCastException. A String value is parsed
                ' with the current culture, so the day-month order of text such as "03/04"
                ' depends on that setting.
                Return CDate(RestituisciValoreCampo(CType(F_Record.Table, CertificatoTable).TypedColumns.Data, Nothing))
            End Get
            Set(ByVal Value As Date)
                ' The full Date is stored, time of day included. An unset Date variable is 1
                ' January 0001 and is written as that date, not as an empty field.
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.Data) = Value
            End Set
        End Property

        Public Overridable Property Percentuale() As Integer
            Get
                ' If the stored value is fractional, CInt rounds half to even: 12.5 gives 12
                ' and 13.5 gives 14.
                Return CInt(RestituisciValoreCampo(CType(F_Record.Table, CertificatoTable).TypedColumns.Percentuale, Nothing))
            End Get
            Set(ByVal Value As Integer)
                ' The setter stores any Integer as given, so 150 or -5 reach the row unchanged.
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.Percentuale) = Value
            End Set
        End Property

        Public Overridable Property Chiuso() As Boolean
            Get
                ' CBool turns any non-zero number into True and throws InvalidCastException on
                ' DBNull.
                Return CBool(RestituisciValoreCampo(CType(F_Record.Table, CertificatoTable).TypedColumns.Chiuso, Nothing))
            End Get
            Set(ByVal Value As Boolean)
                ' Storing False is not the same as clearing: IsNull.Chiuso stays False afterwards.
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.Chiuso) = Value
            End Set
        End Property

        Public Overridable Property Notes() As String
            Get
                ' CStr of DBNull throws InvalidCastException, so an empty note must be
                ' detected with IsNull.Notes before reading.
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, CertificatoTable).TypedColumns.Notes, Nothing))
            End Get
            Set(ByVal Value As String)
                ' Assigning an empty string stores an empty string, which IsNull.Notes reports as
                ' present.
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.Notes) = Value
            End Set
        End Property

        Public Overridable Property NoteCP() As String
            Get
                ' CStr turns a non-string stored value into text, so a number comes back as its
                ' digits formatted with the current culture.
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, CertificatoTable).TypedColumns.NoteCP, Nothing))
            End Get
            Set(ByVal Value As String)
                ' If the column has a MaxLength, text longer than that makes ADO.NET throw
                ' ArgumentException.
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.NoteCP) = Value
            End Set
        End Property

        Public Overridable Property PenalePrecedente() As Double
            Get
                ' Amounts are Double and carry binary rounding: 0.1 + 0.2 gives
                ' 0.30000000000000004. Round results or compare them with a tolerance when
                ' adding penalties, deductions and totals.
                Return CDbl(RestituisciValoreCampo(CType(F_Record.Table, CertificatoTable).TypedColumns.PenalePrecedente, Nothing))
            End Get
            Set(ByVal Value As Double)
                ' Between BeginEdit and EndEdit the new amount stays proposed, and CancelEdit
                ' brings back the earlier penalty.
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.PenalePrecedente) = Value
            End Set
        End Property

        Public Overridable Property PenaleAttuale() As Double
            Get
                ' CDbl of a Decimal value keeps only about 15 to 17 significant digits, so very
                ' long fractions come back rounded.
                Return CDbl(RestituisciValoreCampo(CType(F_Record.Table, CertificatoTable).TypedColumns.PenaleAttuale, Nothing))
            End Get
            Set(ByVal Value As Double)
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.PenaleAttuale) = Value
            End Set
        End Property

        Public Overridable Property Detrazioni() As Double
            Get
                Return CDbl(RestituisciValoreCampo(CType(F_Record.Table, CertificatoTable).TypedColumns.Detrazioni, Nothing))
            End Get
            Set(ByVal Value As Double)
                ' A negative Double is stored as given; the sign of a deduction is whatever the
                ' caller passes.
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.Detrazioni) = Value
            End Set
        End Property

        Public Overridable Property NoteDetrazioni() As String
            Get
                ' Reading returns text through CStr like the other notes, so an empty field throws
                ' here as well.
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, CertificatoTable).TypedColumns.NoteDetrazioni, Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.NoteDetrazioni) = Value
            End Set
        End Property

        Public Overridable Property SvincoloGaranzia() As Boolean
            Get
                ' CBool of numeric storage gives False only for 0, so 2 and -1 both read as True,
                ' while the text "False" reads as False.
                Return CBool(RestituisciValoreCampo(CType(F_Record.Table, CertificatoTable).TypedColumns.SvincoloGaranzia, Nothing))
            End Get
            Set(ByVal Value As Boolean)
                ' The Boolean overwrites any earlier empty state, after which
                ' IsNull.SvincoloGaranzia returns False.
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.SvincoloGaranzia) = Value
            End Set
        End Property

        Public Overridable Property TotalePrecedente() As Double
            Get
                ' TotalePrecedente comes back as Double even if the column holds Decimal, so
                ' rounding tolerance applies to it too.
                Return CDbl(RestituisciValoreCampo(CType(F_Record.Table, CertificatoTable).TypedColumns.TotalePrecedente, Nothing))
            End Get
            Set(ByVal Value As Double)
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.TotalePrecedente) = Value
            End Set
        End Property

        Public Overridable Property Fornitore() As String
            Get
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, CertificatoTable).TypedColumns.Fornitore, Nothing))
            End Get
            Set(ByVal Value As String)
                ' The String is stored as passed, so letter case and surrounding spaces reach the
                ' row unchanged.
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.Fornitore) = Value
            End Set
        End Property

        Public Overridable Property NumeroOrdine() As String
            Get
                ' If the stored value is numeric, CStr returns its text form, for example 1200 as
                ' "1200".
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, CertificatoTable).TypedColumns.NumeroOrdine, Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.NumeroOrdine) = Value
            End Set
        End Property

        Public Overridable Property DataOrdine() As Date
            Get
                ' Time of day survives the round trip, so comparing two DataOrdine values with =
                ' also compares their times; use the .Date part for the day alone.
                Return CDate(RestituisciValoreCampo(CType(F_Record.Table, CertificatoTable).TypedColumns.DataOrdine, Nothing))
            End Get
            Set(ByVal Value As Date)
                ' Each write raises the column events of the table, as all setters in this class
                ' do.
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.DataOrdine) = Value
            End Set
        End Property

        ''' <summary>
        ''' No setter exists, so callers can only read this text through the typed items.
        ''' </summary>
        Public Overridable ReadOnly Property StrChiuso() As String
            Get
                ' The value goes through the same RestituisciValoreCampo path as the settable
                ' fields, so CStr fails on an empty field here too.
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, CertificatoTable).TypedColumns.StrChiuso, Nothing))
            End Get
        End Property

        Public Overridable ReadOnly Property StrSvincoloGaranzia() As String
            Get
                ' strSvincoloGaranzia can be read here or emptied through SetNull, and neither
                ' class in this file assigns it a value.
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, CertificatoTable).TypedColumns.StrSvincoloGaranzia, Nothing))
            End Get
        End Property

        Public Overridable Property TotaleAttuale() As Double
            Get
                Return CDbl(RestituisciValoreCampo(CType(F_Record.Table, CertificatoTable).TypedColumns.TotaleAttuale, Nothing))
            End Get
            Set(ByVal Value As Double)
                ' Setting TotaleAttuale leaves TotaleCertificato and TotalePrecedente untouched,
                ' because each total is stored in its own column.
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.TotaleAttuale) = Value
            End Set
        End Property

        Public Overridable Property TotaleCertificato() As Double
            Get
                Return CDbl(RestituisciValoreCampo(CType(F_Record.Table, CertificatoTable).TypedColumns.TotaleCertificato, Nothing))
            End Get
            Set(ByVal Value As Double)
                ' The Double is stored as given; any sum of penalties, deductions or SAL is up to
                ' the caller.
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.TotaleCertificato) = Value
            End Set
        End Property

        Public Overridable Property SAL() As Double
            Get
                Return CDbl(RestituisciValoreCampo(CType(F_Record.Table, CertificatoTable).TypedColumns.SAL, Nothing))
            End Get
            Set(ByVal Value As Double)
                ' On a row marked Deleted, ADO.NET throws DeletedRowInaccessibleException instead
                ' of storing the value.
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.SAL) = Value
            End Set
        End Property

        Public Overridable Property Deprezzamenti() As Double
            Get
                Return CDbl(RestituisciValoreCampo(CType(F_Record.Table, CertificatoTable).TypedColumns.Deprezzamenti, Nothing))
            End Get
            Set(ByVal Value As Double)
                ' The last setter here works like the rest: the row's current or proposed version
                ' takes the new value at once.
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.Deprezzamenti) = Value
            End Set
        End Property

#End Region
    End Class

    ''' <summary>
    ''' Untyped access. Getters return the stored object unchanged, which is DBNull.Value for an
    ''' empty field, so callers must test for DBNull before converting. Setters accept any
    ''' object, and ADO.NET converts it to the column type or throws ArgumentException when it
    ''' cannot. Assigning DBNull.Value here has the same effect as the matching SetNull method.
    ''' </summary>
    Public Class CertificatoNoTypedRowItems
        Inherits clsDataRowItems

#Region " Costructors "

        ''' <summary>
        ''' The CType throws InvalidCastException when the row passed in is not a clsDataRow.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As DataRow)
            ' Friend, like the other constructors. The converted row goes to the clsDataRowItems
            ' base, and each property reads and writes through F_Record.
            MyBase.New(CType(dtrwRecord, clsDataRow))
        End Sub

        ''' <summary>
        ''' Without a row argument, the properties act on whatever record the base holds when they
        ''' are called.
        ''' </summary>
        Friend Sub New()
            MyBase.New()
        End Sub

#End Region

#Region " Metodi proprieta "

        ''' <summary>
        ''' Unlike the typed getter, no RestituisciValoreCampo step runs here; the value is read
        ''' straight from the row through its TypedColumns column.
        ''' </summary>
        Public Overridable Property IDCertificato() As Object
            Get
                ' May return DBNull.Value instead of an Integer when the field is empty.
                Return F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.IDCertificato)
            End Get
            Set(ByVal Value As Object)
                ' The value's type is checked only at run time by ADO.NET, so a mismatch shows up
                ' as an exception on assignment and not as a build error.
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.IDCertificato) = Value
            End Set
        End Property

        Public Overridable Property IDMacroOrdine() As Object
            Get
                ' The value comes back boxed. Test it with IsDBNull or TypeOf before unboxing it
                ' with CInt or DirectCast.
                Return F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.IDMacroOrdine)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.IDMacroOrdine) = Value
            End Set
        End Property

        Public Overridable Property Codice() As Object
            Get
                ' Reading this Codice never converts, so a caller can pass the object on as is,
                ' DBNull.Value included, without an exception.
                Return F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.Codice)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.Codice) = Value
            End Set
        End Property

        Public Overridable Property Data() As Object
            Get
                ' A stored Date comes back boxed, and DirectCast to Date works only while the
                ' field is not empty.
                Return F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.Data)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.Data) = Value
            End Set
        End Property

        Public Overridable Property Percentuale() As Object
            Get
                Return F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.Percentuale)
            End Get
            Set(ByVal Value As Object)
                ' A String such as "25" is converted to the column type on assignment, so it is
                ' stored as a number if the column is numeric.
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.Percentuale) = Value
            End Set
        End Property

        Public Overridable Property Chiuso() As Object
            Get
                ' Callers get the stored Boolean or DBNull.Value as is, so all three states can be
                ' seen here, unlike through the typed Chiuso.
                Return F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.Chiuso)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.Chiuso) = Value
            End Set
        End Property

        Public Overridable Property Notes() As Object
            Get
                Return F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.Notes)
            End Get
            Set(ByVal Value As Object)
                ' Assigning DBNull.Value here and calling SetNull.Notes leave the row in the same
                ' state.
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.Notes) = Value
            End Set
        End Property

        Public Overridable Property NoteCP() As Object
            Get
                Return F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.NoteCP)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.NoteCP) = Value
            End Set
        End Property

        Public Overridable Property PenalePrecedente() As Object
            Get
                ' On a row marked Deleted, reading the current value throws
                ' DeletedRowInaccessibleException, as it does through the typed items.
                Return F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.PenalePrecedente)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.PenalePrecedente) = Value
            End Set
        End Property

        Public Overridable Property PenaleAttuale() As Object
            Get
                Return F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.PenaleAttuale)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.PenaleAttuale) = Value
            End Set
        End Property

        Public Overridable Property Detrazioni() As Object
            Get
                ' The boxed number can be compared with another value only after a check for
                ' DBNull, since DBNull does not convert to Double.
                Return F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.Detrazioni)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.Detrazioni) = Value
            End Set
        End Property

        Public Overridable Property NoteDetrazioni() As Object
            Get
                Return F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.NoteDetrazioni)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.NoteDetrazioni) = Value
            End Set
        End Property

        Public Overridable Property SvincoloGaranzia() As Object
            Get
                ' The result may be True, False or DBNull.Value; an If on it without a check
                ' throws on the empty case.
                Return F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.SvincoloGaranzia)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.SvincoloGaranzia) = Value
            End Set
        End Property

        Public Overridable Property TotalePrecedente() As Object
            Get
                Return F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.TotalePrecedente)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.TotalePrecedente) = Value
            End Set
        End Property

        Public Overridable Property Fornitore() As Object
            Get
                ' The text comes back as stored, so an empty string and DBNull.Value remain
                ' different results.
                Return F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.Fornitore)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.Fornitore) = Value
            End Set
        End Property

        Public Overridable Property NumeroOrdine() As Object
            Get
                Return F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.NumeroOrdine)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.NumeroOrdine) = Value
            End Set
        End Property

        Public Overridable Property DataOrdine() As Object
            Get
                ' The getter hands back the stored Date or DBNull.Value, leaving any
                ' culture-dependent parsing to the caller.
                Return F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.DataOrdine)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.DataOrdine) = Value
            End Set
        End Property

        ''' <summary>
        ''' Read by its TypedColumns column, while IsNull and SetNull reach the same field by the
        ''' string "strChiuso".
        ''' </summary>
        Public Overridable ReadOnly Property StrChiuso() As Object
            Get
                ' No setter exists on this field here either. The value comes back as stored,
                ' DBNull.Value included.
                Return F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.StrChiuso)
            End Get
        End Property

        Public Overridable ReadOnly Property StrSvincoloGaranzia() As Object
            Get
                ' strSvincoloGaranzia is reached here through TypedColumns, and in IsNull and
                ' SetNull by its lower-case name string.
                Return F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.StrSvincoloGaranzia)
            End Get
        End Property

        Public Overridable Property TotaleAttuale() As Object
            Get
                Return F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.TotaleAttuale)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.TotaleAttuale) = Value
            End Set
        End Property

        Public Overridable Property TotaleCertificato() As Object
            Get
                ' Reads TotaleCertificato without conversion, so a Decimal column gives back a
                ' Decimal with no Double rounding.
                Return F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.TotaleCertificato)
            End Get
            Set(ByVal Value As Object)
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.TotaleCertificato) = Value
            End Set
        End Property

        Public Overridable Property SAL() As Object
            Get
                Return F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.SAL)
            End Get
            Set(ByVal Value As Object)
                ' The assignment changes only the SAL column; the other totals keep their stored
                ' values.
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.SAL) = Value
            End Set
        End Property

        Public Overridable Property Deprezzamenti() As Object
            Get
                Return F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.Deprezzamenti)
            End Get
            Set(ByVal Value As Object)
                ' The setter works like the rest in this class: ADO.NET converts the object or
                ' throws, and DBNull.Value empties the field.
                F_Record(CType(F_Record.Table, CertificatoTable).TypedColumns.Deprezzamenti) = Value
            End Set
        End Property

#End Region

    End Class


End Class
