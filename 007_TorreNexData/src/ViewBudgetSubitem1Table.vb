''' <summary>
''' Wraps one row of the ViewBudgetSubitem1 view in four helper objects: typed accessors that
''' convert values, untyped accessors that pass raw objects including DBNull, and separate helpers
''' that test for null and set null. InizializzaOggetti builds all four around the same row, and the
''' row's properties only cast those stored objects, so every helper reads and writes the one
''' underlying DataRow. Typed and untyped accessors find columns through the owning table's
''' TypedColumns, while the null helpers index columns by literal name, so both sets of names must
''' match the table's columns. A companion collection wraps the table's DataRowCollection and casts
''' each indexed row to this row type.
''' </summary>
Public Class ViewBudgetSubitem1TypedRow
  Inherits Framework.Data.clsDataRow

#Region " Costruttori "
  ''' <summary>
  ''' DataRowBuilder cannot be constructed outside System.Data, so instances of this row come from a
  ''' DataTable creating rows, not from direct calls.
  ''' </summary>
  Friend Sub New(ByVal builder As System.Data.DataRowBuilder)
    MyBase.New(builder)
  End Sub

#End Region
#Region " Proprietà "
  ''' <summary>
  ''' Each of these four properties casts an object that InizializzaOggetti stored; if a different
  ''' type were stored, the cast would throw InvalidCastException.
  ''' </summary>
  Public Overridable ReadOnly Property TypedItems() As ViewBudgetSubitem1TypedRowItems
    Get
      Return CType(F_TypedRow, ViewBudgetSubitem1TypedRowItems)
    End Get
  End Property
  Public Overridable ReadOnly Property NoTypedItems() As ViewBudgetSubitem1NoTypedRowItems
    Get
      Return CType(F_NoTypedRow, ViewBudgetSubitem1NoTypedRowItems)
    End Get
  End Property
  Public Overridable ReadOnly Property [IsNull]() As ViewBudgetSubitem1IsNull
    Get
      Return CType(F_IsNullItem, ViewBudgetSubitem1IsNull)
    End Get
  End Property
  Public Overridable ReadOnly Property [SetNull]() As ViewBudgetSubitem1SetNull
    Get
      Return CType(F_SetNullItem, ViewBudgetSubitem1SetNull)
    End Get
  End Property

#End Region
#Region " Oggetti "
  ''' <summary>
  ''' Creates each helper once around Me, so all four share this row, and the properties above
  ''' return these same instances rather than building new ones per access.
  ''' </summary>
  Protected Overrides Sub InizializzaOggetti()
    F_TypedRow = New ViewBudgetSubitem1TypedRowItems(Me)
    F_NoTypedRow = New ViewBudgetSubitem1NoTypedRowItems(Me)
    F_IsNullItem = New ViewBudgetSubitem1IsNull(Me)
    F_SetNullItem = New ViewBudgetSubitem1SetNull(Me)
  End Sub
  ''' <summary>
  ''' Each function reports whether its column currently holds DBNull.Value, looking the column up
  ''' by literal name. A name with no matching column makes the DataRow indexer throw
  ''' ArgumentException.
  ''' </summary>
  Public Class ViewBudgetSubitem1IsNull
    Inherits Framework.Data.DataRowIsNullItem

#Region " Costruttori "
    Friend Sub New(ByVal dtrwRecord As DataRow)
      MyBase.New(dtrwRecord)
    End Sub



#End Region

    ''' <summary>
    ''' Takes no row, unlike the overload above, so nothing here supplies F_Record for the functions
    ''' below.
    ''' </summary>
    Friend Sub New()
      MyBase.New()
    End Sub

#Region " Proprietà "
    Public Overridable Function [IDItem]() As Boolean
      Return IsDBNull(F_Record("IDItem"))
    End Function
    Public Overridable Function Descrizione() As Boolean
      Return IsDBNull(F_Record("Descrizione"))
    End Function
    Public Overridable Function Ordine() As Boolean
      Return IsDBNull(F_Record("Ordine"))
    End Function
    Public Overridable Function CostoPrevisto() As Boolean
      Return IsDBNull(F_Record("CostoPrevisto"))
    End Function
    Public Overridable Function CostoPrevistoTotale() As Boolean
      Return IsDBNull(F_Record("CostoPrevistoTotale"))
    End Function
    Public Overridable Function Figli() As Boolean
      Return IsDBNull(F_Record("Figli"))
    End Function

#End Region

  End Class
  ''' <summary>
  ''' Each method writes DBNull.Value into its column by literal name through the DataRow indexer,
  ''' so column rules such as disallowed nulls are enforced by the DataTable, not here.
  ''' </summary>
  Public Class ViewBudgetSubitem1SetNull
    Inherits Framework.Data.DataRowSetNullItem

#Region " Costruttori "
    Friend Sub New(ByVal dtrwRecord As DataRow)
      MyBase.New(dtrwRecord)
    End Sub

#End Region

    Friend Sub New()
      MyBase.New()
    End Sub

#Region " Proprietà "
    Public Overridable Sub [IDItem]()
      F_Record("IDItem") = DBNull.Value
    End Sub
    Public Overridable Sub Descrizione()
      F_Record("Descrizione") = DBNull.Value
    End Sub
    Public Overridable Sub Ordine()
      F_Record("Ordine") = DBNull.Value
    End Sub
    Public Overridable Sub CostoPrevisto()
      F_Record("CostoPrevisto") = DBNull.Value
    End Sub
    Public Overridable Sub CostoPrevistoTotale()
      F_Record("CostoPrevistoTotale") = DBNull.Value
    End Sub
    Public Overridable Sub Figli()
      F_Record("Figli") = DBNull.Value
    End Sub

#End Region

  End Class
  ''' <summary>
  ''' Getters fetch through RestituisciValoreCampo and convert with CInt, CStr or CDbl; setters
  ''' write the value straight into the column. Both locate the column via the owning table's
  ''' TypedColumns, so F_Record.Table must be a ViewBudgetSubitem1Table or the CType throws
  ''' InvalidCastException.
  ''' </summary>
  Public Class ViewBudgetSubitem1TypedRowItems
    Inherits Framework.Data.clsDataRowTypedItems

#Region " Costruttori "
    Friend Sub New(ByVal dtrwRecord As DataRow)
      MyBase.New(dtrwRecord)
    End Sub

#End Region

    Friend Sub New()
      MyBase.New()
    End Sub

#Region " Proprietà "
    Public Overridable Property [IDSubitem1]() As Integer
      Get
        ' CInt rounds a fractional value to the nearest integer, taking the even one at .5, so a
        ' stored 2.5 reads back as 2 and 3.5 as 4.
        Return CInt(RestituisciValoreCampo(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.[IDSubitem1]))
      End Get
      Set(ByVal Value As Integer)
        F_Record(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.[IDSubitem1]) = Value
      End Set
    End Property
    Public Overridable Property [IDItem]() As Integer
      Get
        Return CInt(RestituisciValoreCampo(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.[IDItem]))
      End Get
      Set(ByVal Value As Integer)
        F_Record(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.[IDItem]) = Value
      End Set
    End Property
    Public Overridable Property Descrizione() As String
      Get
        Return CStr(RestituisciValoreCampo(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.Descrizione))
      End Get
      Set(ByVal Value As String)
        F_Record(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.Descrizione) = Value
      End Set
    End Property
    Public Overridable Property [Ordine]() As Integer
      Get
        Return CInt(RestituisciValoreCampo(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.[Ordine]))
      End Get
      Set(ByVal Value As Integer)
        F_Record(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.[Ordine]) = Value
      End Set
    End Property
    Public Overridable Property CostoPrevisto() As Double
      Get
        Return CDbl(RestituisciValoreCampo(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.CostoPrevisto))
      End Get
      Set(ByVal Value As Double)
        F_Record(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.CostoPrevisto) = Value
      End Set
    End Property
    ''' <summary>
    ''' There is no setter here, but the column can still be cleared through
    ''' SetNull.CostoPrevistoTotale or written by indexing the DataRow directly.
    ''' </summary>
    Public Overridable ReadOnly Property CostoPrevistoTotale() As Double
      Get
        Return CDbl(RestituisciValoreCampo(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.CostoPrevistoTotale))
      End Get
    End Property
    Public Overridable Property [Figli]() As Integer
      Get
        Return CInt(RestituisciValoreCampo(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.[Figli]))
      End Get
      Set(ByVal Value As Integer)
        F_Record(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.[Figli]) = Value
      End Set
    End Property

#End Region

  End Class
  ''' <summary>
  ''' Passes column values through as Object with no conversion, so a null column reads back as
  ''' DBNull.Value, and setters accept any object, leaving type checks to the DataColumn.
  ''' </summary>
  Public Class ViewBudgetSubitem1NoTypedRowItems
    Inherits Framework.Data.clsDataRowItems

#Region " Costruttori "
    Friend Sub New(ByVal dtrwRecord As DataRow)
      MyBase.New(dtrwRecord)
    End Sub

#End Region

    Friend Sub New()
      MyBase.New()
    End Sub

#Region " Proprietà "
    Public Overridable Property [IDSubitem1]() As Object
      Get
        Return F_Record(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.[IDSubitem1])
      End Get
      Set(ByVal Value As Object)
        F_Record(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.[IDSubitem1]) = Value
      End Set
    End Property
    Public Overridable Property [IDItem]() As Object
      Get
        Return F_Record(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.[IDItem])
      End Get
      Set(ByVal Value As Object)
        F_Record(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.[IDItem]) = Value
      End Set
    End Property
    Public Overridable Property Descrizione() As Object
      Get
        Return F_Record(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.Descrizione)
      End Get
      Set(ByVal Value As Object)
        F_Record(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.Descrizione) = Value
      End Set
    End Property
    Public Overridable Property [Ordine]() As Object
      Get
        Return F_Record(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.[Ordine])
      End Get
      Set(ByVal Value As Object)
        F_Record(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.[Ordine]) = Value
      End Set
    End Property
    Public Overridable Property CostoPrevisto() As Object
      Get
        Return F_Record(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.CostoPrevisto)
      End Get
      Set(ByVal Value As Object)
        F_Record(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.CostoPrevisto) = Value
      End Set
    End Property
    ''' <summary>
    ''' Read-only like its typed counterpart; it returns the raw object, DBNull.Value included.
    ''' </summary>
    Public Overridable ReadOnly Property CostoPrevistoTotale() As Object
      Get
        Return F_Record(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.CostoPrevistoTotale)
      End Get
    End Property
    Public Overridable Property [Figli]() As Object
      Get
        Return F_Record(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.[Figli])
      End Get
      Set(ByVal Value As Object)
        F_Record(CType(F_Record.Table, ViewBudgetSubitem1Table).TypedColumns.[Figli]) = Value
      End Set
    End Property

#End Region

  End Class

#End Region

End Class
''' <summary>
''' Holds a reference to an existing DataRowCollection rather than a copy, so rows added to or
''' removed from the table show up here at once.
''' </summary>
Public Class ViewBudgetSubitem1TypedRowCollection
  Inherits Framework.Data.clsDataRowCollection

  Public Sub New(ByVal tprwcRecords As DataRowCollection)
    F_Records = tprwcRecords
  End Sub

#Region " Proprietà "
  ''' <summary>
  ''' An index outside 0 to Count-1 throws IndexOutOfRangeException from the underlying collection;
  ''' a row of another type throws InvalidCastException.
  ''' </summary>
  Public Default ReadOnly Property Item(ByVal intIndex As Integer) As ViewBudgetSubitem1TypedRow
    Get
      Return CType(F_Records(intIndex), ViewBudgetSubitem1TypedRow)
    End Get
  End Property

#End Region
#Region " Oggetti "
  ''' <summary>
  ''' Appends to the table's own row collection; DataRowCollection.Add throws ArgumentException if
  ''' the row already belongs to this table or to another one.
  ''' </summary>
  Private Sub Add(ByVal Record As ViewBudgetSubitem1TypedRow)
    F_Records.Add(Record)
  End Sub

#End Region

End Class
