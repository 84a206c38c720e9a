' Wraps one DataRow of a MacroOrdineTable in four helper views that all act on the same record:
' typed getters and setters that convert field values to .NET types, untyped Object accessors that
' pass raw values such as DBNull.Value straight through, per-field null tests, and per-field null
' setters. MacroOrdineTypedRow is created from a DataRowBuilder, its InizializzaOggetti override
' builds the four helpers around itself, and its four properties return them cast to their
' specific types. The typed and untyped views find each column through the TypedColumns of the
' owning MacroOrdineTable, while the null helpers index the row by column name string.
' MacroOrdineTypedRowCollection holds a DataRowCollection and returns its rows cast to
' MacroOrdineTypedRow.
Imports Framework.Data

' The strongly typed DataRow
Public Class MacroOrdineTypedRow : Inherits clsDataRow

  ''' <summary>
  ''' Hands the builder straight to the base row, the constructor shape a DataTable uses when it
  ''' creates rows through NewRowFromBuilder; being Friend, it can be called only from code in this
  ''' assembly.
  ''' </summary>
  Friend Sub New(ByVal builder As System.Data.DataRowBuilder)
    MyBase.New(builder)
  End Sub

  ''' <summary>
  ''' Returns the base field F_TypedRow cast to this row's typed helper; the cast relies on
  ''' InizializzaOggetti having stored a MacroOrdineTypedRowItems there, and while the field is
  ''' still Nothing the property returns Nothing rather than throwing.
  ''' </summary>
  Public Overridable ReadOnly Property TypedItems() As MacroOrdineTypedRowItems
    Get
      Return DirectCast(Me.F_TypedRow, MacroOrdineTypedRowItems)
    End Get
  End Property

  ''' <summary>
  ''' Untyped counterpart of TypedItems over F_NoTypedRow, for callers that need to read or write a
  ''' raw value such as DBNull.Value that the typed setters cannot take.
  ''' </summary>
  Public Overridable ReadOnly Property NoTypedItems() As MacroOrdineNoTypedRowItems
    Get
      Return DirectCast(Me.F_NoTypedRow, MacroOrdineNoTypedRowItems)
    End Get
  End Property

  ''' <summary>
  ''' Read this before a typed getter when a field may be empty, because the typed view only returns
  ''' whatever the conversion of the stored value gives and cannot report a null on its own.
  ''' </summary>
  Public Overridable ReadOnly Property IsNull() As MacroOrdineIsNull
    Get
      Return DirectCast(Me.F_IsNullItem, MacroOrdineIsNull)
    End Get
  End Property

  ''' <summary>
  ''' One of two ways to clear a field, the other being an untyped setter given DBNull.Value; every
  ''' typed setter accepts only a value of its own .NET type.
  ''' </summary>
  Public Overridable ReadOnly Property SetNull() As MacroOrdineSetNull
    Get
      Return DirectCast(Me.F_SetNullItem, MacroOrdineSetNull)
    End Get
  End Property

  ''' <summary>
  ''' Builds the four helpers, each bound to this same row, so a write through any one of them is
  ''' seen at once by the others; the DirectCast in each property above depends on exactly these
  ''' types being stored in these fields.
  ''' </summary>
  Protected Overrides Sub InizializzaOggetti()
    F_TypedRow = New MacroOrdineTypedRowItems(Me)
    F_NoTypedRow = New MacroOrdineNoTypedRowItems(Me)
    F_IsNullItem = New MacroOrdineIsNull(Me)
    F_SetNullItem = New MacroOrdineSetNull(Me)
  End Sub

  ''' <summary>
  ''' Tests fields with IsDBNull on the base record, indexing by column name string, so a renamed
  ''' column fails only at run time with the DataRow indexer's ArgumentException; IDMacroOrdine has
  ''' no member here or in SetNull.
  ''' </summary>
  Public Class MacroOrdineIsNull : Inherits DataRowIsNullItem
    Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
      MyBase.New(dtrwRecord)
    End Sub
    Friend Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' True only when the field holds DBNull.Value; a stored 0 or empty string counts as not null.
    ''' </summary>
    Public Overridable Function IDProgetto() As Boolean
      Return IsDBNull(MyBase.F_Record("IDProgetto"))
    End Function

    Public Overridable Function NumeroOrdine() As Boolean
      Return IsDBNull(MyBase.F_Record("NumeroOrdine"))
    End Function

    Public Overridable Function DataOrdine() As Boolean
      Return IsDBNull(MyBase.F_Record("DataOrdine"))
    End Function

    Public Overridable Function Fornitore() As Boolean
      Return IsDBNull(MyBase.F_Record("Fornitore"))
    End Function

    Public Overridable Function Descrizione() As Boolean
      Return IsDBNull(MyBase.F_Record("Descrizione"))
    End Function

    Public Overridable Function MesiPagamento() As Boolean
      Return IsDBNull(MyBase.F_Record("MesiPagamento"))
    End Function

    Public Overridable Function Acconto() As Boolean
      Return IsDBNull(MyBase.F_Record("Acconto"))
    End Function

    Public Overridable Function Garanzia() As Boolean
      Return IsDBNull(MyBase.F_Record("Garanzia"))
    End Function

    Public Overridable Function TotaleOrdine() As Boolean
      Return IsDBNull(MyBase.F_Record("TotaleOrdine"))
    End Function

    Public Overridable Function DataGaranzia() As Boolean
      Return IsDBNull(MyBase.F_Record("DataGaranzia"))
    End Function

    Public Overridable Function SvincoloGaranzia() As Boolean
      Return IsDBNull(MyBase.F_Record("SvincoloGaranzia"))
    End Function

    ''' <summary>
    ''' Same name-based test as the others; the string must match the column name that
    ''' MacroOrdineTable gives RapportoSALSIL in TypedColumns.
    ''' </summary>
    Public Overridable Function RapportoSALSIL() As Boolean
      Return IsDBNull(MyBase.F_Record("RapportoSALSIL"))
    End Function

    Public Overridable Function Totale() As Boolean
      Return IsDBNull(MyBase.F_Record("Totale"))
    End Function

    Public Overridable Function TotaleOrdinato() As Boolean
      Return IsDBNull(MyBase.F_Record("TotaleOrdinato"))
    End Function

    Public Overridable Function TotaleVarianti() As Boolean
      Return IsDBNull(MyBase.F_Record("TotaleVarianti"))
    End Function

    Public Overridable Function TotaleScorpori() As Boolean
      Return IsDBNull(MyBase.F_Record("TotaleScorpori"))
    End Function

  End Class

  ''' <summary>
  ''' Clears one field per member by writing DBNull.Value through the name indexer; the DataRow
  ''' throws NoNullAllowedException when the column does not allow nulls, and the write counts as an
  ''' edit to the row like any other assignment.
  ''' </summary>
  Public Class MacroOrdineSetNull : Inherits DataRowSetNullItem
    Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
      MyBase.New(dtrwRecord)
    End Sub
    Friend Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Touches only its own column, and calling it again simply writes DBNull.Value once more.
    ''' </summary>
    Public Overridable Sub IDProgetto()
      MyBase.F_Record("IDProgetto") = System.DBNull.Value
    End Sub

    Public Overridable Sub NumeroOrdine()
      MyBase.F_Record("NumeroOrdine") = System.DBNull.Value
    End Sub

    Public Overridable Sub DataOrdine()
      MyBase.F_Record("DataOrdine") = System.DBNull.Value
    End Sub

    Public Overridable Sub Fornitore()
      MyBase.F_Record("Fornitore") = System.DBNull.Value
    End Sub

    Public Overridable Sub Descrizione()
      MyBase.F_Record("Descrizione") = System.DBNull.Value
    End Sub

    Public Overridable Sub MesiPagamento()
      MyBase.F_Record("MesiPagamento") = System.DBNull.Value
    End Sub

    Public Overridable Sub Acconto()
      MyBase.F_Record("Acconto") = System.DBNull.Value
    End Sub

    Public Overridable Sub Garanzia()
      MyBase.F_Record("Garanzia") = System.DBNull.Value
    End Sub

    Public Overridable Sub TotaleOrdine()
      MyBase.F_Record("TotaleOrdine") = System.DBNull.Value
    End Sub

    Public Overridable Sub DataGaranzia()
      MyBase.F_Record("DataGaranzia") = System.DBNull.Value
    End Sub

    Public Overridable Sub SvincoloGaranzia()
      MyBase.F_Record("SvincoloGaranzia") = System.DBNull.Value
    End Sub

    ''' <summary>
    ''' A column renamed in the table must be renamed in this string and in the matching IsNull
    ''' member, since neither goes through TypedColumns.
    ''' </summary>
    Public Overridable Sub RapportoSALSIL()
      MyBase.F_Record("RapportoSALSIL") = System.DBNull.Value
    End Sub

    Public Overridable Sub Totale()
      MyBase.F_Record("Totale") = System.DBNull.Value
    End Sub

    Public Overridable Sub TotaleOrdinato()
      MyBase.F_Record("TotaleOrdinato") = System.DBNull.Value
    End Sub

    Public Overridable Sub TotaleVarianti()
      MyBase.F_Record("TotaleVarianti") = System.DBNull.Value
    End Sub

    Public Overridable Sub TotaleScorpori()
      MyBase.F_Record("TotaleScorpori") = System.DBNull.Value
    End Sub

  End Class

  ''' <summary>
  ''' Each getter reads its field through the base RestituisciValoreCampo, passing the owning
  ''' table's DataColumn and Nothing, then converts the result with a Visual Basic conversion
  ''' function; each setter writes the .NET value through the DataColumn indexer, which converts it
  ''' to the column's DataType.
  ''' </summary>
  Public Class MacroOrdineTypedRowItems : Inherits clsDataRowTypedItems
    Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
      MyBase.New(dtrwRecord)
    End Sub
    Friend Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' IDMacroOrdine is reachable here and in the untyped view only; the cast of F_Record.Table to
    ''' MacroOrdineTable throws InvalidCastException whenever the row belongs to any other kind of
    ''' table.
    ''' </summary>
    Public Overridable Property IDMacroOrdine() As Integer
      Get
        ' CInt works on whatever RestituisciValoreCampo returns, so an Integer value passes
        ' unchanged while a value beyond the Integer range makes it throw OverflowException.
        Return CInt(MyBase.RestituisciValoreCampo(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.IDMacroOrdine, Nothing))
      End Get
      Set(ByVal Value As Integer)
        MyBase.F_Record(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.IDMacroOrdine) = Value
      End Set
    End Property


    Public Overridable Property IDProgetto() As Integer
      Get
        Return CInt(MyBase.RestituisciValoreCampo(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.IDProgetto, Nothing))
      End Get
      Set(ByVal Value As Integer)
        MyBase.F_Record(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.IDProgetto) = Value
      End Set
    End Property


    Public Overridable Property NumeroOrdine() As String
      Get
        Return CStr(MyBase.RestituisciValoreCampo(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.NumeroOrdine, Nothing))
      End Get
      Set(ByVal Value As String)
        MyBase.F_Record(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.NumeroOrdine) = Value
      End Set
    End Property


    Public Overridable Property DataOrdine() As Date
      Get
        ' The setter takes a Date, so DataOrdine can be emptied only through SetNull or the
        ' untyped view.
        Return CDate(MyBase.RestituisciValoreCampo(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.DataOrdine, Nothing))
      End Get
      Set(ByVal Value As Date)
        MyBase.F_Record(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.DataOrdine) = Value
      End Set
    End Property


    Public Overridable Property Fornitore() As String
      Get
        Return CStr(MyBase.RestituisciValoreCampo(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.Fornitore, Nothing))
      End Get
      Set(ByVal Value As String)
        MyBase.F_Record(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.Fornitore) = Value
      End Set
    End Property


    Public Overridable Property Descrizione() As String
      Get
        Return CStr(MyBase.RestituisciValoreCampo(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.Descrizione, Nothing))
      End Get
      Set(ByVal Value As String)
        MyBase.F_Record(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.Descrizione) = Value
      End Set
    End Property


    Public Overridable Property MesiPagamento() As Short
      Get
        ' Read with CShort, so a stored 40000 raises OverflowException instead of wrapping around;
        ' the setter cannot go beyond -32768 to 32767 because it takes a Short.
        Return CShort(MyBase.RestituisciValoreCampo(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.MesiPagamento, Nothing))
      End Get
      Set(ByVal Value As Short)
        MyBase.F_Record(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.MesiPagamento) = Value
      End Set
    End Property


    Public Overridable Property Acconto() As Double
      Get
        Return CDbl(MyBase.RestituisciValoreCampo(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.Acconto, Nothing))
      End Get
      Set(ByVal Value As Double)
        MyBase.F_Record(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.Acconto) = Value
      End Set
    End Property


    Public Overridable Property Garanzia() As Integer
      Get
        Return CInt(MyBase.RestituisciValoreCampo(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.Garanzia, Nothing))
      End Get
      Set(ByVal Value As Integer)
        MyBase.F_Record(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.Garanzia) = Value
      End Set
    End Property


    Public Overridable Property TotaleOrdine() As Double
      Get
        ' Totals are Double values and carry binary rounding, for example 0.1 plus 0.2 gives
        ' 0.30000000000000004, so sums built from these getters need a tolerance when compared.
        Return CDbl(MyBase.RestituisciValoreCampo(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.TotaleOrdine, Nothing))
      End Get
      Set(ByVal Value As Double)
        MyBase.F_Record(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.TotaleOrdine) = Value
      End Set
    End Property


    Public Overridable Property DataGaranzia() As Date
      Get
        Return CDate(MyBase.RestituisciValoreCampo(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.DataGaranzia, Nothing))
      End Get
      Set(ByVal Value As Date)
        MyBase.F_Record(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.DataGaranzia) = Value
      End Set
    End Property


    Public Overridable Property SvincoloGaranzia() As Boolean
      Get
        ' CBool gives False for a numeric 0 and True for any other number, so a stored 2 reads as
        ' True; a string field must hold True, False or a number, or the conversion throws.
        Return CBool(MyBase.RestituisciValoreCampo(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.SvincoloGaranzia, Nothing))
      End Get
      Set(ByVal Value As Boolean)
        MyBase.F_Record(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.SvincoloGaranzia) = Value
      End Set
    End Property


    Public Overridable Property RapportoSALSIL() As Double
      Get
        Return CDbl(MyBase.RestituisciValoreCampo(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.RapportoSALSIL, Nothing))
      End Get
      Set(ByVal Value As Double)
        MyBase.F_Record(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.RapportoSALSIL) = Value
      End Set
    End Property


    Public Overridable Property Totale() As Double
      Get
        Return CDbl(MyBase.RestituisciValoreCampo(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.Totale, Nothing))
      End Get
      Set(ByVal Value As Double)
        MyBase.F_Record(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.Totale) = Value
      End Set
    End Property


    Public Overridable Property TotaleOrdinato() As Double
      Get
        Return CDbl(MyBase.RestituisciValoreCampo(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.TotaleOrdinato, Nothing))
      End Get
      Set(ByVal Value As Double)
        MyBase.F_Record(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.TotaleOrdinato) = Value
      End Set
    End Property


    Public Overridable Property TotaleVarianti() As Double
      Get
        Return CDbl(MyBase.RestituisciValoreCampo(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.TotaleVarianti, Nothing))
      End Get
      Set(ByVal Value As Double)
        MyBase.F_Record(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.TotaleVarianti) = Value
      End Set
    End Property


    Public Overridable Property TotaleScorpori() As Double
      Get
        Return CDbl(MyBase.RestituisciValoreCampo(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.TotaleScorpori, Nothing))
      End Get
      Set(ByVal Value As Double)
        MyBase.F_Record(DirectCast(MyBase.F_Record.Table, MacroOrdineTable).TypedColumns.TotaleScorpori) = Value
      End Set
    End Property

  End Class


  ''' <summary>
  ''' Same columns as the typed view, but getters return the DataRow value unconverted, so an empty
  ''' field comes back as DBNull.Value, and setters pass any Object on; the DataRow converts it to
  ''' the column type or throws ArgumentException when it cannot, as with the string abc set into an
  ''' Integer column.
  ''' </summary>
  Public Class MacroOrdineNoTypedRowItems : Inherits clsDataRowItems
    Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
      MyBase.New(dtrwRecord)
    End Sub
    Friend Sub New()
      MyBase.New()
    End Sub

    Public Overridable Property IDMacroOrdine() As Object
      Get
        ' Uses the same TypedColumns lookup as the typed view, so both views always address the
        ' same DataColumn for a given member.
        Return F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.IDMacroOrdine)
      End Get
      Set(ByVal Value As Object)
        F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.IDMacroOrdine) = Value
      End Set
    End Property


    Public Overridable Property IDProgetto() As Object
      Get
        Return F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.IDProgetto)
      End Get
      Set(ByVal Value As Object)
        F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.IDProgetto) = Value
      End Set
    End Property


    Public Overridable Property NumeroOrdine() As Object
      Get
        Return F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.NumeroOrdine)
      End Get
      Set(ByVal Value As Object)
        F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.NumeroOrdine) = Value
      End Set
    End Property


    Public Overridable Property DataOrdine() As Object
      Get
        Return F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.DataOrdine)
      End Get
      Set(ByVal Value As Object)
        F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.DataOrdine) = Value
      End Set
    End Property


    Public Overridable Property Fornitore() As Object
      Get
        Return F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.Fornitore)
      End Get
      Set(ByVal Value As Object)
        F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.Fornitore) = Value
      End Set
    End Property


    Public Overridable Property Descrizione() As Object
      Get
        Return F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.Descrizione)
      End Get
      Set(ByVal Value As Object)
        F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.Descrizione) = Value
      End Set
    End Property


    Public Overridable Property MesiPagamento() As Object
      Get
        Return F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.MesiPagamento)
      End Get
      Set(ByVal Value As Object)
        F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.MesiPagamento) = Value
      End Set
    End Property


    Public Overridable Property Acconto() As Object
      Get
        Return F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.Acconto)
      End Get
      Set(ByVal Value As Object)
        F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.Acconto) = Value
      End Set
    End Property


    Public Overridable Property Garanzia() As Object
      Get
        Return F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.Garanzia)
      End Get
      Set(ByVal Value As Object)
        F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.Garanzia) = Value
      End Set
    End Property


    Public Overridable Property TotaleOrdine() As Object
      Get
        Return F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.TotaleOrdine)
      End Get
      Set(ByVal Value As Object)
        F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.TotaleOrdine) = Value
      End Set
    End Property


    Public Overridable Property DataGaranzia() As Object
      Get
        Return F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.DataGaranzia)
      End Get
      Set(ByVal Value As Object)
        F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.DataGaranzia) = Value
      End Set
    End Property


    Public Overridable Property SvincoloGaranzia() As Object
      Get
        Return F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.SvincoloGaranzia)
      End Get
      Set(ByVal Value As Object)
        ' Assigning DBNull.Value here leaves the row in the same state as
        ' SetNull.SvincoloGaranzia.
        F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.SvincoloGaranzia) = Value
      End Set
    End Property


    Public Overridable Property RapportoSALSIL() As Object
      Get
        Return F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.RapportoSALSIL)
      End Get
      Set(ByVal Value As Object)
        F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.RapportoSALSIL) = Value
      End Set
    End Property


    Public Overridable Property Totale() As Object
      Get
        Return F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.Totale)
      End Get
      Set(ByVal Value As Object)
        F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.Totale) = Value
      End Set
    End Property


    Public Overridable Property TotaleOrdinato() As Object
      Get
        Return F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.TotaleOrdinato)
      End Get
      Set(ByVal Value As Object)
        F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.TotaleOrdinato) = Value
      End Set
    End Property


    Public Overridable Property TotaleVarianti() As Object
      Get
        Return F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.TotaleVarianti)
      End Get
      Set(ByVal Value As Object)
        F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.TotaleVarianti) = Value
      End Set
    End Property


    Public Overridable Property TotaleScorpori() As Object
      Get
        Return F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.TotaleScorpori)
      End Get
      Set(ByVal Value As Object)
        ' Like every untyped setter, this writes straight to the record with no conversion of its
        ' own, so a value that the typed setter would turn away at compile time is only rejected
        ' when the DataRow runs.
        F_Record(DirectCast(F_Record.Table, MacroOrdineTable).TypedColumns.TotaleScorpori) = Value
      End Set
    End Property

  End Class

End Class

' The strongly typed DataRowCollection.
Public Class MacroOrdineTypedRowCollection : Inherits clsDataRowCollection

  ''' <summary>
  ''' Stores a reference to the given DataRowCollection in the base field F_Records rather than
  ''' copying it, so rows later added to or removed from the table show up through this wrapper.
  ''' </summary>
  Public Sub New(ByVal tprwcRecords As System.Data.DataRowCollection)
    MyClass.F_Records = tprwcRecords
  End Sub

  ''' <summary>
  ''' Indexes by zero-based position, so an index outside 0 to Count minus 1 fails in the underlying
  ''' collection, and CType throws InvalidCastException when the row at that position was not
  ''' created as a MacroOrdineTypedRow.
  ''' </summary>
  Default Public ReadOnly Property Item(ByVal intIndex As Integer) As MacroOrdineTypedRow
    Get
      Return CType(F_Records(intIndex), MacroOrdineTypedRow)
    End Get
  End Property

  ''' <summary>
  ''' Appends through the base collection and, being Private, can be called only from inside this
  ''' class; a DataRowCollection refuses with ArgumentException a row that is already in it or that
  ''' belongs to another table.
  ''' </summary>
  Private Overloads Sub Add(ByVal Record As MacroOrdineTypedRow)
    MyBase.F_Records.Add(Record)
  End Sub

End Class
