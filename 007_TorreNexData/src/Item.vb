' Wraps a data row of the item table so callers can read and write its columns through four helper
' objects: strongly typed values, raw Object values, null tests and null assignment. The row is
' created by the DataTable machinery through a DataRowBuilder, and InizializzaOggetti builds the
' helpers and stores them in inherited fields that the four properties cast back to their concrete
' types. Each helper is handed this same row, so a write made through one is seen by the others.
' The typed and untyped helpers find columns through ItemTable.TypedColumns, while the null
' helpers look columns up by name. ItemTypedRowCollection presents a plain DataRowCollection as a
' list of these rows by index.
#Region " Imports "

Imports Framework.Data
#End Region

''' <summary>
''' Every accessor below casts the row's table to ItemTable, so this row type only works inside an
''' ItemTable; a row of any other table type raises InvalidCastException on first column access.
''' </summary>
Public Class ItemTypedRow
	Inherits clsDataRow

#Region " Costruttori "

	''' <summary>
	''' Friend because rows are made by the owning table through a DataRowBuilder, not by callers;
	''' the builder ties the new row to its table before any column is touched.
	''' </summary>
	Friend Sub New(ByVal builder As DataRowBuilder)
		MyBase.New(builder)
	End Sub

#End Region

#Region " Properties "

	''' <summary>
	''' Only casts the field filled by InizializzaOggetti, so it returns whatever that override
	''' stored and does no work of its own.
	''' </summary>
	Public Overridable ReadOnly Property TypedItems() As ItemTypedRowItems
		Get
			Return CType(F_TypedRow, ItemTypedRowItems)
		End Get
	End Property
	''' <summary>
	''' Same pattern as TypedItems, but the helper's properties return the stored Object, including
	''' DBNull.Value, with no conversion.
	''' </summary>
	Public Overridable ReadOnly Property NoTypedItems() As ItemNoTypedRowItems
		Get
			Return CType(F_NoTypedRow, ItemNoTypedRowItems)
		End Get
	End Property
	''' <summary>
	''' Use these tests before reading a typed property, whose conversion of a DBNull value is left
	''' to RestituisciValoreCampo and CType.
	''' </summary>
	Public Overridable ReadOnly Property IsNull() As ItemIsNull
		Get
			Return CType(F_IsNullItem, ItemIsNull)
		End Get
	End Property
	''' <summary>
	''' Each method writes DBNull.Value into one column; the row keeps the change until the table
	''' accepts or rejects it.
	''' </summary>
	Public Overridable ReadOnly Property SetNull() As ItemSetNull
		Get
			Return CType(F_SetNullItem, ItemSetNull)
		End Get
	End Property

#End Region

#Region " Overrides "

	''' <summary>
	''' Overrides the base hook that creates the helpers; each receives Me, so all four work on this
	''' single row rather than on copies.
	''' </summary>
	Protected Overrides Sub InizializzaOggetti()
		F_TypedRow = New ItemTypedRowItems(Me)
		F_NoTypedRow = New ItemNoTypedRowItems(Me)
		F_IsNullItem = New ItemIsNull(Me)
		F_SetNullItem = New ItemSetNull(Me)
	End Sub

#End Region

#Region " ItemIsNull "

	''' <summary>
	''' Covers every column of the typed helper except IDItem, reading by column name through
	''' F_Record.
	''' </summary>
	Public Class ItemIsNull
		Inherits DataRowIsNullItem

#Region " Costruttori "

		Friend Sub New(ByVal dtrwRecord As DataRow)
			MyBase.New(dtrwRecord)
		End Sub
		''' <summary>
		''' Parameterless constructor leaves the base record unset, so the methods below need the
		''' DataRow constructor to have been used.
		''' </summary>
		Friend Sub New()

		End Sub
#End Region

#Region " Methods "

		''' <summary>
		''' Returns True only when the stored value is DBNull.Value; an empty string or 0 counts as
		''' not null.
		''' </summary>
		Public Overridable Function IDProgetto() As Boolean
			Return IsDBNull(F_Record.Item("IDProgetto"))
		End Function
		Public Overridable Function Codice() As Boolean
			Return IsDBNull(F_Record.Item("Codice"))
		End Function
		Public Overridable Function CodiceCliente() As Boolean
			Return IsDBNull(F_Record.Item("CodiceCliente"))
		End Function
		Public Overridable Function Descrizione() As Boolean
			Return IsDBNull(F_Record.Item("Descrizione"))
		End Function
		Public Overridable Function Ordine() As Boolean
			Return IsDBNull(F_Record.Item("Ordine"))
		End Function
		''' <summary>
		''' The column name contains an accented letter and must match the table's column name
		''' exactly for the lookup to succeed.
		''' </summary>
		Public Overridable Function IDTipoAttività() As Boolean
			Return IsDBNull(F_Record.Item("IDTipoAttività"))
		End Function
		Public Overridable Function DataInizio() As Boolean
			Return IsDBNull(F_Record.Item("DataInizio"))
		End Function
		Public Overridable Function DataFine() As Boolean
			Return IsDBNull(F_Record.Item("DataFine"))
		End Function
		Public Overridable Function ColoreBarreR() As Boolean
			Return IsDBNull(F_Record.Item("ColoreBarreR"))
		End Function
		Public Overridable Function ColoreBarreG() As Boolean
			Return IsDBNull(F_Record.Item("ColoreBarreG"))
		End Function
		Public Overridable Function ColoreBarreB() As Boolean
			Return IsDBNull(F_Record.Item("ColoreBarreB"))
		End Function
		Public Overridable Function Notes() As Boolean
			Return IsDBNull(F_Record.Item("Notes"))
		End Function
		Public Overridable Function Durata() As Boolean
			Return IsDBNull(F_Record.Item("Durata"))
		End Function

#End Region

	End Class

#End Region

#Region " ItemSetNull "

	''' <summary>
	''' Mirrors ItemIsNull column for column, again leaving out IDItem and addressing columns by
	''' name.
	''' </summary>
	Public Class ItemSetNull
		Inherits DataRowSetNullItem

#Region " Costruttori "

		Friend Sub New(ByVal dtrwRecord As DataRow)
			MyBase.New(dtrwRecord)
		End Sub
		Friend Sub New()

		End Sub
#End Region

#Region " Methods "

		''' <summary>
		''' Assigning DBNull.Value fails if the column does not allow nulls, so this only works on
		''' nullable columns.
		''' </summary>
		Public Overridable Sub IDProgetto()
			F_Record.Item("IDProgetto") = DBNull.Value
		End Sub
		Public Overridable Sub Codice()
			F_Record.Item("Codice") = DBNull.Value
		End Sub
		Public Overridable Sub CodiceCliente()
			F_Record.Item("CodiceCliente") = DBNull.Value
		End Sub
		Public Overridable Sub Descrizione()
			F_Record.Item("Descrizione") = DBNull.Value
		End Sub
		Public Overridable Sub Ordine()
			F_Record.Item("Ordine") = DBNull.Value
		End Sub
		Public Overridable Sub IDTipoAttività()
			F_Record.Item("IDTipoAttività") = DBNull.Value
		End Sub
		Public Overridable Sub DataInizio()
			F_Record.Item("DataInizio") = DBNull.Value
		End Sub
		Public Overridable Sub DataFine()
			F_Record.Item("DataFine") = DBNull.Value
		End Sub
		Public Overridable Sub ColoreBarreR()
			F_Record.Item("ColoreBarreR") = DBNull.Value
		End Sub
		Public Overridable Sub ColoreBarreG()
			F_Record.Item("ColoreBarreG") = DBNull.Value
		End Sub
		Public Overridable Sub ColoreBarreB()
			F_Record.Item("ColoreBarreB") = DBNull.Value
		End Sub
		Public Overridable Sub Notes()
			F_Record.Item("Notes") = DBNull.Value
		End Sub
		Public Overridable Sub Durata()
			F_Record.Item("Durata") = DBNull.Value
		End Sub

#End Region

	End Class

#End Region

#Region " ItemTyped "

	''' <summary>
	''' Typed view of the row: getters convert the field value with CType and setters store the
	''' argument unchanged through the column object from ItemTable.TypedColumns.
	''' </summary>
	Public Class ItemTypedRowItems
		Inherits clsDataRowTypedItems

#Region " Costruttori "

		Friend Sub New(ByVal dtrwRecord As DataRow)
			MyBase.New(dtrwRecord)
		End Sub
		''' <summary>
		''' Parameterless constructor leaves no record set; the properties below need the DataRow
		''' constructor.
		''' </summary>
		Friend Sub New()

		End Sub
#End Region

#Region " Properties "
		''' <summary>
		''' The value comes from the base helper RestituisciValoreCampo, given the column and
		''' Nothing; if that helper yields Nothing, CType turns it into 0 here.
		''' </summary>
		Public Overridable Property IDItem() As Integer
			Get
				Return CType( _
					RestituisciValoreCampo(CType(F_Record.Table, ItemTable).TypedColumns.IDItem, Nothing), Integer)
			End Get
			Set(ByVal Value As Integer)
				' Writes the Integer straight into the row; the column's own constraints, such as
				' uniqueness or read-only, still apply.
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.IDItem) = Value
			End Set
		End Property
		Public Overridable Property IDProgetto() As Integer
			Get
				Return CType( _
					RestituisciValoreCampo(CType(F_Record.Table, ItemTable).TypedColumns.IDProgetto, Nothing), Integer)
			End Get
			Set(ByVal Value As Integer)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.IDProgetto) = Value
			End Set
		End Property
		Public Overridable Property Codice() As String
			Get
				Return CType( _
					RestituisciValoreCampo(CType(F_Record.Table, ItemTable).TypedColumns.Codice, Nothing), String)
			End Get
			Set(ByVal Value As String)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.Codice) = Value
			End Set
		End Property
		Public Overridable Property CodiceCliente() As String
			Get
				Return CType( _
					RestituisciValoreCampo(CType(F_Record.Table, ItemTable).TypedColumns.CodiceCliente, Nothing), String)
			End Get
			Set(ByVal Value As String)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.CodiceCliente) = Value
			End Set
		End Property
		Public Overridable Property Descrizione() As String
			Get
				Return CType( _
					RestituisciValoreCampo(CType(F_Record.Table, ItemTable).TypedColumns.Descrizione, Nothing), String)
			End Get
			Set(ByVal Value As String)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.Descrizione) = Value
			End Set
		End Property
		Public Overridable Property Ordine() As Integer
			Get
				Return CType( _
					RestituisciValoreCampo(CType(F_Record.Table, ItemTable).TypedColumns.Ordine, Nothing), Integer)
			End Get
			Set(ByVal Value As Integer)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.Ordine) = Value
			End Set
		End Property
		Public Overridable Property IDTipoAttività() As Integer
			Get
				Return CType( _
					RestituisciValoreCampo(CType(F_Record.Table, ItemTable).TypedColumns.IDTipoAttività, Nothing), Integer)
			End Get
			Set(ByVal Value As Integer)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.IDTipoAttività) = Value
			End Set
		End Property
		''' <summary>
		''' If RestituisciValoreCampo yields Nothing, CType gives Date's default, midnight on 1
		''' January of year 1, not an empty date.
		''' </summary>
		Public Overridable Property DataInizio() As Date
			Get
				Return CType( _
					RestituisciValoreCampo(CType(F_Record.Table, ItemTable).TypedColumns.DataInizio, Nothing), Date)
			End Get
			Set(ByVal Value As Date)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.DataInizio) = Value
			End Set
		End Property
		Public Overridable Property DataFine() As Date
			Get
				Return CType( _
					RestituisciValoreCampo(CType(F_Record.Table, ItemTable).TypedColumns.DataFine, Nothing), Date)
			End Get
			Set(ByVal Value As Date)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.DataFine) = Value
			End Set
		End Property
		''' <summary>
		''' The three ColoreBarre columns take a Byte, so each is limited to 0 to 255; passing an
		''' Integer such as 300 raises OverflowException during conversion, before the row is
		''' touched.
		''' </summary>
		Public Overridable Property ColoreBarreR() As Byte
			Get
				Return CType( _
					RestituisciValoreCampo(CType(F_Record.Table, ItemTable).TypedColumns.ColoreBarreR, Nothing), Byte)
			End Get
			Set(ByVal Value As Byte)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.ColoreBarreR) = Value
			End Set
		End Property
		Public Overridable Property ColoreBarreG() As Byte
			Get
				Return CType( _
					RestituisciValoreCampo(CType(F_Record.Table, ItemTable).TypedColumns.ColoreBarreG, Nothing), Byte)
			End Get
			Set(ByVal Value As Byte)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.ColoreBarreG) = Value
			End Set
		End Property
		Public Overridable Property ColoreBarreB() As Byte
			Get
				Return CType( _
					RestituisciValoreCampo(CType(F_Record.Table, ItemTable).TypedColumns.ColoreBarreB, Nothing), Byte)
			End Get
			Set(ByVal Value As Byte)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.ColoreBarreB) = Value
			End Set
		End Property
		''' <summary>
		''' For String properties a Nothing result from RestituisciValoreCampo stays Nothing after
		''' CType rather than becoming an empty string.
		''' </summary>
		Public Overridable Property Notes() As String
			Get
				Return CType( _
					RestituisciValoreCampo(CType(F_Record.Table, ItemTable).TypedColumns.Notes, Nothing), String)
			End Get
			Set(ByVal Value As String)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.Notes) = Value
			End Set
		End Property
		Public Overridable Property Durata() As Integer
			Get
				Return CType( _
					RestituisciValoreCampo(CType(F_Record.Table, ItemTable).TypedColumns.Durata, Nothing), Integer)
			End Get
			Set(ByVal Value As Integer)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.Durata) = Value
			End Set
		End Property

#End Region

	End Class

#End Region

#Region " ItemNoTyped "

	''' <summary>
	''' Untyped view of the same columns: getters hand back the stored Object as is, so callers see
	''' DBNull.Value for nulls and must convert themselves.
	''' </summary>
	Public Class ItemNoTypedRowItems
		Inherits clsDataRowItems

#Region " Costruttori "

		Friend Sub New(ByVal dtrwRecord As DataRow)
			MyBase.New(dtrwRecord)
		End Sub
		Friend Sub New()

		End Sub
#End Region

#Region " Properties "
		''' <summary>
		''' The setter takes any Object; the DataRow converts it to the column type or throws when
		''' it cannot, for example text in an Integer column.
		''' </summary>
		Public Overridable Property IDItem() As Object
			Get
				Return F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.IDItem)
			End Get
			Set(ByVal Value As Object)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.IDItem) = Value
			End Set
		End Property
		Public Overridable Property IDProgetto() As Object
			Get
				Return F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.IDProgetto)
			End Get
			Set(ByVal Value As Object)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.IDProgetto) = Value
			End Set
		End Property
		Public Overridable Property Codice() As Object
			Get
				Return F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.Codice)
			End Get
			Set(ByVal Value As Object)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.Codice) = Value
			End Set
		End Property
		Public Overridable Property CodiceCliente() As Object
			Get
				Return F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.CodiceCliente)
			End Get
			Set(ByVal Value As Object)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.CodiceCliente) = Value
			End Set
		End Property
		Public Overridable Property Descrizione() As Object
			Get
				Return F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.Descrizione)
			End Get
			Set(ByVal Value As Object)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.Descrizione) = Value
			End Set
		End Property
		Public Overridable Property Ordine() As Object
			Get
				Return F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.Ordine)
			End Get
			Set(ByVal Value As Object)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.Ordine) = Value
			End Set
		End Property
		Public Overridable Property IDTipoAttività() As Object
			Get
				Return F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.IDTipoAttività)
			End Get
			Set(ByVal Value As Object)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.IDTipoAttività) = Value
			End Set
		End Property
		Public Overridable Property DataInizio() As Object
			Get
				Return F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.DataInizio)
			End Get
			Set(ByVal Value As Object)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.DataInizio) = Value
			End Set
		End Property
		Public Overridable Property DataFine() As Object
			Get
				Return F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.DataFine)
			End Get
			Set(ByVal Value As Object)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.DataFine) = Value
			End Set
		End Property
		Public Overridable Property ColoreBarreR() As Object
			Get
				Return F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.ColoreBarreR)
			End Get
			Set(ByVal Value As Object)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.ColoreBarreR) = Value
			End Set
		End Property
		Public Overridable Property ColoreBarreG() As Object
			Get
				Return F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.ColoreBarreG)
			End Get
			Set(ByVal Value As Object)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.ColoreBarreG) = Value
			End Set
		End Property
		Public Overridable Property ColoreBarreB() As Object
			Get
				Return F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.ColoreBarreB)
			End Get
			Set(ByVal Value As Object)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.ColoreBarreB) = Value
			End Set
		End Property
		Public Overridable Property Notes() As Object
			Get
				Return F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.Notes)
			End Get
			Set(ByVal Value As Object)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.Notes) = Value
			End Set
		End Property
		Public Overridable Property Durata() As Object
			Get
				Return F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.Durata)
			End Get
			Set(ByVal Value As Object)
				F_Record.Item(CType(F_Record.Table, ItemTable).TypedColumns.Durata) = Value
			End Set
		End Property

#End Region

	End Class

#End Region

End Class

''' <summary>
''' Presents a DataRowCollection of an ItemTable as ItemTypedRow objects without copying the rows.
''' </summary>
Public Class ItemTypedRowCollection
	Inherits clsDataRowCollection

	''' <summary>
	''' Keeps a reference to the given collection, so rows added to or removed from the table show
	''' up here at once.
	''' </summary>
	Public Sub New(ByVal tprwcRecords As DataRowCollection)
		F_Records = tprwcRecords
	End Sub

#Region " Properties "

	''' <summary>
	''' DataRowCollection throws IndexOutOfRangeException when intIndex is below 0 or not below the
	''' row count; the cast fails if the row at that index is not an ItemTypedRow.
	''' </summary>
	Public Default ReadOnly Property Item(ByVal intIndex As Integer) As ItemTypedRow
		Get
			Return CType(F_Records.Item(intIndex), ItemTypedRow)
		End Get
	End Property

#End Region

#Region " Methods "

	''' <summary>
	''' Appends to the wrapped collection, which rejects a row that already belongs to a table.
	''' </summary>
	Private Sub Add(ByVal Record As ItemTypedRow)
		F_Records.Add(Record)
	End Sub

#End Region

End Class
