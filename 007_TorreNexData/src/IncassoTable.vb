' Defines the Incasso table together with its typed row and row collection. The constructor builds
' an IncassoTypedColumns that finds columns by name, CreaColonne and CreaChiaviPrimarie describe
' five columns keyed on IDIncasso, and CreaOggetti wraps Me.Rows in an IncassoTypedRowCollection
' exposed as TypedRows. NewRowFromBuilder makes each row the table creates an IncassoTypedRow,
' which is what lets TypedRows, FindByIDIncasso and the row accessors cast rows and tables back to
' their Incasso types. Each row reaches its cells through typed properties, Object properties and
' per-column null test and null set helpers.
Imports Framework.Data

Public Class IncassoTable : Inherits BaseDataTable

#Region "Dichiarazione delle colonne"

	'Nomi dei campi
	Public Const FLD_IDINCASSO As String = "IDIncasso"
	''' <summary>
	''' These names key CreaColonne, CreaChiaviPrimarie and IncassoTypedColumns; IncassoIsNull and
	''' IncassoSetNull repeat them as string literals, so a rename here must be copied there by
	''' hand.
	''' </summary>
	Public Const FLD_IDPROGETTO As String = "IDProgetto"
	Public Const FLD_DATA As String = "Data"
	Public Const FLD_VALOREPREVISTO As String = "ValorePrevisto"
	Public Const FLD_VALOREEFFETTIVO As String = "ValoreEffettivo"

#End Region

#Region "Variabili private"

	''' <summary>
	''' Built once in the constructor and shared by every caller of TypedColumns and, through the
	''' cast of the row's table, by every typed and Object accessor of IncassoTypedRow.
	''' </summary>
	Private F_Colonne As IncassoTypedColumns

#End Region

	''' <summary>
	''' IncassoTypedColumns only stores the table and looks each column up by name when asked, so
	''' creating it does not depend on whether CreaColonne has run yet.
	''' </summary>
	Public Sub New()
		F_Colonne = New IncassoTypedColumns(Me)

	End Sub

#Region "Colonne della tabella"

	Public Overridable ReadOnly Property TypedColumns() As IncassoTypedColumns
		Get
			Return F_Colonne
		End Get
	End Property

#End Region

#Region "Righe della tabella"

	''' <summary>
	''' Returns the collection that CreaOggetti stores in F_Records, cast to its typed wrapper.
	''' </summary>
	Public Overridable ReadOnly Property TypedRows() As IncassoTypedRowCollection
		Get
			Return CType(F_Records, IncassoTypedRowCollection)
		End Get
	End Property

#End Region

#Region "Funzioni protette"

	Protected Overloads Overrides Sub CreaColonne()

		' IDIncasso is the only column created with False, True as third and fourth arguments and
		' True as the last; the other four share one argument pattern and differ only in name and
		' type.
		dtclmnCreaColonna(FLD_IDINCASSO, System.Type.GetType("System.Int32"), False, True, 0, 1, DBNull.Value, -1, False, True)
		dtclmnCreaColonna(FLD_IDPROGETTO, System.Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_DATA, System.Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_VALOREPREVISTO, System.Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_VALOREEFFETTIVO, System.Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)

	End Sub

	Protected Overloads Overrides Sub CreaChiaviPrimarie()
		' A single-column key on IDIncasso is what lets FindByIDIncasso locate a row from one
		' Integer.
		AggiungiColonnaAChiavePrimaria(FLD_IDINCASSO)
	End Sub

	Protected Overloads Overrides Sub CreaOggetti()
		' Wraps the table's own Rows rather than a copy, so TypedRows follows rows as they are
		' added or removed.
		F_Records = New IncassoTypedRowCollection(Me.Rows)
	End Sub

	Protected Overloads Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
		' DataTable calls this whenever it builds a new row, so each row of this table is an
		' IncassoTypedRow; the casts in TypedRows, IncassoTypedRowCollection.Item and
		' FindByIDIncasso depend on it.
		Return New IncassoTypedRow(builder)
	End Function

	Protected Overloads Overrides Function GetRowType() As System.Type

		' Type.GetType with a bare name finds the class only if its full name is exactly
		' TorreNex.Data.IncassoTypedRow, project root namespace included; otherwise it returns
		' Nothing. Renaming or moving the class does not update this string.
		Return System.Type.GetType("TorreNex.Data.IncassoTypedRow")

	End Function

#End Region

#Region "Funzioni pubbliche"

	''' <summary>
	''' Shadows hides any base member of the same name; the row returned by FindById is converted to
	''' IncassoTypedRow on return, which holds because NewRowFromBuilder builds each row as one.
	''' </summary>
	Public Overridable Shadows Function FindByIDIncasso(ByVal IDIncasso As Integer) As IncassoTypedRow
		Return FindById(FLD_IDINCASSO, IDIncasso)
	End Function

#End Region

#Region "Classi annidate"

	''' <summary>
	''' Holds only the table reference; each property fetches its DataColumn by name at call time,
	''' and gets Nothing if no column of that name exists.
	''' </summary>
	Public Class IncassoTypedColumns : Inherits clsDataColumns
		Public Sub New(ByVal dttbTabella As IncassoTable)
			F_DataTable = dttbTabella
		End Sub

		Public Overridable ReadOnly Property IDIncasso As DataColumn
			Get
				Return F_DataTable.Columns.Item(FLD_IDINCASSO)
			End Get
		End Property

		Public Overridable ReadOnly Property IDProgetto As DataColumn
			Get
				Return F_DataTable.Columns.Item(FLD_IDPROGETTO)
			End Get
		End Property

		Public Overridable ReadOnly Property Data() As DataColumn
			Get
				Return F_DataTable.Columns.Item(FLD_DATA)
			End Get
		End Property

		Public Overridable ReadOnly Property ValorePrevisto() As DataColumn
			Get
				Return F_DataTable.Columns.Item(FLD_VALOREPREVISTO)
			End Get
		End Property

		Public Overridable ReadOnly Property ValoreEffettivo() As DataColumn
			Get
				Return F_DataTable.Columns.Item(FLD_VALOREEFFETTIVO)
			End Get
		End Property

	End Class

#End Region

End Class

Public Class IncassoTypedRow : Inherits clsDataRow

#Region "Metodi interni"

	Friend Sub New(ByVal builder As DataRowBuilder)
		MyBase.New(builder)

	End Sub

#End Region

#Region "Metodi protetti"

	''' <summary>
	''' All four helpers are bound to Me, and the four public properties below cast these base
	''' fields back, so the types created here must match those casts.
	''' </summary>
	Protected Overrides Sub InizializzaOggetti()
		F_TypedRow = New IncassoTypedRowItems(Me)
		F_NoTypedRow = New IncassoNoTypedRowItems(Me)
		F_IsNullItem = New IncassoIsNull(Me)
		F_SetNullItem = New IncassoSetNull(Me)
	End Sub

#End Region

#Region "Proprietà"

	Public Overridable ReadOnly Property TypedItems() As IncassoTypedRowItems
		Get
			Return CType(F_TypedRow, IncassoTypedRowItems)
		End Get
	End Property

	Public Overridable ReadOnly Property NoTypedItems() As IncassoNoTypedRowItems
		Get
			Return CType(F_NoTypedRow, IncassoNoTypedRowItems)
		End Get
	End Property

	Public Overridable ReadOnly Property IsNull() As IncassoIsNull
		Get
			Return CType(F_IsNullItem, IncassoIsNull)
		End Get
	End Property

	Public Overridable ReadOnly Property SetNull() As IncassoSetNull
		Get
			Return CType(F_SetNullItem, IncassoSetNull)
		End Get
	End Property

#End Region

#Region "Classi annidate"

	Public Class IncassoIsNull : Inherits Framework.Data.DataRowIsNullItem

#Region "Metodi interni"

		Friend Sub New(ByVal dtrwRecord As DataRow)
			MyBase.New(dtrwRecord)
		End Sub

		Friend Sub New()
			MyBase.New()

		End Sub

#End Region

		Public Overridable Function IDProgetto() As Boolean
			' Indexes by literal names that must stay equal to the FLD_ constants of IncassoTable,
			' since a rename there does not reach these strings.
			Return IsDBNull(F_Record("IDProgetto"))
		End Function

		Public Overridable Function Data() As Boolean
			Return IsDBNull(F_Record("Data"))
		End Function

		Public Overridable Function ValorePrevisto() As Boolean
			Return IsDBNull(F_Record("ValorePrevisto"))
		End Function

		Public Overridable Function ValoreEffettivo() As Boolean
			Return IsDBNull(F_Record("ValoreEffettivo"))
		End Function
	End Class

	Public Class IncassoSetNull : Inherits Framework.Data.DataRowSetNullItem

#Region "Metodi interni"

		Friend Sub New(ByVal dtrwRecord As DataRow)
			MyBase.New(dtrwRecord)
		End Sub

		Friend Sub New()
			MyBase.New()

		End Sub

#End Region

		Public Overridable Sub IDProgetto()
			' Only the four columns created as nullable get a SetNull method; the IDIncasso key
			' has none here.
			F_Record("IDProgetto") = DBNull.Value
		End Sub

		Public Overridable Sub Data()
			F_Record("Data") = DBNull.Value
		End Sub

		Public Overridable Sub ValorePrevisto()
			F_Record("ValorePrevisto") = DBNull.Value
		End Sub

		Public Overridable Sub ValoreEffettivo()
			F_Record("ValoreEffettivo") = DBNull.Value
		End Sub
	End Class

	Public Class IncassoTypedRowItems : Inherits clsDataRowTypedItems

#Region "Metodi interni"

		Friend Sub New(ByVal dtrwRecord As DataRow)
			MyBase.New(dtrwRecord)
		End Sub

		Friend Sub New()
			MyBase.New()

		End Sub

#End Region

		Public Overridable Property IDIncasso() As Integer
			Get
				' Passes the DataColumn and Nothing to the base RestituisciValoreCampo, which does
				' the read; the cast of F_Record.Table throws if the row's table is not an
				' IncassoTable.
				Return RestituisciValoreCampo(CType(F_Record.Table, IncassoTable).TypedColumns.IDIncasso, Nothing)
			End Get
			Set(ByVal Value As Integer)
				' The typed setter can only write an Integer; to clear the cell use
				' IncassoSetNull.IDProgetto or assign DBNull.Value through IncassoNoTypedRowItems.
				F_Record(CType(F_Record.Table, IncassoTable).TypedColumns.IDIncasso) = Value

			End Set
		End Property

		Public Overridable Property IDProgetto() As Integer
			Get
				Return RestituisciValoreCampo(CType(F_Record.Table, IncassoTable).TypedColumns.IDProgetto, Nothing)
			End Get
			Set(ByVal Value As Integer)
				F_Record(CType(F_Record.Table, IncassoTable).TypedColumns.IDProgetto) = Value

			End Set
		End Property

		Public Overridable Property Data() As Date
			Get
				' Date matches the System.DateTime type CreaColonne gives this column.
				Return RestituisciValoreCampo(CType(F_Record.Table, IncassoTable).TypedColumns.Data, Nothing)
			End Get
			Set(ByVal Value As Date)
				F_Record(CType(F_Record.Table, IncassoTable).TypedColumns.Data) = Value

			End Set
		End Property

		Public Overridable Property ValorePrevisto() As Double
			Get
				' Double matches the System.Double type CreaColonne gives both value columns.
				Return RestituisciValoreCampo(CType(F_Record.Table, IncassoTable).TypedColumns.ValorePrevisto, Nothing)
			End Get
			Set(ByVal Value As Double)
				F_Record(CType(F_Record.Table, IncassoTable).TypedColumns.ValorePrevisto) = Value

			End Set
		End Property

		Public Overridable Property ValoreEffettivo() As Double
			Get
				Return RestituisciValoreCampo(CType(F_Record.Table, IncassoTable).TypedColumns.ValoreEffettivo, Nothing)
			End Get
			Set(ByVal Value As Double)
				F_Record(CType(F_Record.Table, IncassoTable).TypedColumns.ValoreEffettivo) = Value

			End Set
		End Property
	End Class

	Public Class IncassoNoTypedRowItems : Inherits clsDataRowItems

#Region "Metodi interni"

		Friend Sub New(ByVal dtrwRecord As DataRow)
			MyBase.New(dtrwRecord)
		End Sub

		Friend Sub New()
			MyBase.New()

		End Sub

#End Region

		''' <summary>
		''' Reads return DBNull.Value for an empty cell instead of a typed value; writes go to the
		''' DataRow as given and are converted or rejected there against the column type.
		''' </summary>
		Public Overridable Property IDIncasso() As Object
			Get
				Return F_Record(CType(F_Record.Table, IncassoTable).TypedColumns.IDIncasso)
			End Get
			Set(ByVal Value As Object)
				F_Record(CType(F_Record.Table, IncassoTable).TypedColumns.IDIncasso) = Value
			End Set
		End Property

		Public Overridable Property IDProgetto() As Object
			Get
				Return F_Record(CType(F_Record.Table, IncassoTable).TypedColumns.IDProgetto)
			End Get
			Set(ByVal Value As Object)
				F_Record(CType(F_Record.Table, IncassoTable).TypedColumns.IDProgetto) = Value
			End Set
		End Property

		Public Overridable Property Data() As Object
			Get
				Return F_Record(CType(F_Record.Table, IncassoTable).TypedColumns.Data)
			End Get
			Set(ByVal Value As Object)
				F_Record(CType(F_Record.Table, IncassoTable).TypedColumns.Data) = Value
			End Set
		End Property

		Public Overridable Property ValorePrevisto() As Object
			Get
				Return F_Record(CType(F_Record.Table, IncassoTable).TypedColumns.ValorePrevisto)

			End Get
			Set(ByVal Value As Object)
				F_Record(CType(F_Record.Table, IncassoTable).TypedColumns.ValorePrevisto) = Value

			End Set
		End Property

		Public Overridable Property ValoreEffettivo() As Object
			Get
				Return F_Record(CType(F_Record.Table, IncassoTable).TypedColumns.ValoreEffettivo)

			End Get
			Set(ByVal Value As Object)
				F_Record(CType(F_Record.Table, IncassoTable).TypedColumns.ValoreEffettivo) = Value

			End Set
		End Property
	End Class

#End Region

End Class

Public Class IncassoTypedRowCollection : Inherits clsDataRowCollection

	''' <summary>
	''' Stores a reference to the table's row collection, so later rows show up through Item.
	''' </summary>
	Public Sub New(ByVal tprwcRecords As DataRowCollection)
		MyBase.New()
		F_Records = tprwcRecords
	End Sub

	Default Public ReadOnly Property Item(ByVal intIndex As Integer) As IncassoTypedRow
		Get
			' The cast succeeds because IncassoTable.NewRowFromBuilder builds each row as
			' IncassoTypedRow; an out-of-range index throws from the DataRowCollection.
			Return CType(F_Records(intIndex), IncassoTypedRow)
		End Get
	End Property

	Private Overloads Sub Add(ByVal Record As IncassoTypedRow)
		F_Records.Add(Record)
	End Sub

End Class
