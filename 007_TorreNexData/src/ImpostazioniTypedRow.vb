' Wraps a row of ImpostazioniTable in a typed row that reaches its cells through four helper
' objects: typed properties, untyped Object properties, null tests and null setters.
' InizializzaOggetti creates all four bound to the same row and stores them in base fields, and
' the four public properties cast those fields back to their concrete types. The typed and Object
' accessors find columns through ImpostazioniTable.TypedColumns, while the null helpers index the
' row by literal column name. ImpostazioniTypedRowCollection gives indexed, typed access over a
' table's DataRowCollection.
Imports Framework.Data


Public Class ImpostazioniTypedRow : Inherits clsDataRow

#Region "Metodi interni"

	Friend Sub New(ByVal builder As DataRowBuilder)
		MyBase.New(builder)

	End Sub

#End Region

#Region "Metodi protetti"

	''' <summary>
	''' Each helper receives Me as its record, so reads and writes through any of them act on this
	''' same row; the properties below cast these base fields back, so the types created here must
	''' match those casts.
	''' </summary>
	Protected Overrides Sub InizializzaOggetti()
		F_TypedRow = New ImpostazioniTypedRowItems(Me)
		F_NoTypedRow = New ImpostazioniNoTypedRowItems(Me)
		F_IsNullItem = New ImpostazioniIsNull(Me)
		F_SetNullItem = New ImpostazioniSetNull(Me)
	End Sub

#End Region

#Region "Proprietà"
	Public Overridable ReadOnly Property TypedItems() As ImpostazioniTypedRowItems
		Get
			Return CType(F_TypedRow, ImpostazioniTypedRowItems)
		End Get
	End Property

	Public Overridable ReadOnly Property NoTypedItems() As ImpostazioniNoTypedRowItems
		Get
			Return CType(F_NoTypedRow, ImpostazioniNoTypedRowItems)
		End Get
	End Property

	Public Overridable ReadOnly Property IsNull() As ImpostazioniIsNull
		Get
			Return CType(F_IsNullItem, ImpostazioniIsNull)
		End Get
	End Property

	Public Overridable ReadOnly Property SetNull() As ImpostazioniSetNull
		Get
			Return CType(F_SetNullItem, ImpostazioniSetNull)
		End Get
	End Property

#End Region

#Region "Classi annidate"

	Public Class ImpostazioniIsNull : Inherits Framework.Data.DataRowIsNullItem

		Friend Sub New(ByVal dtrwRecord As DataRow)
			MyBase.New(dtrwRecord)
		End Sub

		Friend Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Indexes by the literal column name, so this string must stay equal to the name
		''' ImpostazioniTable gives the column.
		''' </summary>
		Public Overridable Function ModificaMacroAttivita() As Boolean
			Return IsDBNull(F_Record("ModificaMacroAttivita"))
		End Function
	End Class

	Public Class ImpostazioniSetNull : Inherits Framework.Data.DataRowSetNullItem

		Friend Sub New(ByVal dtrwRecord As DataRow)
			MyBase.New(dtrwRecord)
		End Sub

		Friend Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Writing DBNull.Value is the only way shown to clear this column, since the typed Boolean
		''' setter cannot hold a null.
		''' </summary>
		Public Overridable Sub ModificaMacroAttivita()
			F_Record("ModificaMacroAttivita") = DBNull.Value
		End Sub
	End Class

	Public Class ImpostazioniTypedRowItems : Inherits clsDataRowTypedItems


		Friend Sub New(ByVal dtrwRecord As DataRow)
			MyBase.New(dtrwRecord)
		End Sub

		Friend Sub New()
			MyBase.New()
		End Sub


		Public Overridable Property IDImpostazioni() As Integer
			Get
				' CType of F_Record.Table throws InvalidCastException if the row belongs to a
				' table that is not an ImpostazioniTable.
				Return RestituisciValoreCampo(CType(F_Record.Table, ImpostazioniTable).TypedColumns.IDImpostazioni, Nothing)
			End Get
			Set(ByVal Value As Integer)
				F_Record(CType(F_Record.Table, ImpostazioniTable).TypedColumns.IDImpostazioni) = Value
			End Set
		End Property

		Public Overridable Property ModificaMacroAttivita() As Boolean
			Get
				Return RestituisciValoreCampo(CType(F_Record.Table, ImpostazioniTable).TypedColumns.ModificaMacroAttivita, Nothing)
			End Get
			Set(ByVal Value As Boolean)
				F_Record(CType(F_Record.Table, ImpostazioniTable).TypedColumns.ModificaMacroAttivita) = Value
			End Set
		End Property

	End Class

	Public Class ImpostazioniNoTypedRowItems : Inherits clsDataRowItems

		Friend Sub New(ByVal dtrwRecord As DataRow)
			MyBase.New(dtrwRecord)
		End Sub

		Friend Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Returns the raw cell value, DBNull.Value included, and accepts any Object on set,
		''' leaving conversion or rejection against the column type to the DataRow.
		''' </summary>
		Public Overridable Property IDImpostazioni() As Object
			Get
				Return F_Record(CType(F_Record.Table, ImpostazioniTable).TypedColumns.IDImpostazioni)
			End Get
			Set(ByVal Value As Object)
				F_Record(CType(F_Record.Table, ImpostazioniTable).TypedColumns.IDImpostazioni) = Value
			End Set
		End Property


		Public Overridable Property ModificaMacroAttivita() As Object
			Get
				Return F_Record(CType(F_Record.Table, ImpostazioniTable).TypedColumns.ModificaMacroAttivita)
			End Get
			Set(ByVal Value As Object)
				F_Record(CType(F_Record.Table, ImpostazioniTable).TypedColumns.ModificaMacroAttivita) = Value
			End Set
		End Property

	End Class

#End Region

End Class

Public Class ImpostazioniTypedRowCollection : Inherits clsDataRowCollection

	''' <summary>
	''' Stores a reference to the table's row collection, so rows added to the table later are
	''' visible through Item.
	''' </summary>
	Public Sub New(ByVal tprwcRecords As DataRowCollection)
		MyBase.New()
		F_Records = tprwcRecords
	End Sub

	Default Public ReadOnly Property Item(ByVal intIndex As Integer) As ImpostazioniTypedRow
		Get
			' The cast succeeds only for rows built as ImpostazioniTypedRow; an out-of-range index
			' throws from the underlying DataRowCollection.
			Return CType(F_Records(intIndex), ImpostazioniTypedRow)
		End Get
	End Property

	Private Overloads Sub Add(ByVal Record As ImpostazioniTypedRow)
		F_Records.Add(Record)
	End Sub

End Class
