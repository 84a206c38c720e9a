' Gives typed access to the twelve columns of rows held in a PredecessoreTable, and wraps that
' table's DataRowCollection so rows come back as PredecessoreTypedRow by index. Each
' PredecessoreTypedRow builds four helper objects, all bound to itself: one reads and writes
' values as Integer or String, one reads and writes raw Object values, one tests each column for
' DBNull and one stores DBNull into it. All four act on the same underlying DataRow, so a value
' written through one helper is seen at once through the others. The typed and untyped helpers
' find columns through the owning table's TypedColumns, while the null helpers find them by
' literal column name, so both must match the table schema.
Option Explicit On

Imports Framework.Data

#Region "PredecessoreTypedRow"
''' <summary>
''' Row type created by the table's row factory; callers reach its columns only through the four
''' helper properties below, never through separate fields per column.
''' </summary>
Public Class PredecessoreTypedRow
  Inherits clsDataRow

#Region " contructors"

  ''' <summary>
  ''' DataRowBuilder has no public constructor, so rows of this class can only come from a DataTable
  ''' creating them; being Friend also keeps construction inside this assembly.
  ''' </summary>
  Friend Sub New(ByVal builder As System.Data.DataRowBuilder)
    MyBase.New(builder)
  End Sub

#End Region

#Region " collections methods"

#Region " items get "

  ''' <summary>
  ''' Returns the helper stored by InizializzaOggetti, so repeated calls give the same instance
  ''' rather than a new wrapper each time.
  ''' </summary>
  Public Overridable ReadOnly Property TypedItems() As PredecessoreTypedRowItems
    Get
      Return F_TypedRow
    End Get
  End Property
  ''' <summary>
  ''' Raw Object counterpart of TypedItems, useful when a caller must see DBNull.Value itself
  ''' instead of a converted value.
  ''' </summary>
  Public Overridable ReadOnly Property NoTypedItems() As PredecessoreNoTypedRowItems
    Get
      Return F_NoTypedRow
    End Get
  End Property

#End Region

#Region " items null check & set "

  ''' <summary>
  ''' Pair this with NoTypedItems or TypedItems: check IsNull first when a column may be empty,
  ''' because the typed getters convert the stored value.
  ''' </summary>
  Public Overridable ReadOnly Property IsNull() As PredecessoreIsNull
    Get
      Return F_IsNullItem
    End Get
  End Property
  Public Overridable ReadOnly Property SetNull() As PredecessoreSetNull
    Get
      Return F_SetNullItem
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Every helper receives Me as its record, which is what makes them share one row state; a
  ''' subclass overriding this must still assign all four fields, or the matching property returns
  ''' whatever the field held before.
  ''' </summary>
  Protected Overrides Sub InizializzaOggetti()
    F_TypedRow = New PredecessoreTypedRowItems(Me)
    F_NoTypedRow = New PredecessoreNoTypedRowItems(Me)
    F_IsNullItem = New PredecessoreIsNull(Me)
    F_SetNullItem = New PredecessoreSetNull(Me)
  End Sub

#End Region

#Region " DataRowIsNullItem"

  ''' <summary>
  ''' Reports, per column, whether the cell currently holds DBNull; it reads only and never changes
  ''' the row.
  ''' </summary>
  Public Class PredecessoreIsNull
    Inherits DataRowIsNullItem

#Region " constructor "

    Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
      MyBase.New(dtrwRecord)
    End Sub
    ''' <summary>
    ''' Passes no row, so these functions work only once the base class has given F_Record a row.
    ''' </summary>
    Friend Sub New()
      MyBase.New()
    End Sub

#End Region

    Public Overridable Function IDPredecessore() As Boolean
      ' The column is found by its name string, so a renamed or missing column raises
      ' ArgumentException from DataRow.Item here even though the TypedColumns based properties may
      ' still compile. Example: a new row whose IDPredecessore was never set and has no default
      ' holds DBNull, so this returns True.
      Dim fctReturn As Boolean = IsDBNull(F_Record.Item("IDPredecessore"))

      Return fctReturn
    End Function
    Public Overridable Function IDItem() As Boolean
      Dim fctReturn As Boolean = IsDBNull(F_Record.Item("IDItem"))

      Return fctReturn
    End Function
    Public Overridable Function IDSubitem1() As Boolean
      Dim fctReturn As Boolean = IsDBNull(F_Record.Item("IDSubitem1"))

      Return fctReturn
    End Function
    Public Overridable Function IDSubitem2() As Boolean
      Dim fctReturn As Boolean = IsDBNull(F_Record.Item("IDSubitem2"))

      Return fctReturn
    End Function
    Public Overridable Function IDItemPredecessore() As Boolean
      Dim fctReturn As Boolean = IsDBNull(F_Record.Item("IDItemPredecessore"))

      Return fctReturn
    End Function
    Public Overridable Function IDSubitem1Predecessore() As Boolean
      Dim fctReturn As Boolean = IsDBNull(F_Record.Item("IDSubitem1Predecessore"))

      Return fctReturn
    End Function
    Public Overridable Function IDSubitem2Predecessore() As Boolean
      Dim fctReturn As Boolean = IsDBNull(F_Record.Item("IDSubitem2Predecessore"))

      Return fctReturn
    End Function
    Public Overridable Function Relazione() As Boolean
      Dim fctReturn As Boolean = IsDBNull(F_Record.Item("Relazione"))

      Return fctReturn
    End Function
    ''' <summary>
    ''' Example: with the Ritardo cell empty this returns True while NoTypedItems.Ritardo returns
    ''' DBNull.Value; what TypedItems.Ritardo returns then depends on how RestituisciValoreCampo
    ''' treats the Nothing it is given.
    ''' </summary>
    Public Overridable Function Ritardo() As Boolean
      Dim fctReturn As Boolean = IsDBNull(F_Record.Item("Ritardo"))

      Return fctReturn
    End Function
    Public Overridable Function Codice() As Boolean
      Dim fctReturn As Boolean = IsDBNull(F_Record.Item("Codice"))

      Return fctReturn
    End Function
    Public Overridable Function CodiceCliente() As Boolean
      Dim fctReturn As Boolean = IsDBNull(F_Record.Item("CodiceCliente"))

      Return fctReturn
    End Function
    Public Overridable Function Descrizione() As Boolean
      Dim fctReturn As Boolean = IsDBNull(F_Record.Item("Descrizione"))

      Return fctReturn
    End Function

  End Class

#End Region

#Region " DataRowSetNullItem"

  ''' <summary>
  ''' Clears single columns to DBNull; this is the only helper here that writes a null, since the
  ''' typed setters take Integer or String.
  ''' </summary>
  Public Class PredecessoreSetNull
    Inherits DataRowSetNullItem

#Region " constructor "

    Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
      MyBase.New(dtrwRecord)
    End Sub
    Friend Sub New()
      MyBase.New()
    End Sub

#End Region

    Public Overridable Sub IDPredecessore()
      ' DataRow raises NoNullAllowedException when the column has AllowDBNull set to False, so
      ' only nullable columns can be cleared this way; on an unchanged row the write also moves
      ' RowState to Modified.
      F_Record.Item("IDPredecessore") = System.DBNull.Value
    End Sub
    Public Overridable Sub IDItem()
      F_Record.Item("IDItem") = System.DBNull.Value
    End Sub
    Public Overridable Sub IDSubitem1()
      F_Record.Item("IDSubitem1") = System.DBNull.Value
    End Sub
    Public Overridable Sub IDSubitem2()
      F_Record.Item("IDSubitem2") = System.DBNull.Value
    End Sub
    Public Overridable Sub IDItemPredecessore()
      F_Record.Item("IDItemPredecessore") = System.DBNull.Value
    End Sub
    Public Overridable Sub IDSubitem1Predecessore()
      F_Record.Item("IDSubitem1Predecessore") = System.DBNull.Value
    End Sub
    Public Overridable Sub IDSubitem2Predecessore()
      F_Record.Item("IDSubitem2Predecessore") = System.DBNull.Value
    End Sub
    Public Overridable Sub Relazione()
      F_Record.Item("Relazione") = System.DBNull.Value
    End Sub
    Public Overridable Sub Ritardo()
      F_Record.Item("Ritardo") = System.DBNull.Value
    End Sub
    Public Overridable Sub Codice()
      F_Record.Item("Codice") = System.DBNull.Value
    End Sub
    Public Overridable Sub CodiceCliente()
      F_Record.Item("CodiceCliente") = System.DBNull.Value
    End Sub
    Public Overridable Sub Descrizione()
      ' Same rule as the other setters: the name must match the schema exactly, or DataRow.Item
      ' raises ArgumentException.
      F_Record.Item("Descrizione") = System.DBNull.Value
    End Sub

  End Class

#End Region

#Region " DataRowTypedItems"

  ''' <summary>
  ''' Converts between the row's stored values and Integer or String; reads go through
  ''' RestituisciValoreCampo, while writes go straight to the DataRow.
  ''' </summary>
  Public Class PredecessoreTypedRowItems
    Inherits clsDataRowTypedItems

#Region " constructor "

    Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
      MyBase.New(dtrwRecord)
    End Sub
    Friend Sub New()
      MyBase.New()
    End Sub

#End Region

    Public Overridable Property IDPredecessore() As Integer
      Get
        ' The row's Table is cast to PredecessoreTable to reach TypedColumns, so this raises
        ' InvalidCastException if the row belongs to any other table type; Nothing is passed as
        ' the second argument to RestituisciValoreCampo.
        Dim fctReturn As Integer = RestituisciValoreCampo(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDPredecessore, Nothing)

        Return fctReturn
      End Get
      Set(ByVal Value As Integer)
        ' The Integer is stored as is; because Value is an Integer it can never be DBNull, so
        ' clearing this column needs SetNull.IDPredecessore.
        F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDPredecessore) = Value
      End Set
    End Property
    Public Overridable Property IDItem() As Integer
      Get
        Dim fctReturn As Integer = RestituisciValoreCampo(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDItem, Nothing)

        Return fctReturn
      End Get
      Set(ByVal Value As Integer)
        F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDItem) = Value
      End Set
    End Property
    Public Overridable Property IDSubitem1() As Integer
      Get
        Dim fctReturn As Integer = RestituisciValoreCampo(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDSubitem1, Nothing)

        Return fctReturn
      End Get
      Set(ByVal Value As Integer)
        F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDSubitem1) = Value
      End Set
    End Property
    Public Overridable Property IDSubitem2() As Integer
      Get
        Dim fctReturn As Integer = RestituisciValoreCampo(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDSubitem2, Nothing)

        Return fctReturn
      End Get
      Set(ByVal Value As Integer)
        F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDSubitem2) = Value
      End Set
    End Property
    Public Overridable Property IDItemPredecessore() As Integer
      Get
        Dim fctReturn As Integer = RestituisciValoreCampo(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDItemPredecessore, Nothing)

        Return fctReturn
      End Get
      Set(ByVal Value As Integer)
        F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDItemPredecessore) = Value
      End Set
    End Property
    Public Overridable Property IDSubitem1Predecessore() As Integer
      Get
        Dim fctReturn As Integer = RestituisciValoreCampo(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDSubitem1Predecessore, Nothing)

        Return fctReturn
      End Get
      Set(ByVal Value As Integer)
        F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDSubitem1Predecessore) = Value
      End Set
    End Property
    Public Overridable Property IDSubitem2Predecessore() As Integer
      Get
        Dim fctReturn As Integer = RestituisciValoreCampo(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDSubitem2Predecessore, Nothing)

        Return fctReturn
      End Get
      Set(ByVal Value As Integer)
        F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDSubitem2Predecessore) = Value
      End Set
    End Property
    Public Overridable Property Relazione() As Integer
      Get
        Dim fctReturn As Integer = RestituisciValoreCampo(CType(F_Record.Table, PredecessoreTable).TypedColumns.Relazione, Nothing)

        Return fctReturn
      End Get
      Set(ByVal Value As Integer)
        F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.Relazione) = Value
      End Set
    End Property
    ''' <summary>
    ''' Same pattern as the other Integer columns: read through RestituisciValoreCampo, written
    ''' straight to the cell found through TypedColumns.
    ''' </summary>
    Public Overridable Property Ritardo() As Integer
      Get
        Dim fctReturn As Integer = RestituisciValoreCampo(CType(F_Record.Table, PredecessoreTable).TypedColumns.Ritardo, Nothing)

        Return fctReturn
      End Get
      Set(ByVal Value As Integer)
        F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.Ritardo) = Value
      End Set
    End Property
    ''' <summary>
    ''' String columns follow the same read path; setting Nothing here passes Nothing to
    ''' DataRow.Item, which is not the same call as SetNull.Codice.
    ''' </summary>
    Public Overridable Property Codice() As String
      Get
        Dim fctReturn As String = RestituisciValoreCampo(CType(F_Record.Table, PredecessoreTable).TypedColumns.Codice, Nothing)

        Return fctReturn
      End Get
      Set(ByVal Value As String)
        F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.Codice) = Value
      End Set
    End Property
    Public Overridable Property CodiceCliente() As String
      Get
        Dim fctReturn As String = RestituisciValoreCampo(CType(F_Record.Table, PredecessoreTable).TypedColumns.CodiceCliente, Nothing)

        Return fctReturn
      End Get
      Set(ByVal Value As String)
        F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.CodiceCliente) = Value
      End Set
    End Property
    Public Overridable Property Descrizione() As String
      Get
        Dim fctReturn As String = RestituisciValoreCampo(CType(F_Record.Table, PredecessoreTable).TypedColumns.Descrizione, Nothing)

        Return fctReturn
      End Get
      Set(ByVal Value As String)
        ' Last typed column; a column added to the table needs matching members in all four helper
        ' classes to stay reachable through them.
        F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.Descrizione) = Value
      End Set
    End Property

  End Class

#End Region

#Region " DataRowNoTypedItems"

  ''' <summary>
  ''' Passes values through without conversion in either direction, so callers handle DBNull and
  ''' type checks themselves.
  ''' </summary>
  Public Class PredecessoreNoTypedRowItems
    Inherits clsDataRowItems

#Region " constructor "

    Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
      MyBase.New(dtrwRecord)
    End Sub
    Friend Sub New()
      MyBase.New()
    End Sub

#End Region

    Public Overridable Property IDPredecessore() As Object
      Get
        ' No conversion happens, so an empty cell comes back as DBNull.Value and a filled one as
        ' the boxed column value.
        Dim fctReturn As Object = F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDPredecessore)

        Return fctReturn
      End Get
      Set(ByVal Value As Object)
        ' DataRow converts Value to the column's DataType or raises ArgumentException; for
        ' example, if the column's DataType is Int32, the string "5" is stored as 5, while "abc"
        ' is rejected and the cell keeps its old value.
        F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDPredecessore) = Value
      End Set
    End Property
    Public Overridable Property IDItem() As Object
      Get
        Dim fctReturn As Object = F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDItem)

        Return fctReturn
      End Get
      Set(ByVal Value As Object)
        F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDItem) = Value
      End Set
    End Property
    Public Overridable Property IDSubitem1() As Object
      Get
        Dim fctReturn As Object = F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDSubitem1)

        Return fctReturn
      End Get
      Set(ByVal Value As Object)
        F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDSubitem1) = Value
      End Set
    End Property
    Public Overridable Property IDSubitem2() As Object
      Get
        Dim fctReturn As Object = F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDSubitem2)

        Return fctReturn
      End Get
      Set(ByVal Value As Object)
        F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDSubitem2) = Value
      End Set
    End Property
    Public Overridable Property IDItemPredecessore() As Object
      Get
        Dim fctReturn As Object = F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDItemPredecessore)

        Return fctReturn
      End Get
      Set(ByVal Value As Object)
        F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDItemPredecessore) = Value
      End Set
    End Property
    Public Overridable Property IDSubitem1Predecessore() As Object
      Get
        Dim fctReturn As Object = F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDSubitem1Predecessore)

        Return fctReturn
      End Get
      Set(ByVal Value As Object)
        F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDSubitem1Predecessore) = Value
      End Set
    End Property
    Public Overridable Property IDSubitem2Predecessore() As Object
      Get
        Dim fctReturn As Object = F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDSubitem2Predecessore)

        Return fctReturn
      End Get
      Set(ByVal Value As Object)
        F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.IDSubitem2Predecessore) = Value
      End Set
    End Property
    Public Overridable Property Relazione() As Object
      Get
        Dim fctReturn As Object = F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.Relazione)

        Return fctReturn
      End Get
      Set(ByVal Value As Object)
        F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.Relazione) = Value
      End Set
    End Property
    ''' <summary>
    ''' Reading an empty Ritardo here gives DBNull.Value rather than a number, which is the same
    ''' state IsNull.Ritardo reports as True.
    ''' </summary>
    Public Overridable Property Ritardo() As Object
      Get
        Dim fctReturn As Object = F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.Ritardo)

        Return fctReturn
      End Get
      Set(ByVal Value As Object)
        F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.Ritardo) = Value
      End Set
    End Property
    Public Overridable Property Codice() As Object
      Get
        Dim fctReturn As Object = F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.Codice)

        Return fctReturn
      End Get
      Set(ByVal Value As Object)
        F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.Codice) = Value
      End Set
    End Property
    Public Overridable Property CodiceCliente() As Object
      Get
        Dim fctReturn As Object = F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.CodiceCliente)

        Return fctReturn
      End Get
      Set(ByVal Value As Object)
        F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.CodiceCliente) = Value
      End Set
    End Property
    Public Overridable Property Descrizione() As Object
      Get
        Dim fctReturn As Object = F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.Descrizione)

        Return fctReturn
      End Get
      Set(ByVal Value As Object)
        ' Assigning DBNull.Value through this setter has the same effect as SetNull.Descrizione,
        ' including the NoNullAllowedException rule for non-nullable columns.
        F_Record.Item(CType(F_Record.Table, PredecessoreTable).TypedColumns.Descrizione) = Value
      End Set
    End Property

  End Class

#End Region

End Class
#End Region

#Region "PredecessoreTypedRowCollection"
''' <summary>
''' Thin view over a table's DataRowCollection that hands back rows already cast to
''' PredecessoreTypedRow.
''' </summary>
Public Class PredecessoreTypedRowCollection
  Inherits clsDataRowCollection


#Region " contructors"

  ''' <summary>
  ''' Keeps a reference to the given collection, not a snapshot, so rows added to or removed from
  ''' the table later are seen through this wrapper.
  ''' </summary>
  Public Sub New(ByVal tprwcRecords As System.Data.DataRowCollection)
    F_Records = tprwcRecords
  End Sub

#End Region

#Region " collections methods"

#Region " items get / add "

  ''' <summary>
  ''' DataRowCollection raises IndexOutOfRangeException for an index below 0 or at or past Count;
  ''' the cast raises InvalidCastException if the table produced rows of another class.
  ''' </summary>
  Default Public ReadOnly Property Item(ByVal intIndex As Integer) As PredecessoreTypedRow
    Get
      Dim fctReturn As PredecessoreTypedRow = CType(F_Records.Item(intIndex), PredecessoreTypedRow)

      Return fctReturn
    End Get
  End Property
  ''' <summary>
  ''' DataRowCollection.Add raises an exception if the row already belongs to a table or to a
  ''' different table, so only new rows from the same table can be added.
  ''' </summary>
  Private Sub Add(ByVal Record As PredecessoreTypedRow)
    F_Records.Add(Record)
  End Sub

#End Region

#End Region

End Class
#End Region
