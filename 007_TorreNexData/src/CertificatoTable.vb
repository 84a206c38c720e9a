' Builds a typed in-memory table on top of BaseDataTable. The name constants feed CreaColonne,
' which declares each column with its .NET type, and CreaChiaviPrimarie, which keys the table on
' the identifier column. CreaOggetti wraps the table's Rows in a typed collection that TypedRows
' hands out. The nested column class looks columns up by the same names when asked. The overrides
' at the end make the table build CertificatoTypedRow objects, so the rows it creates are of that
' class.
Imports Framework.Data
Public Class CertificatoTable
	Inherits BaseDataTable

#Region " Constants "


	''' <summary>
	''' Every column name in the table comes from these constants. CreaColonne, the key definition
	''' and the typed accessors all use the same string, so changing a value here renames the column
	''' throughout this class. A lookup elsewhere with a hand-typed literal would not follow the
	''' change.
	''' </summary>
	Public Const FLD_IDCERTIFICATO As String = "IDCertificato"
	Public Const FLD_IDMACROORDINE As String = "IDMacroOrdine"
	Public Const FLD_CODICE As String = "Codice"
	Public Const FLD_DATA As String = "Data"
	Public Const FLD_PERCENTUALE As String = "Percentuale"
	Public Const FLD_CHIUSO As String = "Chiuso"
	Public Const FLD_NOTES As String = "Notes"
	Public Const FLD_NOTECP As String = "NoteCP"
	Public Const FLD_PENALEPRECEDENTE As String = "PenalePrecedente"
	Public Const FLD_PENALEATTUALE As String = "PenaleAttuale"
	Public Const FLD_DETRAZIONI As String = "Detrazioni"
	Public Const FLD_NOTEDETRAZIONI As String = "NoteDetrazioni"
	Public Const FLD_SVINCOLOGARANZIA As String = "SvincoloGaranzia"
	Public Const FLD_TOTALEPRECEDENTE As String = "TotalePrecedente"
	Public Const FLD_FORNITORE As String = "Fornitore"
	Public Const FLD_NUMEROORDINE As String = "NumeroOrdine"
	Public Const FLD_DATAORDINE As String = "DataOrdine"
	Public Const FLD_STRCHIUSO As String = "strChiuso"
	Public Const FLD_STRSVINCOLOGARANZIA As String = "strSvincoloGaranzia"
	Public Const FLD_TOTALEATTUALE As String = "TotaleAttuale"
	Public Const FLD_TOTALECERTIFICATO As String = "TotaleCertificato"
	Public Const FLD_SAL As String = "SAL"
	Public Const FLD_DEPREZZAMENTI As String = "Deprezzamenti"

#End Region

#Region "Properties"

	''' <summary>
	''' Created together with the table, so there is one accessor object per table. It holds no
	''' columns of its own and resolves each one by name when asked.
	''' </summary>
	Private F_Colonne As New CertificatoTypedColumns(Me)
	''' <summary>
	''' Returns the same instance on every call.
	''' </summary>
	Public Overridable ReadOnly Property TypedColumns() As CertificatoTypedColumns
		Get
			TypedColumns = F_Colonne
		End Get
	End Property

	''' <summary>
	''' Returns whatever CreaOggetti last stored in F_Records.
	''' </summary>
	Public Overridable ReadOnly Property TypedRows() As CertificatoTypedRowCollection
		Get
			TypedRows = F_Records
		End Get
	End Property
#End Region

#Region "NUOVE PROCEDURE"

	''' <summary>
	''' Named accessors over the owning table's columns. Each property looks a column up in
	''' DataColumnCollection by name, which returns Nothing when no such column exists. Callers
	''' therefore get Nothing rather than an exception if CreaColonne has not run or a name has
	''' changed.
	''' </summary>
	Public Class CertificatoTypedColumns
		Inherits clsDataColumns

		''' <summary>
		''' The owning table is kept in F_DataTable and every property below reads its Columns
		''' collection, so the accessor object is bound to that one table instance.
		''' </summary>
		Public Sub New(ByVal dttbTabella As CertificatoTable)
			MyBase.new()
			F_DataTable = dttbTabella
		End Sub

		''' <summary>
		''' The lookup runs on each get, so a column added or removed after construction is seen
		''' immediately.
		''' </summary>
		Public Overridable ReadOnly Property IDCertificato() As DataColumn
			Get
				IDCertificato = F_DataTable.Columns(FLD_IDCERTIFICATO)
			End Get
		End Property
		Public Overridable ReadOnly Property IDMacroOrdine() As DataColumn
			Get
				IDMacroOrdine = F_DataTable.Columns(FLD_IDMACROORDINE)
			End Get
		End Property
		Public Overridable ReadOnly Property Codice() As DataColumn
			Get
				Codice = F_DataTable.Columns(FLD_CODICE)
			End Get
		End Property
		Public Overridable ReadOnly Property Data() As DataColumn
			Get
				Data = F_DataTable.Columns(FLD_DATA)
			End Get
		End Property
		Public Overridable ReadOnly Property Percentuale() As DataColumn
			Get
				Percentuale = F_DataTable.Columns(FLD_PERCENTUALE)
			End Get
		End Property
		Public Overridable ReadOnly Property Chiuso() As DataColumn
			Get
				Chiuso = F_DataTable.Columns(FLD_CHIUSO)
			End Get
		End Property
		Public Overridable ReadOnly Property Notes() As DataColumn
			Get
				Notes = F_DataTable.Columns(FLD_NOTES)
			End Get
		End Property
		Public Overridable ReadOnly Property NoteCP() As DataColumn
			Get
				NoteCP = F_DataTable.Columns(FLD_NOTECP)
			End Get
		End Property
		Public Overridable ReadOnly Property PenalePrecedente() As DataColumn
			Get
				PenalePrecedente = F_DataTable.Columns(FLD_PENALEPRECEDENTE)
			End Get
		End Property
		Public Overridable ReadOnly Property PenaleAttuale() As DataColumn
			Get
				PenaleAttuale = F_DataTable.Columns(FLD_PENALEATTUALE)
			End Get
		End Property
		Public Overridable ReadOnly Property Detrazioni() As DataColumn
			Get
				Detrazioni = F_DataTable.Columns(FLD_DETRAZIONI)
			End Get
		End Property
		Public Overridable ReadOnly Property NoteDetrazioni() As DataColumn
			Get
				NoteDetrazioni = F_DataTable.Columns(FLD_NOTEDETRAZIONI)
			End Get
		End Property
		Public Overridable ReadOnly Property SvincoloGaranzia() As DataColumn
			Get
				SvincoloGaranzia = F_DataTable.Columns(FLD_SVINCOLOGARANZIA)
			End Get
		End Property
		Public Overridable ReadOnly Property TotalePrecedente() As DataColumn
			Get
				TotalePrecedente = F_DataTable.Columns(FLD_TOTALEPRECEDENTE)
			End Get
		End Property
		Public Overridable ReadOnly Property Fornitore() As DataColumn
			Get
				Fornitore = F_DataTable.Columns(FLD_FORNITORE)
			End Get
		End Property
		Public Overridable ReadOnly Property NumeroOrdine() As DataColumn
			Get
				NumeroOrdine = F_DataTable.Columns(FLD_NUMEROORDINE)
			End Get
		End Property
		Public Overridable ReadOnly Property DataOrdine() As DataColumn
			Get
				DataOrdine = F_DataTable.Columns(FLD_DATAORDINE)
			End Get
		End Property
		Public Overridable ReadOnly Property StrChiuso() As DataColumn
			Get
				StrChiuso = F_DataTable.Columns(FLD_STRCHIUSO)
			End Get
		End Property
		Public Overridable ReadOnly Property StrSvincoloGaranzia() As DataColumn
			Get
				StrSvincoloGaranzia = F_DataTable.Columns(FLD_STRSVINCOLOGARANZIA)
			End Get
		End Property
		Public Overridable ReadOnly Property TotaleAttuale() As DataColumn
			Get
				TotaleAttuale = F_DataTable.Columns(FLD_TOTALEATTUALE)
			End Get
		End Property
		Public Overridable ReadOnly Property TotaleCertificato() As DataColumn
			Get
				TotaleCertificato = F_DataTable.Columns(FLD_TOTALECERTIFICATO)
			End Get
		End Property
		Public Overridable ReadOnly Property SAL() As DataColumn
			Get
				SAL = F_DataTable.Columns(FLD_SAL)
			End Get
		End Property
		Public Overridable ReadOnly Property Deprezzamenti() As DataColumn
			Get
				Deprezzamenti = F_DataTable.Columns(FLD_DEPREZZAMENTI)
			End Get
		End Property
	End Class

	''' <summary>
	''' Declares all 23 columns in the same order as the constants. Text columns carry a length
	''' argument of 255, except the order number, which uses 50. The identifier column alone passes
	''' True as the fourth argument, and the two str columns alone pass an extra trailing True. The
	''' remaining arguments are identical for every column.
	''' </summary>
	Protected Overrides Sub CreaColonne()

		' Type.GetType with a System name resolves to the same type as GetType(Integer). A
		' misspelled name would yield Nothing at run time instead of failing at compile time.
		dtclmnCreaColonna(FLD_IDCERTIFICATO, Type.GetType("System.Int32"), True, True, 0, 1, DBNull.Value)
		dtclmnCreaColonna(FLD_IDMACROORDINE, Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value)
		dtclmnCreaColonna(FLD_CODICE, Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value)
		dtclmnCreaColonna(FLD_DATA, Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value)
		dtclmnCreaColonna(FLD_PERCENTUALE, Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value)
		dtclmnCreaColonna(FLD_CHIUSO, Type.GetType("System.Boolean"), True, False, 0, 1, DBNull.Value)
		dtclmnCreaColonna(FLD_NOTES, Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 255)
		dtclmnCreaColonna(FLD_NOTECP, Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 255)
		dtclmnCreaColonna(FLD_PENALEPRECEDENTE, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value)
		dtclmnCreaColonna(FLD_PENALEATTUALE, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value)
		dtclmnCreaColonna(FLD_DETRAZIONI, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value)
		dtclmnCreaColonna(FLD_NOTEDETRAZIONI, Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 255)
		dtclmnCreaColonna(FLD_SVINCOLOGARANZIA, Type.GetType("System.Boolean"), True, False, 0, 1, DBNull.Value)
		dtclmnCreaColonna(FLD_TOTALEPRECEDENTE, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value)
		dtclmnCreaColonna(FLD_FORNITORE, Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 255)
		dtclmnCreaColonna(FLD_NUMEROORDINE, Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 50)
		dtclmnCreaColonna(FLD_DATAORDINE, Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value)
		dtclmnCreaColonna(FLD_STRCHIUSO, Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 255, True)
		dtclmnCreaColonna(FLD_STRSVINCOLOGARANZIA, Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 255, True)
		dtclmnCreaColonna(FLD_TOTALEATTUALE, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value)
		dtclmnCreaColonna(FLD_TOTALECERTIFICATO, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value)
		dtclmnCreaColonna(FLD_SAL, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value)
		dtclmnCreaColonna(FLD_DEPREZZAMENTI, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value)
	End Sub

	''' <summary>
	''' The key consists of the single identifier column; no other column takes part in identifying
	''' a row.
	''' </summary>
	Protected Overrides Sub CreaChiaviPrimarie()

		Me.AggiungiColonnaAChiavePrimaria(FLD_IDCERTIFICATO)
	End Sub

	''' <summary>
	''' Wraps the table's Rows in the typed collection that TypedRows returns.
	''' </summary>
	Protected Overrides Sub CreaOggetti()
		F_Records = New CertificatoTypedRowCollection(Rows)
	End Sub

#End Region

#Region "Protected Overrides functions... DO NOT TOUCH"

	''' <summary>
	''' DataTable calls this whenever it builds a row, for example through NewRow. This makes every
	''' row the table creates a CertificatoTypedRow rather than a plain DataRow.
	''' </summary>
	Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
		NewRowFromBuilder = New CertificatoTypedRow(builder)
	End Function

	''' <summary>
	''' The name is resolved at run time and must match the namespace and class of the row type
	''' exactly. Without an assembly name, Type.GetType searches only the calling assembly and the
	''' core library, and it returns Nothing when the type is not found.
	''' </summary>
	Protected Overrides Function GetRowType() As System.Type
		GetRowType = Type.GetType("TorreNex.Data.CertificatoTypedRow")
	End Function

#End Region

End Class
