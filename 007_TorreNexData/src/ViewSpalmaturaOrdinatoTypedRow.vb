' Exposes one row of the ViewSpalmaturaOrdinato view through four helper objects, each built in
' InizializzaOggetti around this same DataRow. TypedItems converts fields to Integer, Date or
' Double; NoTypedItems passes raw Object values, DBNull.Value included; IsNull tests a field for
' DBNull; and SetNull writes DBNull to it. IsNull and SetNull address fields by the table's FLD_
' names, while the item wrappers go through its TypedColumns. Every field, Data included, can be
' both read and written through both item wrappers. Because the helpers share one DataRow, a write
' through any of them shows at once in the others.
Imports System.ComponentModel
Public Class ViewSpalmaturaOrdinatoTypedRow
	Inherits Framework.Data.clsDataRow

#Region " IsNull "

	''' <summary>
	''' Each test reads the field by name and returns True only for DBNull.Value; a column name the
	''' table lacks makes the DataRow indexer throw ArgumentException.
	''' </summary>
	Public Class ViewSpalmaturaOrdinatoIsNull
		Inherits Framework.Data.DataRowIsNullItem

		Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)

			MyBase.New(dtrwRecord)

		End Sub

		Friend Sub New()

			MyBase.New()

		End Sub

		Public Overridable Function IDProgetto() As Boolean

			Return IsDBNull(F_Record.Item(ViewSpalmaturaOrdinatoTable.FLD_IDPROGETTO))

		End Function

		Public Overridable Function IDSubitem1() As Boolean

			Return IsDBNull(F_Record.Item(ViewSpalmaturaOrdinatoTable.FLD_IDSUBITEM1))

		End Function

		Public Overridable Function IDSubitem2() As Boolean

			Return IsDBNull(F_Record.Item(ViewSpalmaturaOrdinatoTable.FLD_IDSUBITEM2))

		End Function

		Public Overridable Function Data() As Boolean

			Return IsDBNull(F_Record.Item(ViewSpalmaturaOrdinatoTable.FLD_DATA))

		End Function

		Public Overridable Function Ordinato() As Boolean

			Return IsDBNull(F_Record.Item(ViewSpalmaturaOrdinatoTable.FLD_ORDINATO))

		End Function

	End Class

#End Region

#Region " SetNull "

	''' <summary>
	''' Each method stores DBNull.Value through the DataRow indexer, which marks an Unchanged row as
	''' Modified and raises the table's column-change events; RejectChanges restores the earlier
	''' value.
	''' </summary>
	Public Class ViewSpalmaturaOrdinatoSetNull
		Inherits Framework.Data.DataRowSetNullItem

		Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)

			MyBase.New(dtrwRecord)

		End Sub

		Friend Sub New()

			MyBase.New()

		End Sub

		Public Overridable Sub IDProgetto()

			F_Record.Item(ViewSpalmaturaOrdinatoTable.FLD_IDPROGETTO) = System.DBNull.Value

		End Sub

		Public Overridable Sub IDSubitem1()

			F_Record.Item(ViewSpalmaturaOrdinatoTable.FLD_IDSUBITEM1) = System.DBNull.Value

		End Sub

		Public Overridable Sub IDSubitem2()

			F_Record.Item(ViewSpalmaturaOrdinatoTable.FLD_IDSUBITEM2) = System.DBNull.Value

		End Sub

		Public Overridable Sub Data()

			F_Record.Item(ViewSpalmaturaOrdinatoTable.FLD_DATA) = System.DBNull.Value

		End Sub

		Public Overridable Sub Ordinato()

			F_Record.Item(ViewSpalmaturaOrdinatoTable.FLD_ORDINATO) = System.DBNull.Value

		End Sub

	End Class

#End Region

#Region "ViewSpalmaturaOrdinatoTypedRowItems"

	''' <summary>
	''' Getters pass the column and Nothing to RestituisciValoreCampo and convert its result with
	''' CType: a Nothing result becomes 0, 0.0 or the zero Date, while a DBNull.Value result would
	''' make the conversion throw, so test IsNull first when a field may be empty.
	''' </summary>
	Public Class ViewSpalmaturaOrdinatoTypedRowItems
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
				Return CType(MyBase.RestituisciValoreCampo(CType(F_Record.Table, ViewSpalmaturaOrdinatoTable).TypedColumns.IDProgetto, Nothing), Integer)

			End Get
			Set(ByVal Value As Integer)
				F_Record.Item(CType(F_Record.Table, ViewSpalmaturaOrdinatoTable).TypedColumns.IDProgetto) = Value

			End Set
		End Property

		Public Overridable Property IDSubitem1() As Integer
			Get
				Return CType(MyBase.RestituisciValoreCampo(CType(F_Record.Table, ViewSpalmaturaOrdinatoTable).TypedColumns.IDSubitem1, Nothing), Integer)

			End Get
			Set(ByVal Value As Integer)
				F_Record.Item(CType(F_Record.Table, ViewSpalmaturaOrdinatoTable).TypedColumns.IDSubitem1) = Value

			End Set
		End Property

		Public Overridable Property IDSubitem2() As Integer
			Get
				Return CType(MyBase.RestituisciValoreCampo(CType(F_Record.Table, ViewSpalmaturaOrdinatoTable).TypedColumns.IDSubitem2, Nothing), Integer)

			End Get
			Set(ByVal Value As Integer)
				F_Record.Item(CType(F_Record.Table, ViewSpalmaturaOrdinatoTable).TypedColumns.IDSubitem2) = Value

			End Set
		End Property

		Public Overridable Property Data() As Date
			Get
				Return CType(MyBase.RestituisciValoreCampo(CType(F_Record.Table, ViewSpalmaturaOrdinatoTable).TypedColumns.Data, Nothing), Date)

			End Get
			Set(ByVal Value As Date)
				' Unlike ViewSALTypedRow, Data has a setter here; the Date is stored as is in the
				' DateTime column.
				F_Record.Item(CType(F_Record.Table, ViewSpalmaturaOrdinatoTable).TypedColumns.Data) = Value

			End Set
		End Property

		Public Overridable Property Ordinato() As Double
			Get
				' For example, after Ordinato = 1234.5 this getter returns 1234.5, converted back
				' from the Object the column holds.
				Return CType(MyBase.RestituisciValoreCampo(CType(F_Record.Table, ViewSpalmaturaOrdinatoTable).TypedColumns.Ordinato, Nothing), Double)

			End Get
			Set(ByVal Value As Double)
				F_Record.Item(CType(F_Record.Table, ViewSpalmaturaOrdinatoTable).TypedColumns.Ordinato) = Value

			End Set
		End Property

	End Class

#End Region

#Region "ViewSpalmaturaOrdinatoNoTypedRowItems"

	''' <summary>
	''' Values pass through unconverted, so getters can return DBNull.Value and setters accept it; a
	''' value the column's type cannot take, such as the String "abc" for Ordinato, makes the
	''' DataRow setter throw ArgumentException.
	''' </summary>
	Public Class ViewSpalmaturaOrdinatoNoTypedRowItems
		Inherits Framework.Data.clsDataRowItems

		Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)

			MyBase.New(dtrwRecord)

		End Sub

		Friend Sub New()

			MyBase.New()

		End Sub

		Public Overridable Property IDProgetto() As Object
			Get
				Return F_Record.Item(CType(F_Record.Table, ViewSpalmaturaOrdinatoTable).TypedColumns.IDProgetto)

			End Get
			Set(ByVal Value As Object)
				F_Record.Item(CType(F_Record.Table, ViewSpalmaturaOrdinatoTable).TypedColumns.IDProgetto) = Value

			End Set
		End Property

		Public Overridable Property IDSubitem1() As Object
			Get
				Return F_Record.Item(CType(F_Record.Table, ViewSpalmaturaOrdinatoTable).TypedColumns.IDSubitem1)

			End Get
			Set(ByVal Value As Object)
				F_Record.Item(CType(F_Record.Table, ViewSpalmaturaOrdinatoTable).TypedColumns.IDSubitem1) = Value

			End Set
		End Property

		Public Overridable Property IDSubitem2() As Object
			Get
				Return F_Record.Item(CType(F_Record.Table, ViewSpalmaturaOrdinatoTable).TypedColumns.IDSubitem2)

			End Get
			Set(ByVal Value As Object)
				F_Record.Item(CType(F_Record.Table, ViewSpalmaturaOrdinatoTable).TypedColumns.IDSubitem2) = Value

			End Set
		End Property

		Public Overridable Property Data() As Object
			Get
				Return F_Record.Item(CType(F_Record.Table, ViewSpalmaturaOrdinatoTable).TypedColumns.Data)

			End Get
			Set(ByVal Value As Object)
				F_Record.Item(CType(F_Record.Table, ViewSpalmaturaOrdinatoTable).TypedColumns.Data) = Value

			End Set
		End Property

		Public Overridable Property Ordinato() As Object
			Get
				Return F_Record.Item(CType(F_Record.Table, ViewSpalmaturaOrdinatoTable).TypedColumns.Ordinato)

			End Get
			Set(ByVal Value As Object)
				F_Record.Item(CType(F_Record.Table, ViewSpalmaturaOrdinatoTable).TypedColumns.Ordinato) = Value

			End Set
		End Property

	End Class

#End Region

#Region " Constructors "

	''' <summary>
	''' Friend, so code outside the assembly obtains rows from ViewSpalmaturaOrdinatoTable instead
	''' of constructing them; the DataRowBuilder comes from the owning DataTable.
	''' </summary>
	Friend Sub New(ByVal builder As System.Data.DataRowBuilder)

		MyBase.New(builder)

	End Sub

#End Region

#Region " Properties "

    Public Overridable ReadOnly Property TypedItems() As ViewSpalmaturaOrdinatoTypedRowItems
		Get
            ' The cast succeeds because InizializzaOggetti stores a
            ' ViewSpalmaturaOrdinatoTypedRowItems in F_TypedRow; storing any other type there
            ' would make it throw.
            Return CType(F_TypedRow, ViewSpalmaturaOrdinatoTypedRowItems)

		End Get
	End Property

    Public Overridable ReadOnly Property NoTypedItems() As ViewSpalmaturaOrdinatoNoTypedRowItems
		Get
            Return CType(F_NoTypedRow, ViewSpalmaturaOrdinatoNoTypedRowItems)

		End Get
	End Property

    ''' <summary>
    ''' Shadows hides every inherited member named IsNull, including DataRow's IsNull(column)
    ''' overloads, when the row is used through this type; a base-typed reference still reaches
    ''' them.
    ''' </summary>
    Public Overridable Shadows ReadOnly Property [IsNull]() As ViewSpalmaturaOrdinatoIsNull
		Get
            Return CType(F_IsNullItem, ViewSpalmaturaOrdinatoIsNull)

		End Get

	End Property

    Public Overridable Shadows ReadOnly Property SetNull() As ViewSpalmaturaOrdinatoSetNull
		Get
            Return CType(F_SetNullItem, ViewSpalmaturaOrdinatoSetNull)

		End Get

	End Property

#End Region

#Region " Protected Methods "

	''' <summary>
	''' Each helper receives Me, so all four work on this same row, and the property getters above
	''' rely on the exact types created here.
	''' </summary>
	Protected Overrides Sub InizializzaOggetti()

        F_TypedRow = New ViewSpalmaturaOrdinatoTypedRowItems(Me)
		F_NoTypedRow = New ViewSpalmaturaOrdinatoNoTypedRowItems(Me)

		F_IsNullItem = New ViewSpalmaturaOrdinatoIsNull(Me)
		F_SetNullItem = New ViewSpalmaturaOrdinatoSetNull(Me)

	End Sub

#End Region

End Class
