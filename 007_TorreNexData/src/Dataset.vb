' Wraps ADO.NET rows and tables with named accessors for two views: a detail summary with
' identifiers, text fields and many Double amounts, and a supplier table with two columns. Each
' summary row builds four helper objects (typed values, raw values, DBNull tests and DBNull
' writers), all bound to that same row, so a value written through one is seen at once by the
' others. The typed and raw helpers reach their columns through the TypedColumns of the row's
' owning table, while the null helpers look columns up by name string. The supplier table declares
' its columns in CreaColonne, wraps its rows in CreaOggetti, and tells the DataTable which row
' class to build through NewRowFromBuilder and GetRowType.
Option Explicit On
Option Strict On

Imports Framework.Data

#Region "ViewDettaglioSummaryTable"

''' <summary>
''' Typed row of the summary view; the properties below only cast the base-class fields that
''' InizializzaOggetti fills with the four helper objects.
''' </summary>
Public Class ViewDettaglioSummaryTypedRow
    Inherits clsDataRow
    ''' <summary>
    ''' Friend because rows are meant to come from a DataTable that passes its DataRowBuilder, not
    ''' from direct construction elsewhere.
    ''' </summary>
    Friend Sub New(ByVal builder As DataRowBuilder)
        MyBase.New(builder)
    End Sub

#Region " Oggetti rapidi per lettura dei parametri della riga "

    ''' <summary>
    ''' Typed getters and setters; values pass through RestituisciValoreCampo before being converted
    ''' to Integer, String or Double.
    ''' </summary>
    Public Overridable ReadOnly Property TypedItems() As ViewDettaglioSummaryTypedRowItems
        Get
            ' The cast holds because InizializzaOggetti stores exactly this type; a subclass
            ' override that stored another type would make this throw InvalidCastException.
            Return CType(F_TypedRow, ViewDettaglioSummaryTypedRowItems)
        End Get
    End Property

    ''' <summary>
    ''' Raw accessors returning the stored Object as is, DBNull included, with no conversion.
    ''' </summary>
    Public Overridable ReadOnly Property NoTypedItems() As ViewDettaglioSummaryNoTypedRowItems
        Get
            Return CType(F_NoTypedRow, ViewDettaglioSummaryNoTypedRowItems)
        End Get
    End Property

#End Region

#Region " Oggetti rapidi per l'impostazione dei parametri della riga "

    ''' <summary>
    ''' Boolean tests per column, useful before reading a typed property whose conversion may not
    ''' accept DBNull.
    ''' </summary>
    Public Overridable ReadOnly Property IsNull() As ViewDettaglioSummaryIsNull
        Get
            Return CType(F_IsNullItem, ViewDettaglioSummaryIsNull)
        End Get
    End Property

    ''' <summary>
    ''' Clears single columns to DBNull, the only way this class offers to write the read-only
    ''' amount columns from Budget_A onward.
    ''' </summary>
    Public Overridable ReadOnly Property SetNull() As ViewDettaglioSummarySetNull
        Get
            Return CType(F_SetNullItem, ViewDettaglioSummarySetNull)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Every helper is given Me, so all four share this row as their record and none keeps its own
    ''' copy of the values.
    ''' </summary>
    Protected Overrides Sub InizializzaOggetti()
        F_TypedRow = New ViewDettaglioSummaryTypedRowItems(Me)
        F_NoTypedRow = New ViewDettaglioSummaryNoTypedRowItems(Me)
        F_IsNullItem = New ViewDettaglioSummaryIsNull(Me)
        F_SetNullItem = New ViewDettaglioSummarySetNull(Me)

    End Sub

#Region " ViewDettaglioSummaryIsNull "

    ''' <summary>
    ''' Each function reports whether its column currently holds DBNull.Value, reading the column by
    ''' its name string rather than through TypedColumns.
    ''' </summary>
    Public Class ViewDettaglioSummaryIsNull
        Inherits DataRowIsNullItem
        ''' <summary>
        ''' The incoming DataRow is cast to clsDataRow; passing a plain DataRow of another table
        ''' class fails here with InvalidCastException.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(CType(dtrwRecord, clsDataRow))
        End Sub
        Friend Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Item(name) throws ArgumentException if the row's table has no column of that name, so
        ''' this never returns False for a missing column.
        ''' </summary>
        Public Overridable Function IDItem() As Boolean
            Dim isitReturn As Boolean = IsDBNull(F_Record.Item("IDItem"))
            Return isitReturn
        End Function
        Public Overridable Function IDProgetto() As Boolean
            Dim isitReturn As Boolean = IsDBNull(F_Record.Item("IDProgetto"))
            Return isitReturn
        End Function
        Public Overridable Function Ordine() As Boolean
            Dim isitReturn As Boolean = IsDBNull(F_Record.Item("Ordine"))
            Return isitReturn
        End Function
        Public Overridable Function Codice() As Boolean
            Dim isitReturn As Boolean = IsDBNull(F_Record.Item("Codice"))
            Return isitReturn
        End Function
        Public Overridable Function CodiceCliente() As Boolean
            Dim isitReturn As Boolean = IsDBNull(F_Record.Item("CodiceCliente"))
            Return isitReturn
        End Function
        Public Overridable Function Descrizione() As Boolean
            Dim isitReturn As Boolean = IsDBNull(F_Record.Item("Descrizione"))
            Return isitReturn
        End Function
        Public Overridable Function Budget_A() As Boolean
            Dim isitReturn As Boolean = IsDBNull(F_Record.Item("Budget_A"))
            Return isitReturn
        End Function
        Public Overridable Function BudgetIndicizzato_A1() As Boolean
            Dim isitReturn As Boolean = IsDBNull(F_Record.Item("BudgetIndicizzato_A1"))
            Return isitReturn
        End Function
        Public Overridable Function Ordini_B() As Boolean
            Dim isitReturn As Boolean = IsDBNull(F_Record.Item("Ordini_B"))
            Return isitReturn
        End Function
        Public Overridable Function Varianti_C() As Boolean
            Dim isitReturn As Boolean = IsDBNull(F_Record.Item("Varianti_C"))
            Return isitReturn
        End Function
        Public Overridable Function Scorpori_D() As Boolean
            Dim isitReturn As Boolean = IsDBNull(F_Record.Item("Scorpori_D"))
            Return isitReturn
        End Function
        ''' <summary>
        ''' The name string starts with a lower-case letter while the typed accessor uses
        ''' TypedColumns.App_CostiInterni_D1; lookup by name in a DataColumnCollection falls back to
        ''' a case-insensitive match, so both reach the same column when only one column fits.
        ''' </summary>
        Public Overridable Function App_CostiInterni_D1() As Boolean
            Dim isitReturn As Boolean = IsDBNull(F_Record.Item("app_CostiInterni_D1"))
            Return isitReturn
        End Function
        Public Overridable Function CostiInterni_D1() As Boolean
            Dim isitReturn As Boolean = IsDBNull(F_Record.Item("CostiInterni_D1"))
            Return isitReturn
        End Function
        Public Overridable Function DaOrdinare_E() As Boolean
            Dim isitReturn As Boolean = IsDBNull(F_Record.Item("DaOrdinare_E"))
            Return isitReturn
        End Function
        Public Overridable Function Imprevisti_F() As Boolean
            Dim isitReturn As Boolean = IsDBNull(F_Record.Item("Imprevisti_F"))
            Return isitReturn
        End Function
        Public Overridable Function SALAttuale_I() As Boolean
            Dim isitReturn As Boolean = IsDBNull(F_Record.Item("SALAttuale_I"))
            Return isitReturn
        End Function
        Public Overridable Function BCWPPR_I() As Boolean
            Dim isitReturn As Boolean = IsDBNull(F_Record.Item("BCWPPR_I"))
            Return isitReturn
        End Function
        Public Overridable Function ProduzioneAFinire_L() As Boolean
            Dim isitReturn As Boolean = IsDBNull(F_Record.Item("ProduzioneAFinire_L"))
            Return isitReturn
        End Function
    End Class

#End Region

#Region " ViewDettaglioSummarySetNull "

    ''' <summary>
    ''' Each method writes DBNull.Value into one column by name; the write raises
    ''' NoNullAllowedException when that column does not allow DBNull.
    ''' </summary>
    Public Class ViewDettaglioSummarySetNull
        Inherits DataRowSetNullItem
        ''' <summary>
        ''' Same cast rule as the IsNull helper: the record must be a clsDataRow.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(CType(dtrwRecord, clsDataRow))
        End Sub
        Friend Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Setting a value through DataRow.Item marks the row Modified if it was Unchanged, so
        ''' clearing a key column here shows up as a change when the table is later saved.
        ''' </summary>
        Public Overridable Sub IDItem()
            F_Record.Item("IDItem") = System.DBNull.Value
        End Sub
        Public Overridable Sub IDProgetto()
            F_Record.Item("IDProgetto") = System.DBNull.Value
        End Sub
        Public Overridable Sub Ordine()
            F_Record.Item("Ordine") = System.DBNull.Value
        End Sub
        Public Overridable Sub Codice()
            F_Record.Item("Codice") = System.DBNull.Value
        End Sub
        Public Overridable Sub CodiceCliente()
            F_Record.Item("CodiceCliente") = System.DBNull.Value
        End Sub
        Public Overridable Sub Descrizione()
            F_Record.Item("Descrizione") = System.DBNull.Value
        End Sub
        Public Overridable Sub Budget_A()
            F_Record.Item("Budget_A") = System.DBNull.Value
        End Sub
        Public Overridable Sub BudgetIndicizzato_A1()
            F_Record.Item("BudgetIndicizzato_A1") = System.DBNull.Value
        End Sub
        Public Overridable Sub Ordini_B()
            F_Record.Item("Ordini_B") = System.DBNull.Value
        End Sub
        Public Overridable Sub Varianti_C()
            F_Record.Item("Varianti_C") = System.DBNull.Value
        End Sub
        Public Overridable Sub Scorpori_D()
            F_Record.Item("Scorpori_D") = System.DBNull.Value
        End Sub
        ''' <summary>
        ''' Uses the same lower-case name string as the matching IsNull test.
        ''' </summary>
        Public Overridable Sub App_CostiInterni_D1()
            F_Record.Item("app_CostiInterni_D1") = System.DBNull.Value
        End Sub
        Public Overridable Sub CostiInterni_D1()
            F_Record.Item("CostiInterni_D1") = System.DBNull.Value
        End Sub
        Public Overridable Sub DaOrdinare_E()
            F_Record.Item("DaOrdinare_E") = System.DBNull.Value
        End Sub
        Public Overridable Sub Imprevisti_F()
            F_Record.Item("Imprevisti_F") = System.DBNull.Value
        End Sub
        Public Overridable Sub SALAttuale_I()
            F_Record.Item("SALAttuale_I") = System.DBNull.Value
        End Sub
        Public Overridable Sub BCWPPR_I()
            F_Record.Item("BCWPPR_I") = System.DBNull.Value
        End Sub
        Public Overridable Sub ProduzioneAFinire_L()
            F_Record.Item("ProduzioneAFinire_L") = System.DBNull.Value
        End Sub
    End Class

#End Region

    ''' <summary>
    ''' Typed view of the row: each getter finds its column via the owning table's TypedColumns and
    ''' converts the result of RestituisciValoreCampo to the property's type.
    ''' </summary>
    Public Class ViewDettaglioSummaryTypedRowItems
        Inherits clsDataRowTypedItems

        ''' <summary>
        ''' The record becomes the shared F_Record that every property below reads and writes.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(CType(dtrwRecord, clsDataRow))
        End Sub
        Friend Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Read and write key used to identify the item; the setter stores the Integer directly,
        ''' bypassing RestituisciValoreCampo.
        ''' </summary>
        Public Overridable Property IDItem() As Integer
            Get
                ' F_Record.Table must be a ViewDettaglioSummaryTable, or this cast throws
                ' InvalidCastException before any value is read.
                Dim intrnReturn As Integer = CType(RestituisciValoreCampo(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.IDItem, Nothing), Integer)
                Return intrnReturn
            End Get
            Set(ByVal Value As Integer)
                ' Writing goes straight to DataRow.Item, so the column's DataType and constraints
                ' decide whether the value is accepted.
                F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.IDItem) = Value
            End Set
        End Property
        Public Overridable Property IDProgetto() As Integer
            Get
                Dim intrnReturn As Integer = CType(RestituisciValoreCampo(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.IDProgetto, Nothing), Integer)
                Return intrnReturn
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.IDProgetto) = Value
            End Set
        End Property
        Public Overridable Property Ordine() As Integer
            Get
                Dim intrnReturn As Integer = CType(RestituisciValoreCampo(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.Ordine, Nothing), Integer)
                Return intrnReturn
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.Ordine) = Value
            End Set
        End Property
        ''' <summary>
        ''' A String property; if RestituisciValoreCampo hands back DBNull, CType to String throws,
        ''' so callers can test IsNull.Codice first.
        ''' </summary>
        Public Overridable Property Codice() As String
            Get
                Dim strReturn As String = CType(RestituisciValoreCampo(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.Codice, Nothing), String)
                Return strReturn
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.Codice) = Value
            End Set
        End Property
        Public Overridable Property CodiceCliente() As String
            Get
                Dim strReturn As String = CType(RestituisciValoreCampo(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.CodiceCliente, Nothing), String)
                Return strReturn
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.CodiceCliente) = Value
            End Set
        End Property
        Public Overridable Property Descrizione() As String
            Get
                Dim strReturn As String = CType(RestituisciValoreCampo(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.Descrizione, Nothing), String)
                Return strReturn
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.Descrizione) = Value
            End Set
        End Property
        ''' <summary>
        ''' From here on the amount columns are read-only in this class, so they can be read but
        ''' only cleared through SetNull, not assigned.
        ''' </summary>
        Public Overridable ReadOnly Property Budget_A() As Double
            Get
                ' CType to Double converts any numeric value returned (for example an Integer 150
                ' becomes 150.0), but throws InvalidCastException on a DBNull result.
                Dim dblReturn As Double = CType(RestituisciValoreCampo(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.Budget_A, Nothing), Double)
                Return dblReturn
            End Get
        End Property
        Public Overridable ReadOnly Property BudgetIndicizzato_A1() As Double
            Get
                Dim dblReturn As Double = CType(RestituisciValoreCampo(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.BudgetIndicizzato_A1, Nothing), Double)
                Return dblReturn
            End Get
        End Property
        Public Overridable ReadOnly Property Ordini_B() As Double
            Get
                Dim dblReturn As Double = CType(RestituisciValoreCampo(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.Ordini_B, Nothing), Double)
                Return dblReturn
            End Get
        End Property
        Public Overridable ReadOnly Property Varianti_C() As Double
            Get
                Dim dblReturn As Double = CType(RestituisciValoreCampo(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.Varianti_C, Nothing), Double)
                Return dblReturn
            End Get
        End Property
        Public Overridable ReadOnly Property Scorpori_D() As Double
            Get
                Dim dblReturn As Double = CType(RestituisciValoreCampo(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.Scorpori_D, Nothing), Double)
                Return dblReturn
            End Get
        End Property
        Public Overridable ReadOnly Property App_CostiInterni_D1() As Double
            Get
                Dim dblReturn As Double = CType(RestituisciValoreCampo(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.App_CostiInterni_D1, Nothing), Double)
                Return dblReturn
            End Get
        End Property
        Public Overridable ReadOnly Property CostiInterni_D1() As Double
            Get
                Dim dblReturn As Double = CType(RestituisciValoreCampo(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.CostiInterni_D1, Nothing), Double)
                Return dblReturn
            End Get
        End Property
        Public Overridable ReadOnly Property DaOrdinare_E() As Double
            Get
                Dim dblReturn As Double = CType(RestituisciValoreCampo(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.DaOrdinare_E, Nothing), Double)
                Return dblReturn
            End Get
        End Property
        Public Overridable ReadOnly Property Imprevisti_F() As Double
            Get
                Dim dblReturn As Double = CType(RestituisciValoreCampo(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.Imprevisti_F, Nothing), Double)
                Return dblReturn
            End Get
        End Property
        ''' <summary>
        ''' Read-only Double like the other amounts; same DBNull rule on conversion.
        ''' </summary>
        Public Overridable ReadOnly Property SALAttuale_I() As Double
            Get
                Dim dblReturn As Double = CType(RestituisciValoreCampo(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.SALAttuale_I, Nothing), Double)
                Return dblReturn
            End Get
        End Property
        Public Overridable ReadOnly Property BCWPPR_I() As Double
            Get
                Dim dblReturn As Double = CType(RestituisciValoreCampo(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.BCWPPR_I, Nothing), Double)
                Return dblReturn
            End Get
        End Property
        ''' <summary>
        ''' Last amount column of the view; same read-only rule and conversion as the others.
        ''' </summary>
        Public Overridable ReadOnly Property ProduzioneAFinire_L() As Double
            Get
                Dim dblReturn As Double = CType(RestituisciValoreCampo(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.ProduzioneAFinire_L, Nothing), Double)
                Return dblReturn
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Untyped counterpart of the typed helper: same columns resolved via TypedColumns, but values
    ''' travel as Object without RestituisciValoreCampo or conversion.
    ''' </summary>
    Public Class ViewDettaglioSummaryNoTypedRowItems
        Inherits clsDataRowItems

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(CType(dtrwRecord, clsDataRow))
        End Sub
        Friend Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' The getter can return DBNull.Value; the setter accepts any Object and leaves type checks
        ''' to the DataColumn, which raises ArgumentException for a value it cannot store.
        ''' </summary>
        Public Overridable Property IDItem() As Object
            Get
                ' Same table cast as the typed helper; a row owned by another table type fails
                ' here.
                Dim objReturn As Object = F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.IDItem)
                Return objReturn
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.IDItem) = Value
            End Set
        End Property
        Public Overridable Property IDProgetto() As Object
            Get
                Dim objReturn As Object = F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.IDProgetto)
                Return objReturn
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.IDProgetto) = Value
            End Set
        End Property
        Public Overridable Property Ordine() As Object
            Get
                Dim objReturn As Object = F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.Ordine)
                Return objReturn
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.Ordine) = Value
            End Set
        End Property
        Public Overridable Property Codice() As Object
            Get
                Dim objReturn As Object = F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.Codice)
                Return objReturn
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.Codice) = Value
            End Set
        End Property
        Public Overridable Property CodiceCliente() As Object
            Get
                Dim objReturn As Object = F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.CodiceCliente)
                Return objReturn
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.CodiceCliente) = Value
            End Set
        End Property
        Public Overridable Property Descrizione() As Object
            Get
                Dim objReturn As Object = F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.Descrizione)
                Return objReturn
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.Descrizione) = Value
            End Set
        End Property
        ''' <summary>
        ''' Read-only like its typed twin; returns the raw stored value, which may be DBNull.
        ''' </summary>
        Public Overridable ReadOnly Property Budget_A() As Object
            Get
                Dim objReturn As Object = F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.Budget_A)
                Return objReturn
            End Get
        End Property
        Public Overridable ReadOnly Property BudgetIndicizzato_A1() As Object
            Get
                Dim objReturn As Object = F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.BudgetIndicizzato_A1)
                Return objReturn
            End Get
        End Property
        Public Overridable ReadOnly Property Ordini_B() As Object
            Get
                Dim objReturn As Object = F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.Ordini_B)
                Return objReturn
            End Get
        End Property
        Public Overridable ReadOnly Property Varianti_C() As Object
            Get
                Dim objReturn As Object = F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.Varianti_C)
                Return objReturn
            End Get
        End Property
        Public Overridable ReadOnly Property Scorpori_D() As Object
            Get
                Dim objReturn As Object = F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.Scorpori_D)
                Return objReturn
            End Get
        End Property
        Public Overridable ReadOnly Property App_CostiInterni_D1() As Object
            Get
                Dim objReturn As Object = F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.App_CostiInterni_D1)
                Return objReturn
            End Get
        End Property
        Public Overridable ReadOnly Property CostiInterni_D1() As Object
            Get
                Dim objReturn As Object = F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.CostiInterni_D1)
                Return objReturn
            End Get
        End Property
        Public Overridable ReadOnly Property DaOrdinare_E() As Object
            Get
                Dim objReturn As Object = F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.DaOrdinare_E)
                Return objReturn
            End Get
        End Property
        Public Overridable ReadOnly Property Imprevisti_F() As Object
            Get
                Dim objReturn As Object = F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.Imprevisti_F)
                Return objReturn
            End Get
        End Property
        Public Overridable ReadOnly Property SALAttuale_I() As Object
            Get
                Dim objReturn As Object = F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.SALAttuale_I)
                Return objReturn
            End Get
        End Property
        Public Overridable ReadOnly Property BCWPPR_I() As Object
            Get
                Dim objReturn As Object = F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.BCWPPR_I)
                Return objReturn
            End Get
        End Property
        Public Overridable ReadOnly Property ProduzioneAFinire_L() As Object
            Get
                Dim objReturn As Object = F_Record.Item(CType(F_Record.Table, ViewDettaglioSummaryTable).TypedColumns.ProduzioneAFinire_L)
                Return objReturn
            End Get
        End Property
    End Class
End Class

''' <summary>
''' Wraps the table's DataRowCollection so rows come back as ViewDettaglioSummaryTypedRow without
''' casts at each call site.
''' </summary>
Public Class ViewDettaglioSummaryTypedRowCollection
    Inherits clsDataRowCollection

#Region " ViewDettaglioSummaryTypedRowCollection "

    ''' <summary>
    ''' Stores the given collection itself, not a snapshot, so rows added to or removed from the
    ''' table are seen through this wrapper.
    ''' </summary>
    Public Sub New(ByVal tprwcRecords As DataRowCollection)
        F_Records = tprwcRecords
    End Sub

    ''' <summary>
    ''' Zero-based index; an index outside 0 to Count-1 makes DataRowCollection throw
    ''' IndexOutOfRangeException.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal intIndex As Integer) As ViewDettaglioSummaryTypedRow
        Get
            ' The cast only succeeds when the owning table builds rows of this class.
            Return CType(F_Records.Item(intIndex), ViewDettaglioSummaryTypedRow)
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Private, so rows can be appended through this method only from inside this class.
    ''' </summary>
    Private Sub Add(ByVal Record As ViewDettaglioSummaryTypedRow)
        F_Records.Add(Record)
    End Sub

End Class

#End Region

#Region "ViewFornitoriTable"

''' <summary>
''' Supplier view table with a Fornitore text column and an IDProgetto integer column, built through
''' the base-class hooks below.
''' </summary>
Public Class ViewFornitoriTable
    Inherits BaseDataTable

#Region " Campi "

    ''' <summary>
    ''' Column names are kept as constants so CreaColonne and the typed columns class use the same
    ''' strings.
    ''' </summary>
    Public Const FLD_FORNITORE As String = "Fornitore"
    Public Const FLD_IDPROGETTO As String = "IDProgetto"

#End Region

#Region " Colonne "

    ''' <summary>
    ''' Set in the constructor; its properties look up columns by name each time they are read, so
    ''' it works once CreaColonne has added them.
    ''' </summary>
    Private F_Colonne As ViewFornitoriTypedColumns

    ''' <summary>
    ''' Only builds the column accessor; rows, columns and the row collection come from the
    ''' overridden Crea* hooks.
    ''' </summary>
    Public Sub New()
        F_Colonne = New ViewFornitoriTypedColumns(Me)
    End Sub

    Public Overridable ReadOnly Property TypedColumns() As ViewFornitoriTypedColumns
        Get
            Return F_Colonne
        End Get
    End Property

    ''' <summary>
    ''' Shadows the base TypedRows so callers get this table's collection type; the cast relies on
    ''' CreaOggetti having stored a ViewFornitoriTypedRowCollection.
    ''' </summary>
    Public Overridable Shadows ReadOnly Property TypedRows() As ViewFornitoriTypedRowCollection
        Get
            Return CType(F_Records, ViewFornitoriTypedRowCollection)
        End Get
    End Property

    ''' <summary>
    ''' Two columns are declared with the same argument pattern, differing only in name, data type
    ''' and the eighth argument, 255 for the string and -1 for the integer.
    ''' </summary>
    Protected Overrides Sub CreaColonne()
        ' Type.GetType with a bare name like "System.String" resolves from the core library, so
        ' the column gets the String type.
        dtclmnCreaColonna(FLD_FORNITORE, System.Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 255, False, False)
        dtclmnCreaColonna(FLD_IDPROGETTO, System.Type.GetType("System.Int32"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
    End Sub

    ''' <summary>
    ''' Left empty: this table adds no primary key of its own.
    ''' </summary>
    Protected Overrides Sub CreaChiaviPrimarie()
    End Sub

    ''' <summary>
    ''' Wraps Me.Rows, the live row collection, so TypedRows always reflects the table's current
    ''' rows.
    ''' </summary>
    Protected Overrides Sub CreaOggetti()
        F_Records = New ViewFornitoriTypedRowCollection(Me.Rows)

    End Sub


    ''' <summary>
    ''' DataTable calls this whenever it makes a new row, such as through NewRow, so every row of
    ''' this table is created as a ViewFornitoriTypedRow.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New ViewFornitoriTypedRow(builder)
    End Function

    ''' <summary>
    ''' Must name the same class that NewRowFromBuilder creates.
    ''' </summary>
    Protected Overrides Function GetRowType() As Type
        ' Type.GetType with a name lacking an assembly qualifier searches only the calling
        ' assembly and the core library, and returns Nothing if the full name does not match.
        Return System.Type.GetType("TorreNex.Data.ViewFornitoriTypedRow")
    End Function

#End Region

#Region "ViewFornitoriTypedColumns"

    ''' <summary>
    ''' Gives DataColumn objects by property name, so code can address columns without repeating the
    ''' name strings.
    ''' </summary>
    Public Class ViewFornitoriTypedColumns
        Inherits clsDataColumns

        ''' <summary>
        ''' Keeps the table reference so the lookups below always read that table's current Columns
        ''' collection.
        ''' </summary>
        Public Sub New(ByVal dttbTabella As ViewFornitoriTable)
            F_DataTable = dttbTabella
        End Sub

        ''' <summary>
        ''' Returns Nothing if the column has not been created yet, since lookup by name in a
        ''' DataColumnCollection returns Nothing for an unknown name.
        ''' </summary>
        Public Overridable ReadOnly Property Fornitore() As DataColumn
            Get
                Return F_DataTable.Columns(ViewFornitoriTable.FLD_FORNITORE)
            End Get

        End Property
        ''' <summary>
        ''' Same lookup by constant name as Fornitore, for the integer project column.
        ''' </summary>
        Public Overridable ReadOnly Property IDProgetto() As DataColumn
            Get
                Return F_DataTable.Columns(ViewFornitoriTable.FLD_IDPROGETTO)
            End Get

        End Property


    End Class

#End Region

End Class

#End Region
