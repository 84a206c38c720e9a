''' <summary>
''' Defines the columns of the Subitem1 table and gives typed access to them. Column names live in
''' the FLD_ constants, which CreaColonne uses to create the columns and Subitem1TypedColumns uses
''' to look them up again, so each name is written once. CreaChiaviPrimarie makes IDSubitem1 the
''' primary key, NewRowFromBuilder makes each new row a Subitem1TypedRow, and CreaOggetti wraps the
''' table's Rows in a Subitem1TypedRowCollection. TypedRows and FindByIDSubitem1 cast to these types
''' and so depend on those overrides.
''' </summary>
Public Class Subitem1Table
	Inherits Framework.Data.BaseDataTable

	''' <summary>
	''' These names are used both to create the columns and to fetch them by name, so their spelling
	''' must match the columns; a lookup by a name the table lacks returns Nothing.
	''' </summary>
	Public Const FLD_IDSUBITEM1 As String = "IDSubitem1"
	Public Const FLD_IDITEM As String = "IDItem"
	Public Const FLD_CODICE As String = "Codice"
	Public Const FLD_CODICECLIENTE As String = "CodiceCliente"
	Public Const FLD_DESCRIZIONE As String = "Descrizione"
	Public Const FLD_ORDINE As String = "Ordine"
	Public Const FLD_COSTOPREVISTO As String = "CostoPrevisto"
	Public Const FLD_COSTOIMPREVISTO As String = "CostoImprevisto"
	Public Const FLD_NOTEIMPREVISTO As String = "NoteImprevisto"
	Public Const FLD_ORDINIESAURITI As String = "OrdiniEsauriti"
	Public Const FLD_NONORDINATO As String = "NonOrdinato"
	Public Const FLD_KCALCOLOORESTANDARD As String = "KCalcoloOreStandard"
	Public Const FLD_MODCALCOLOORESTANDARD As String = "ModCalcoloOreStandard"
	Public Const FLD_CUMODCALCOLOORESTANDARD As String = "CUModCalcoloOreStandard"
	''' <summary>
	''' Both the constant name and its value contain an accented letter, which must be kept as it is
	''' so the column is found by this name.
	''' </summary>
	Public Const FLD_IDTIPOATTIVITÀ As String = "IDTipoAttività"
	Public Const FLD_DATAINIZIO As String = "DataInizio"
	Public Const FLD_DATAFINE As String = "DataFine"
	Public Const FLD_COLOREBARRER As String = "ColoreBarreR"
	Public Const FLD_COLOREBARREG As String = "ColoreBarreG"
	Public Const FLD_COLOREBARREB As String = "ColoreBarreB"
	Public Const FLD_NOTES As String = "Notes"
	Public Const FLD_DURATA As String = "Durata"
	Public Const FLD_PERCENTUALEUTILELORDO As String = "PercentualeUtileLordo"
	Public Const FLD_PERCENTUALECOSTIINDIRETTI As String = "PercentualeCostiIndiretti"
	Public Const FLD_ORDINATO As String = "Ordinato"
	Public Const FLD_VARIANTE As String = "Variante"
	Public Const FLD_SCORPORO As String = "Scorporo"
    Public Const FLD_CODICEITEM As String = "CodiceItem"

	''' <summary>
	''' Created once in the constructor and returned by TypedColumns; it holds a reference to this
	''' table and reads its columns on demand.
	''' </summary>
	Private F_Colonne As Subitem1TypedColumns

	Public Sub New()
		MyBase.New()

		' Assigned only after MyBase.New returns, so TypedColumns is Nothing for any code that
		' runs inside the base constructor.
		F_Colonne = New Subitem1TypedColumns(Me)
	End Sub

	Public Overridable ReadOnly Property TypedColumns() As Subitem1TypedColumns
		Get
			Return F_Colonne
		End Get
	End Property

	Public Overridable ReadOnly Property TypedRows() As Subitem1TypedRowCollection
		Get
			' Holds only when CreaOggetti has set F_Records to a Subitem1TypedRowCollection; any
			' other collection type makes this DirectCast throw.
			Return DirectCast(F_Records, Subitem1TypedRowCollection)
		End Get
	End Property

	Protected Overrides Sub CreaColonne()
		' IDSubitem1 is the one column passing False, True in the two flags after the type and
		' True in the last flag, while every other column passes True, False and False; string
		' columns pass 20, 50, 250 or 255 as the eighth argument and all other columns pass -1.
		MyBase.dtclmnCreaColonna(FLD_IDSUBITEM1, System.Type.GetType("System.Int32"), False, True, 0, 1, DBNull.Value, -1, False, True)
		MyBase.dtclmnCreaColonna(FLD_IDITEM, System.Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value, -1, False, False)
		MyBase.dtclmnCreaColonna(FLD_CODICE, System.Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 20, False, False)
		MyBase.dtclmnCreaColonna(FLD_CODICECLIENTE, System.Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 20, False, False)
		MyBase.dtclmnCreaColonna(FLD_DESCRIZIONE, System.Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 50, False, False)
		MyBase.dtclmnCreaColonna(FLD_ORDINE, System.Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value, -1, False, False)
		MyBase.dtclmnCreaColonna(FLD_COSTOPREVISTO, System.Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
		MyBase.dtclmnCreaColonna(FLD_COSTOIMPREVISTO, System.Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
		MyBase.dtclmnCreaColonna(FLD_NOTEIMPREVISTO, System.Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 255, False, False)
		MyBase.dtclmnCreaColonna(FLD_ORDINIESAURITI, System.Type.GetType("System.Boolean"), True, False, 0, 1, DBNull.Value, -1, False, False)
		MyBase.dtclmnCreaColonna(FLD_NONORDINATO, System.Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
		MyBase.dtclmnCreaColonna(FLD_KCALCOLOORESTANDARD, System.Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
		MyBase.dtclmnCreaColonna(FLD_MODCALCOLOORESTANDARD, System.Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
		MyBase.dtclmnCreaColonna(FLD_CUMODCALCOLOORESTANDARD, System.Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
		MyBase.dtclmnCreaColonna(FLD_IDTIPOATTIVITÀ, System.Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value, -1, False, False)
		MyBase.dtclmnCreaColonna(FLD_DATAINIZIO, System.Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value, -1, False, False)
		MyBase.dtclmnCreaColonna(FLD_DATAFINE, System.Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value, -1, False, False)
		' The three bar colour channels are Byte columns, so each holds 0 to 255 and a larger
		' value assigned to the row is rejected with an exception.
		MyBase.dtclmnCreaColonna(FLD_COLOREBARRER, System.Type.GetType("System.Byte"), True, False, 0, 1, DBNull.Value, -1, False, False)
		MyBase.dtclmnCreaColonna(FLD_COLOREBARREG, System.Type.GetType("System.Byte"), True, False, 0, 1, DBNull.Value, -1, False, False)
		MyBase.dtclmnCreaColonna(FLD_COLOREBARREB, System.Type.GetType("System.Byte"), True, False, 0, 1, DBNull.Value, -1, False, False)
		MyBase.dtclmnCreaColonna(FLD_NOTES, System.Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 250, False, False)
		MyBase.dtclmnCreaColonna(FLD_DURATA, System.Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value, -1, False, False)
		MyBase.dtclmnCreaColonna(FLD_PERCENTUALEUTILELORDO, System.Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
		MyBase.dtclmnCreaColonna(FLD_PERCENTUALECOSTIINDIRETTI, System.Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
		MyBase.dtclmnCreaColonna(FLD_ORDINATO, System.Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
		MyBase.dtclmnCreaColonna(FLD_VARIANTE, System.Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
		MyBase.dtclmnCreaColonna(FLD_SCORPORO, System.Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
        ' CodiceItem is created last, so it follows Scorporo as the last column of the table.
        MyBase.dtclmnCreaColonna(FLD_CODICEITEM, System.Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 20, False, False)

    End Sub

	Protected Overrides Sub CreaChiaviPrimarie()
		' IDSubitem1 alone forms the key; FindByIDSubitem1 passes the same column name to
		' FindById.
		MyBase.AggiungiColonnaAChiavePrimaria(FLD_IDSUBITEM1)
	End Sub

	Protected Overrides Sub CreaOggetti()
		' Wraps the table's live Rows collection, not a copy, so rows added to the table show up
		' in TypedRows.
		F_Records = New Subitem1TypedRowCollection(Me.Rows)
	End Sub

	Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
		' DataTable calls this override whenever it creates a row, so each row the table creates
		' is a Subitem1TypedRow and the casts in TypedRows and FindByIDSubitem1 hold.
		Return New Subitem1TypedRow(builder)
	End Function

	Protected Overrides Function GetRowType() As System.Type
		' Type.GetType with a name that lacks an assembly looks only in the calling assembly and
		' mscorlib and returns Nothing when not found, so this string must follow any rename of
		' the namespace or class.
		Return System.Type.GetType("TorreNex.Data.Subitem1TypedRow")
	End Function

	Public Overridable Function FindByIDSubitem1(ByVal IDSubitem1 As Int32) As Subitem1TypedRow
		' Searches by the key column's constant name and passes back whatever FindById returns,
		' cast to the typed row.
		Return DirectCast(FindById(FLD_IDSUBITEM1, IDSubitem1), Subitem1TypedRow)
	End Function

	''' <summary>
	''' Each property fetches its column from the table's Columns by name on every call, so it
	''' reflects the current table and returns Nothing before CreaColonne has run or after the
	''' column is removed.
	''' </summary>
	Public Class Subitem1TypedColumns
		Inherits Framework.Data.clsDataColumns

		Public Sub New(ByVal dttbTabella As Subitem1Table)
			MyBase.New()
			F_DataTable = dttbTabella
		End Sub

		Public Overridable ReadOnly Property IDSubitem1() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_IDSUBITEM1)
			End Get
		End Property

		Public Overridable ReadOnly Property IDItem() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_IDITEM)
			End Get
		End Property

		Public Overridable ReadOnly Property Codice() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_CODICE)
			End Get
		End Property

		Public Overridable ReadOnly Property CodiceCliente() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_CODICECLIENTE)
			End Get
		End Property

		Public Overridable ReadOnly Property Descrizione() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_DESCRIZIONE)
			End Get
		End Property

		Public Overridable ReadOnly Property Ordine() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_ORDINE)
			End Get
		End Property

		Public Overridable ReadOnly Property CostoPrevisto() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_COSTOPREVISTO)
			End Get
		End Property

		Public Overridable ReadOnly Property CostoImprevisto() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_COSTOIMPREVISTO)
			End Get
		End Property

		Public Overridable ReadOnly Property NoteImprevisto() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_NOTEIMPREVISTO)
			End Get
		End Property

		Public Overridable ReadOnly Property OrdiniEsauriti() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_ORDINIESAURITI)
			End Get
		End Property

		Public Overridable ReadOnly Property NonOrdinato() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_NONORDINATO)
			End Get
		End Property

		Public Overridable ReadOnly Property KCalcoloOreStandard() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_KCALCOLOORESTANDARD)
			End Get
		End Property

		Public Overridable ReadOnly Property ModCalcoloOreStandard() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_MODCALCOLOORESTANDARD)
			End Get
		End Property

		Public Overridable ReadOnly Property CUModCalcoloOreStandard() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_CUMODCALCOLOORESTANDARD)
			End Get
		End Property

		Public Overridable ReadOnly Property IDTipoAttività() As DataColumn
			Get
				' Uses the accented constant, so the lookup matches only the column created under
				' that exact spelling.
				Return F_DataTable.Columns(FLD_IDTIPOATTIVITÀ)
			End Get
		End Property

		Public Overridable ReadOnly Property DataInizio() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_DATAINIZIO)
			End Get
		End Property

		Public Overridable ReadOnly Property DataFine() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_DATAFINE)
			End Get
		End Property

		Public Overridable ReadOnly Property ColoreBarreR() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_COLOREBARRER)
			End Get
		End Property

		Public Overridable ReadOnly Property ColoreBarreG() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_COLOREBARREG)
			End Get
		End Property

		Public Overridable ReadOnly Property ColoreBarreB() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_COLOREBARREB)
			End Get
		End Property

		Public Overridable ReadOnly Property Notes() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_NOTES)
			End Get
		End Property

		Public Overridable ReadOnly Property Durata() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_DURATA)
			End Get
		End Property

		Public Overridable ReadOnly Property PercentualeUtileLordo() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_PERCENTUALEUTILELORDO)
			End Get
		End Property

		Public Overridable ReadOnly Property PercentualeCostiIndiretti() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_PERCENTUALECOSTIINDIRETTI)
			End Get
		End Property

		Public Overridable ReadOnly Property Ordinato() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_ORDINATO)
			End Get
		End Property

		Public Overridable ReadOnly Property Variante() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_VARIANTE)
			End Get
		End Property

		Public Overridable ReadOnly Property Scorporo() As DataColumn
			Get
				Return F_DataTable.Columns(FLD_SCORPORO)
			End Get
		End Property

        Public Overridable ReadOnly Property CodiceItem() As DataColumn
            Get
                ' Like every property here, it depends on the name constant and the created column
                ' sharing the same string.
                Return F_DataTable.Columns(FLD_CODICEITEM)
            End Get
        End Property

    End Class

End Class
