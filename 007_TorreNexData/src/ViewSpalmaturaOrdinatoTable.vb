''' <summary>
''' Defines the in-memory schema of the ViewSpalmaturaOrdinato view and ties it to its typed row
''' classes. CreaColonne builds the five columns named by the FLD_ constants, CreaOggetti wraps Rows
''' in a ViewSpalmaturaOrdinatoTypedRowCollection, and NewRowFromBuilder makes each row the table
''' creates a ViewSpalmaturaOrdinatoTypedRow, so the casts in TypedRows and in the collection
''' indexer succeed. The FLD_ constants are the one source of column names, shared by TypedColumns
''' and by the row's IsNull and SetNull helpers, so renaming a field means changing only its
''' constant.
''' </summary>
Public Class ViewSpalmaturaOrdinatoTable
	Inherits Framework.Data.BaseDataTable

	'*************************************************
	'	NomeTabella: ViewSpalmaturaOrdinato
	'	TipoTabella: Vista
	'*************************************************

	'******* NOMI DEI CAMPI della tabella
	Public Const FLD_IDPROGETTO As String = "IDProgetto"
	Public Const FLD_IDSUBITEM1 As String = "IDSubitem1"
	Public Const FLD_IDSUBITEM2 As String = "IDSubitem2"
	Public Const FLD_DATA As String = "Data"
	Public Const FLD_ORDINATO As String = "Ordinato"

	''' <summary>
	''' Each property looks its column up by name on every access, so it returns Nothing if read
	''' before CreaColonne has added that column.
	''' </summary>
	Public Class ViewSpalmaturaOrdinatoTypedColumns
		Inherits Framework.Data.clsDataColumns

		Public Sub New(ByVal dttbTabella As Data.ViewSpalmaturaOrdinatoTable)

			MyBase.New()

			Me.F_DataTable = dttbTabella

		End Sub

		Public Overridable ReadOnly Property IDProgetto() As System.Data.DataColumn
			Get
				Return Me.F_DataTable.Columns(ViewSpalmaturaOrdinatoTable.FLD_IDPROGETTO)
			End Get
		End Property

		Public Overridable ReadOnly Property IDSubitem1() As System.Data.DataColumn
			Get
				Return Me.F_DataTable.Columns(ViewSpalmaturaOrdinatoTable.FLD_IDSUBITEM1)
			End Get
		End Property

		Public Overridable ReadOnly Property IDSubitem2() As System.Data.DataColumn
			Get
				Return Me.F_DataTable.Columns(ViewSpalmaturaOrdinatoTable.FLD_IDSUBITEM2)
			End Get
		End Property

		Public Overridable ReadOnly Property Data() As System.Data.DataColumn
			Get
				Return Me.F_DataTable.Columns(ViewSpalmaturaOrdinatoTable.FLD_DATA)
			End Get
		End Property

		Public Overridable ReadOnly Property Ordinato() As System.Data.DataColumn
			Get
				Return Me.F_DataTable.Columns(ViewSpalmaturaOrdinatoTable.FLD_ORDINATO)
			End Get
		End Property

	End Class


#Region " Member Variables "

	Private F_Colonne As ViewSpalmaturaOrdinatoTypedColumns

#End Region

#Region " Constructors "

	Public Sub New()

		MyBase.New()
        ' F_Colonne keeps a reference to this table, so TypedColumns always reflects the table's
        ' current Columns collection.
        F_Colonne = New ViewSpalmaturaOrdinatoTypedColumns(Me)

	End Sub

#End Region

#Region " Properties "

	Public Overridable ReadOnly Property TypedColumns() As ViewSpalmaturaOrdinatoTypedColumns
		Get
			Return F_Colonne
		End Get
	End Property

	''' <summary>
	''' Returns whatever CreaOggetti stored in F_Records; before that runs the result is Nothing.
	''' </summary>
	Public Overridable Shadows ReadOnly Property TypedRows() As ViewSpalmaturaOrdinatoTypedRowCollection
		Get
            Return CType(F_Records, ViewSpalmaturaOrdinatoTypedRowCollection)
		End Get
	End Property


#End Region

#Region " Protected Methods "

	Protected Overrides Sub CreaColonne()

		' All five columns pass the same trailing arguments and differ only in name and DataType,
		' Data included.
		dtclmnCreaColonna(FLD_IDPROGETTO, Type.GetType("System.Int32"), True, False, 0L, 1L, System.DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_IDSUBITEM1, Type.GetType("System.Int32"), True, False, 0L, 1L, System.DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_IDSUBITEM2, Type.GetType("System.Int32"), True, False, 0L, 1L, System.DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_DATA, Type.GetType("System.DateTime"), True, False, 0L, 1L, System.DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_ORDINATO, Type.GetType("System.Double"), True, False, 0L, 1L, System.DBNull.Value, -1, False, False)

	End Sub

	''' <summary>
	''' Declares no key columns, so this override adds no uniqueness rule over the view's rows.
	''' </summary>
	Protected Overrides Sub CreaChiaviPrimarie()


	End Sub

	Protected Overrides Sub CreaOggetti()

        F_Records = New ViewSpalmaturaOrdinatoTypedRowCollection(Rows)

	End Sub

	''' <summary>
	''' DataTable calls this whenever it builds a row, so NewRow and loaded rows are
	''' ViewSpalmaturaOrdinatoTypedRow instances.
	''' </summary>
	Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow

		Return New Data.ViewSpalmaturaOrdinatoTypedRow(builder)

	End Function

	Protected Overrides Function GetRowType() As System.Type

        ' Type.GetType with a namespace-qualified name searches only the calling assembly and
        ' mscorlib, and returns Nothing if the namespace or class name no longer matches.
        Return Type.GetType("TorreNex.Data.ViewSpalmaturaOrdinatoTypedRow")

	End Function

#End Region

End Class
