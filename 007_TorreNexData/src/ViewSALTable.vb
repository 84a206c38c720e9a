''' <summary>
''' Defines the in-memory schema of the ViewSAL view and ties it to the typed row classes.
''' CreaColonne builds the five columns named by the FLD_ constants, CreaOggetti wraps Rows in a
''' ViewSALTypedRowCollection, and NewRowFromBuilder makes each row the table creates a
''' ViewSALTypedRow, so the casts in TypedRows and in the collection indexer succeed. The FLD_
''' constants are the one source of column names, shared by TypedColumns and by the row's IsNull and
''' SetNull helpers.
''' </summary>
Public Class ViewSALTable
	Inherits Framework.Data.BaseDataTable

	'*************************************************
	'	NomeTabella: ViewSAL
	'	TipoTabella: Vista
	'*************************************************

	'******* NOMI DEI CAMPI della tabella
	Public Const FLD_IDPROGETTO As String = "IDProgetto"
	Public Const FLD_DATA As String = "Data"
	Public Const FLD_IDSUBITEM1 As String = "IDSubitem1"
	Public Const FLD_IDSUBITEM2 As String = "IDSubitem2"
	Public Const FLD_SAL As String = "SAL"

	''' <summary>
	''' Looks each column up by name on every access, so a property returns Nothing if it is read
	''' before CreaColonne has added that column.
	''' </summary>
	Public Class ViewSALTypedColumns
		Inherits Framework.Data.clsDataColumns

		Public Sub New(ByVal dttbTabella As Data.ViewSALTable)

			MyBase.New()

			Me.F_DataTable = dttbTabella

		End Sub

		Public Overridable ReadOnly Property IDProgetto() As System.Data.DataColumn
			Get
				Return Me.F_DataTable.Columns(ViewSALTable.FLD_IDPROGETTO)
			End Get
		End Property

		Public Overridable ReadOnly Property Data() As System.Data.DataColumn
			Get
				Return Me.F_DataTable.Columns(ViewSALTable.FLD_DATA)
			End Get
		End Property

		Public Overridable ReadOnly Property IDSubitem1() As System.Data.DataColumn
			Get
				Return Me.F_DataTable.Columns(ViewSALTable.FLD_IDSUBITEM1)
			End Get
		End Property

		Public Overridable ReadOnly Property IDSubitem2() As System.Data.DataColumn
			Get
				Return Me.F_DataTable.Columns(ViewSALTable.FLD_IDSUBITEM2)
			End Get
		End Property

		Public Overridable ReadOnly Property SAL() As System.Data.DataColumn
			Get
				Return Me.F_DataTable.Columns(ViewSALTable.FLD_SAL)
			End Get
		End Property

	End Class


#Region " Member Variables "

	Private F_Colonne As ViewSALTypedColumns

#End Region

#Region " Constructors "

	Public Sub New()

		MyBase.New()
        F_Colonne = New ViewSALTypedColumns(Me)

	End Sub

#End Region

#Region " Properties "

	Public Overridable ReadOnly Property TypedColumns() As ViewSALTypedColumns
		Get
			Return F_Colonne
		End Get
	End Property

	''' <summary>
	''' Returns whatever CreaOggetti stored in F_Records; before that runs the result is Nothing.
	''' </summary>
	Public Overridable Shadows ReadOnly Property TypedRows() As ViewSALTypedRowCollection
		Get
            Return CType(F_Records, ViewSALTypedRowCollection)
		End Get
	End Property


#End Region

#Region " Protected Methods "

	Protected Overrides Sub CreaColonne()

		dtclmnCreaColonna(FLD_IDPROGETTO, Type.GetType("System.Int32"), True, False, 0L, 1L, System.DBNull.Value, -1, False, False)
		' Data is the only column here whose ninth argument is True, and the row wrappers expose
		' Data for reading only.
		dtclmnCreaColonna(FLD_DATA, Type.GetType("System.DateTime"), True, False, 0L, 1L, System.DBNull.Value, -1, True, False)
		dtclmnCreaColonna(FLD_IDSUBITEM1, Type.GetType("System.Int32"), True, False, 0L, 1L, System.DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_IDSUBITEM2, Type.GetType("System.Int32"), True, False, 0L, 1L, System.DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_SAL, Type.GetType("System.Double"), True, False, 0L, 1L, System.DBNull.Value, -1, False, False)

	End Sub

	''' <summary>
	''' Declares no key columns, so this override adds no uniqueness rule over the view's rows.
	''' </summary>
	Protected Overrides Sub CreaChiaviPrimarie()


	End Sub

	Protected Overrides Sub CreaOggetti()

        F_Records = New ViewSALTypedRowCollection(Rows)

	End Sub

	''' <summary>
	''' DataTable calls this whenever it builds a row, so NewRow and loaded rows are ViewSALTypedRow
	''' instances.
	''' </summary>
	Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow

		Return New Data.ViewSALTypedRow(builder)

	End Function

	Protected Overrides Function GetRowType() As System.Type

        ' Type.GetType with a namespace-qualified name searches only the calling assembly and
        ' mscorlib, and returns Nothing if the namespace or class name no longer matches.
        Return Type.GetType("TorreNex.Data.ViewSALTypedRow")

	End Function

#End Region

End Class
