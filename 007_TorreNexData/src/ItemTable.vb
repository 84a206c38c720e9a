' Defines ItemTable, a table keyed on IDItem with fourteen columns named by the FLD_ constants.
' The constructor creates ItemTypedColumns, which resolves each DataColumn by name when asked,
' while CreaColonne and CreaChiaviPrimarie lay out the schema. CreaOggetti wraps Me.Rows in an
' ItemTypedRowCollection exposed as TypedRows, and NewRowFromBuilder makes each new row an
' ItemTypedRow, which is what lets TypedRows and FindByIDItem cast rows back to that type.
Imports Framework.Data

Public Class ItemTable : Inherits BaseDataTable

#Region "Dichiarazione delle colonne"

	'Nomi dei campi
	Public Const FLD_IDITEM As String = "IDItem"
	Public Const FLD_IDPROGETTO As String = "IDProgetto"

	Public Const FLD_CODICE As String = "Codice"
	Public Const FLD_CODICECLIENTE As String = "CodiceCliente"
	Public Const FLD_DESCRIZIONE As String = "Descrizione"
	Public Const FLD_ORDINE As String = "Ordine"

	''' <summary>
	''' The name contains an accented letter; CreaColonne and ItemTypedColumns both go through this
	''' constant, so any name typed by hand elsewhere must reproduce it exactly.
	''' </summary>
	Public Const FLD_IDTIPOATTIVITÀ As String = "IDTipoAttività"
	Public Const FLD_DATAINIZIO As String = "DataInizio"
	Public Const FLD_DATAFINE As String = "DataFine"

	''' <summary>
	''' The three ColoreBarre columns are created as System.Byte, so each holds a whole number from
	''' 0 to 255.
	''' </summary>
	Public Const FLD_COLOREBARRER As String = "ColoreBarreR"
	Public Const FLD_COLOREBARREG As String = "ColoreBarreG"
	Public Const FLD_COLOREBARREB As String = "ColoreBarreB"
	Public Const FLD_NOTES As String = "Notes"
	Public Const FLD_DURATA As String = "Durata"

#End Region

#Region "Variabili private"

	''' <summary>
	''' Built once in the constructor and returned unchanged by every call to TypedColumns.
	''' </summary>
	Private F_Colonne As ItemTypedColumns

#End Region

	''' <summary>
	''' ItemTypedColumns reads columns by name only when a property is called, so it works whether
	''' or not CreaColonne has run by this point.
	''' </summary>
	Public Sub New()
		F_Colonne = New ItemTypedColumns(Me)
	End Sub

#Region "Colonne della tabella"

	Public Overridable ReadOnly Property TypedColumns() As ItemTypedColumns
		Get
			Return F_Colonne
		End Get
	End Property

#End Region

#Region "Righe della tabella"

	Public Overridable ReadOnly Property TypedRows() As ItemTypedRowCollection
		Get
			Return CType(F_Records, ItemTypedRowCollection)
		End Get
	End Property

#End Region

#Region "Funzioni protette"

	Protected Overloads Overrides Sub CreaColonne()

		' IDItem is the only column created with False, True as third and fourth arguments and
		' True as the last; every other column uses True, False and False.
		dtclmnCreaColonna(FLD_IDITEM, System.Type.GetType("System.Int32"), False, True, 0, 1, DBNull.Value, -1, False, True)

		dtclmnCreaColonna(FLD_IDPROGETTO, System.Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value, -1, False, False)


		' The four string columns pass 20, 20, 255 and 250 in the argument position where every
		' non-string column passes -1.
		dtclmnCreaColonna(FLD_CODICE, System.Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 20, False, False)
		dtclmnCreaColonna(FLD_CODICECLIENTE, System.Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 20, False, False)
		dtclmnCreaColonna(FLD_DESCRIZIONE, System.Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 255, False, False)
		dtclmnCreaColonna(FLD_ORDINE, System.Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value, -1, False, False)


		dtclmnCreaColonna(FLD_IDTIPOATTIVITÀ, System.Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_DATAINIZIO, System.Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_DATAFINE, System.Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value, -1, False, False)

		' Setting a value outside 0 to 255 fails when the DataRow converts it to System.Byte.
		dtclmnCreaColonna(FLD_COLOREBARRER, System.Type.GetType("System.Byte"), True, False, 0, 1, DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_COLOREBARREG, System.Type.GetType("System.Byte"), True, False, 0, 1, DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_COLOREBARREB, System.Type.GetType("System.Byte"), True, False, 0, 1, DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_NOTES, System.Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 250, False, False)
		' Durata is stored as its own Int32 column; nothing shown here derives it from DataInizio
		' and DataFine.
		dtclmnCreaColonna(FLD_DURATA, System.Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value, -1, False, False)


	End Sub

	Protected Overloads Overrides Sub CreaChiaviPrimarie()
		' A single-column key on IDItem is what lets FindByIDItem locate a row from one Integer.
		AggiungiColonnaAChiavePrimaria(FLD_IDITEM)
	End Sub

	Protected Overloads Overrides Sub CreaOggetti()
		' Wraps the table's own Rows rather than a copy, so TypedRows follows rows as they are
		' added or removed.
		F_Records = New ItemTypedRowCollection(Me.Rows)
	End Sub

	Protected Overloads Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
		' DataTable calls this whenever it builds a new row, so each row is an ItemTypedRow and
		' the casts in TypedRows and FindByIDItem hold.
		Return New ItemTypedRow(builder)
	End Function

	Protected Overloads Overrides Function GetRowType() As System.Type

		' Type.GetType with a bare name finds the class only if its full name is exactly
		' TorreNex.Data.ItemTypedRow, project root namespace included; otherwise it returns
		' Nothing. Renaming the class does not update this string.
		Return System.Type.GetType("TorreNex.Data.ItemTypedRow")

	End Function

#End Region

#Region "Funzioni pubbliche"

	''' <summary>
	''' Shadows hides any base member of the same name; the FindById result is converted to
	''' ItemTypedRow on return.
	''' </summary>
	Public Overridable Shadows Function FindByIDItem(ByVal IDItem As Integer) As ItemTypedRow
		Return FindById(FLD_IDITEM, IDItem)
	End Function

#End Region

#Region "Classi annidate"

	''' <summary>
	''' Holds only the table reference; each property fetches its DataColumn by name at call time
	''' and gets Nothing if no such column exists.
	''' </summary>
	Public Class ItemTypedColumns : Inherits clsDataColumns
		Public Sub New(ByVal dttbTabella As ItemTable)
			F_DataTable = dttbTabella
		End Sub

		Public Overridable ReadOnly Property IDItem As DataColumn
			Get
				Return F_DataTable.Columns.Item(FLD_IDITEM)
			End Get
		End Property

		Public Overridable ReadOnly Property IDProgetto As DataColumn
			Get
				Return F_DataTable.Columns.Item(FLD_IDPROGETTO)
			End Get
		End Property


		Public Overridable ReadOnly Property Codice As DataColumn
			Get
				Return F_DataTable.Columns.Item(FLD_CODICE)
			End Get
		End Property
		Public Overridable ReadOnly Property CodiceCliente As DataColumn
			Get
				Return F_DataTable.Columns.Item(FLD_CODICECLIENTE)
			End Get
		End Property
		Public Overridable ReadOnly Property Descrizione As DataColumn
			Get
				Return F_DataTable.Columns.Item(FLD_DESCRIZIONE)
			End Get
		End Property
		Public Overridable ReadOnly Property Ordine As DataColumn
			Get
				Return F_DataTable.Columns.Item(FLD_ORDINE)
			End Get
		End Property

		Public Overridable ReadOnly Property IDTipoAttività As DataColumn
			Get
				Return F_DataTable.Columns.Item(FLD_IDTIPOATTIVITÀ)
			End Get
		End Property
		Public Overridable ReadOnly Property DataInizio As DataColumn
			Get
				Return F_DataTable.Columns.Item(FLD_DATAINIZIO)
			End Get
		End Property
		Public Overridable ReadOnly Property DataFine As DataColumn
			Get
				Return F_DataTable.Columns.Item(FLD_DATAFINE)
			End Get
		End Property

		Public Overridable ReadOnly Property ColoreBarreR As DataColumn
			Get
				Return F_DataTable.Columns.Item(FLD_COLOREBARRER)
			End Get
		End Property
		Public Overridable ReadOnly Property ColoreBarreG As DataColumn
			Get
				Return F_DataTable.Columns.Item(FLD_COLOREBARREG)
			End Get
		End Property
		Public Overridable ReadOnly Property ColoreBarreB As DataColumn
			Get
				Return F_DataTable.Columns.Item(FLD_COLOREBARREB)
			End Get
		End Property
		Public Overridable ReadOnly Property Notes As DataColumn
			Get
				Return F_DataTable.Columns.Item(FLD_NOTES)
			End Get
		End Property
		Public Overridable ReadOnly Property Durata As DataColumn
			Get
				Return F_DataTable.Columns.Item(FLD_DURATA)
			End Get
		End Property

	End Class

#End Region

End Class

