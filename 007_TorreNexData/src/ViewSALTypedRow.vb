' Exposes one row of the ViewSAL view through four helper objects, each built in
' InizializzaOggetti around this same DataRow. TypedItems converts fields to Integer, Date or
' Double; NoTypedItems passes raw Object values, DBNull.Value included; IsNull tests a field for
' DBNull; and SetNull writes DBNull to it. Every helper locates fields through ViewSALTable,
' either by its FLD_ constants or by its TypedColumns. Because they share one DataRow, a value
' written through any helper is at once visible through the others.
Imports System.ComponentModel
Public Class ViewSALTypedRow
	Inherits Framework.Data.clsDataRow

#Region " IsNull "

	''' <summary>
	''' Each test reads the field by name and returns True only for DBNull.Value; a column name the
	''' table lacks makes the DataRow indexer throw ArgumentException.
	''' </summary>
	Public Class ViewSALIsNull
		Inherits Framework.Data.DataRowIsNullItem

		Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)

			MyBase.New(dtrwRecord)

		End Sub

		Friend Sub New()

			MyBase.New()

		End Sub

		Public Overridable Function IDProgetto() As Boolean

			Return IsDBNull(F_Record.Item(ViewSALTable.FLD_IDPROGETTO))

		End Function

		Public Overridable Function Data() As Boolean

			Return IsDBNull(F_Record.Item(ViewSALTable.FLD_DATA))

		End Function

		Public Overridable Function IDSubitem1() As Boolean

			Return IsDBNull(F_Record.Item(ViewSALTable.FLD_IDSUBITEM1))

		End Function

		Public Overridable Function IDSubitem2() As Boolean

			Return IsDBNull(F_Record.Item(ViewSALTable.FLD_IDSUBITEM2))

		End Function

		Public Overridable Function SAL() As Boolean

			Return IsDBNull(F_Record.Item(ViewSALTable.FLD_SAL))

		End Function

	End Class

#End Region

#Region " SetNull "

	''' <summary>
	''' Each method stores DBNull.Value through the DataRow indexer, which marks an Unchanged row as
	''' Modified and raises the table's column-change events.
	''' </summary>
	Public Class ViewSALSetNull
		Inherits Framework.Data.DataRowSetNullItem

		Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)

			MyBase.New(dtrwRecord)

		End Sub

		Friend Sub New()

			MyBase.New()

		End Sub

		Public Overridable Sub IDProgetto()

			F_Record.Item(ViewSALTable.FLD_IDPROGETTO) = System.DBNull.Value

		End Sub

		Public Overridable Sub Data()

			F_Record.Item(ViewSALTable.FLD_DATA) = System.DBNull.Value

		End Sub

		Public Overridable Sub IDSubitem1()

			F_Record.Item(ViewSALTable.FLD_IDSUBITEM1) = System.DBNull.Value

		End Sub

		Public Overridable Sub IDSubitem2()

			F_Record.Item(ViewSALTable.FLD_IDSUBITEM2) = System.DBNull.Value

		End Sub

		Public Overridable Sub SAL()

			F_Record.Item(ViewSALTable.FLD_SAL) = System.DBNull.Value

		End Sub

	End Class

#End Region

#Region "ViewSALTypedRowItems"

	''' <summary>
	''' Getters pass the column and Nothing to RestituisciValoreCampo and convert its result with
	''' CType: a Nothing result becomes 0, or the zero Date, while a DBNull.Value result would make
	''' the conversion throw.
	''' </summary>
	Public Class ViewSALTypedRowItems
		Inherits Framework.Data.clsDataRowTypedItems

		Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)

			MyBase.New(dtrwRecord)

		End Sub

		Friend Sub New()

			MyBase.New()

		End Sub

		Public Overridable Property IDProgetto() As Integer
			Get
				' The column is resolved through the owning table's TypedColumns on every call, so
				' it follows the row's table rather than a cached column.
				Return CType(MyBase.RestituisciValoreCampo(CType(F_Record.Table, ViewSALTable).TypedColumns.IDProgetto, Nothing), Integer)

			End Get
			Set(ByVal Value As Integer)
				F_Record.Item(CType(F_Record.Table, ViewSALTable).TypedColumns.IDProgetto) = Value

			End Set
		End Property

		''' <summary>
		''' Data has no setter in either item wrapper; SetNull.Data is the one helper method that
		''' writes it.
		''' </summary>
		Public Overridable ReadOnly Property Data() As Date
			Get
				Return CType(MyBase.RestituisciValoreCampo(CType(F_Record.Table, ViewSALTable).TypedColumns.Data, Nothing), Date)

			End Get

		End Property

		Public Overridable Property IDSubitem1() As Integer
			Get
				Return CType(MyBase.RestituisciValoreCampo(CType(F_Record.Table, ViewSALTable).TypedColumns.IDSubitem1, Nothing), Integer)

			End Get
			Set(ByVal Value As Integer)
				F_Record.Item(CType(F_Record.Table, ViewSALTable).TypedColumns.IDSubitem1) = Value

			End Set
		End Property

		Public Overridable Property IDSubitem2() As Integer
			Get
				Return CType(MyBase.RestituisciValoreCampo(CType(F_Record.Table, ViewSALTable).TypedColumns.IDSubitem2, Nothing), Integer)

			End Get
			Set(ByVal Value As Integer)
				F_Record.Item(CType(F_Record.Table, ViewSALTable).TypedColumns.IDSubitem2) = Value

			End Set
		End Property

		Public Overridable Property SAL() As Double
			Get
				Return CType(MyBase.RestituisciValoreCampo(CType(F_Record.Table, ViewSALTable).TypedColumns.SAL, Nothing), Double)

			End Get
			Set(ByVal Value As Double)
				F_Record.Item(CType(F_Record.Table, ViewSALTable).TypedColumns.SAL) = Value

			End Set
		End Property

	End Class

#End Region

#Region "ViewSALNoTypedRowItems"

	''' <summary>
	''' Values pass through unconverted, so getters can return DBNull.Value and setters accept it; a
	''' value the column's type cannot take makes the DataRow setter throw ArgumentException.
	''' </summary>
	Public Class ViewSALNoTypedRowItems
		Inherits Framework.Data.clsDataRowItems

		Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)

			MyBase.New(dtrwRecord)

		End Sub

		Friend Sub New()

			MyBase.New()

		End Sub

		Public Overridable Property IDProgetto() As Object
			Get
				Return F_Record.Item(CType(F_Record.Table, ViewSALTable).TypedColumns.IDProgetto)

			End Get
			Set(ByVal Value As Object)
				F_Record.Item(CType(F_Record.Table, ViewSALTable).TypedColumns.IDProgetto) = Value

			End Set
		End Property

		Public Overridable ReadOnly Property Data() As Object
			Get
				Return F_Record.Item(CType(F_Record.Table, ViewSALTable).TypedColumns.Data)

			End Get

		End Property

		Public Overridable Property IDSubitem1() As Object
			Get
				Return F_Record.Item(CType(F_Record.Table, ViewSALTable).TypedColumns.IDSubitem1)

			End Get
			Set(ByVal Value As Object)
				F_Record.Item(CType(F_Record.Table, ViewSALTable).TypedColumns.IDSubitem1) = Value

			End Set
		End Property

		Public Overridable Property IDSubitem2() As Object
			Get
				Return F_Record.Item(CType(F_Record.Table, ViewSALTable).TypedColumns.IDSubitem2)

			End Get
			Set(ByVal Value As Object)
				F_Record.Item(CType(F_Record.Table, ViewSALTable).TypedColumns.IDSubitem2) = Value

			End Set
		End Property

		Public Overridable Property SAL() As Object
			Get
				Return F_Record.Item(CType(F_Record.Table, ViewSALTable).TypedColumns.SAL)

			End Get
			Set(ByVal Value As Object)
				F_Record.Item(CType(F_Record.Table, ViewSALTable).TypedColumns.SAL) = Value

			End Set
		End Property

	End Class

#End Region

#Region " Constructors "

	''' <summary>
	''' Friend, so code outside the assembly obtains rows from ViewSALTable instead of constructing
	''' them; the DataRowBuilder comes from the owning DataTable.
	''' </summary>
	Friend Sub New(ByVal builder As System.Data.DataRowBuilder)

		MyBase.New(builder)

	End Sub

#End Region

#Region " Properties "

	Public Overridable ReadOnly Property TypedItems() As ViewSALTypedRowItems
		Get
			' The cast succeeds because InizializzaOggetti stores a ViewSALTypedRowItems in
			' F_TypedRow; storing any other type there would make it throw.
			Return CType(F_TypedRow, ViewSALTypedRowItems)

		End Get
	End Property

	Public Overridable ReadOnly Property NoTypedItems() As ViewSALNoTypedRowItems
		Get
			Return CType(F_NoTypedRow, ViewSALNoTypedRowItems)

		End Get
	End Property

	''' <summary>
	''' Shadows hides every inherited member named IsNull, including DataRow's IsNull(column)
	''' overloads, when the row is used through a ViewSALTypedRow reference; a base-typed reference
	''' still reaches them.
	''' </summary>
	Public Overridable Shadows ReadOnly Property [IsNull]() As ViewSALIsNull
		Get
			Return CType(F_IsNullItem, ViewSALIsNull)

		End Get

	End Property

	Public Overridable Shadows ReadOnly Property SetNull() As ViewSALSetNull
		Get
			Return CType(F_SetNullItem, ViewSALSetNull)

		End Get

	End Property

#End Region

#Region " Protected Methods "

	''' <summary>
	''' Each helper receives Me, so all four work on this same row, and the property getters above
	''' rely on the exact types created here.
	''' </summary>
	Protected Overrides Sub InizializzaOggetti()

        F_TypedRow = New ViewSALTypedRowItems(Me)
		F_NoTypedRow = New ViewSALNoTypedRowItems(Me)

		F_IsNullItem = New ViewSALIsNull(Me)
		F_SetNullItem = New ViewSALSetNull(Me)

	End Sub

#End Region

End Class
