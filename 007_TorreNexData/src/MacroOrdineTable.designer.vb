Option Strict Off
Option Explicit On

Public Class MacroOrdineTable
	Inherits Framework.Data.BaseDataTable
	
	Public Const FLD_IDMACROORDINE As String = "IDMacroOrdine"
	Public Const FLD_IDPROGETTO As String = "IDProgetto"
	Public Const FLD_NUMEROORDINE As String = "NumeroOrdine"
	Public Const FLD_DATAORDINE As String = "DataOrdine"
	Public Const FLD_FORNITORE As String = "Fornitore"
	Public Const FLD_DESCRIZIONE As String = "Descrizione"
	Public Const FLD_MESIPAGAMENTO As String = "MesiPagamento"
	Public Const FLD_ACCONTO As String = "Acconto"
	Public Const FLD_GARANZIA As String = "Garanzia"
	Public Const FLD_TOTALEORDINE As String = "TotaleOrdine"
	Public Const FLD_DATAGARANZIA As String = "DataGaranzia"
	Public Const FLD_SVINCOLOGARANZIA As String = "SvincoloGaranzia"
	Public Const FLD_RAPPORTOSALSIL As String = "RapportoSALSIL"
	Public Const FLD_TOTALE As String = "Totale"
	Public Const FLD_TOTALEORDINATO As String = "TotaleOrdinato"
	Public Const FLD_TOTALEVARIANTI As String = "TotaleVarianti"
	Public Const FLD_TOTALESCORPORI As String = "TotaleScorpori"
	
	Private F_Colonne As New MacroOrdineTypedColumns(Me)
	
	Public Sub New()
	End Sub
	
	Public Overridable ReadOnly Property TypedColumns() As MacroOrdineTypedColumns
		Get
			TypedColumns = F_Colonne
		End Get
	End Property
	
	Public Overridable ReadOnly Property TypedRows() As MacroOrdineTypedRowCollection
		Get
			TypedRows = CType(F_Records, MacroOrdineTypedRowCollection)
		End Get
	End Property
	
	Protected Overrides Sub CreaColonne()
		dtclmnCreaColonna(FLD_IDMACROORDINE, System.Type.GetType("System.Int32"), False, True, 0, 1, System.DBNull.Value, -1, False, True)
		dtclmnCreaColonna(FLD_IDPROGETTO, System.Type.GetType("System.Int32"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_NUMEROORDINE, System.Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 50, False, False)
		dtclmnCreaColonna(FLD_DATAORDINE, System.Type.GetType("System.DateTime"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_FORNITORE, System.Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 255, False, False)
		dtclmnCreaColonna(FLD_DESCRIZIONE, System.Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 255, False, False)
		dtclmnCreaColonna(FLD_MESIPAGAMENTO, System.Type.GetType("System.Int16"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_ACCONTO, System.Type.GetType("System.Double"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_GARANZIA, System.Type.GetType("System.Int32"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_TOTALEORDINE, System.Type.GetType("System.Double"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_DATAGARANZIA, System.Type.GetType("System.DateTime"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_SVINCOLOGARANZIA, System.Type.GetType("System.Boolean"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_RAPPORTOSALSIL, System.Type.GetType("System.Double"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_TOTALE, System.Type.GetType("System.Double"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_TOTALEORDINATO, System.Type.GetType("System.Double"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_TOTALEVARIANTI, System.Type.GetType("System.Double"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
		dtclmnCreaColonna(FLD_TOTALESCORPORI, System.Type.GetType("System.Double"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
	End Sub
	
	Protected Overrides Sub CreaChiaviPrimarie()
		AggiungiColonnaAChiavePrimaria(FLD_IDMACROORDINE)
	End Sub
	
	Protected Overrides Sub CreaOggetti()
		F_Records = New MacroOrdineTypedRowCollection(Rows)
	End Sub
	
	Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
		NewRowFromBuilder = New MacroOrdineTypedRow(builder)
	End Function
	
	Protected Overrides Function GetRowType() As System.Type
		GetRowType = System.Type.GetType("TorreNex.Data.MacroOrdineTypedRow")
	End Function
	
	Public Overridable Function FindByIDMacroOrdine(ByVal IDMacroOrdine As Integer) As MacroOrdineTypedRow
		FindByIDMacroOrdine = CType(FindById(FLD_IDMACROORDINE, IDMacroOrdine), MacroOrdineTypedRow)
	End Function
	
	Public Class MacroOrdineTypedColumns
		Inherits Framework.Data.clsDataColumns
		
		Public Sub New(ByVal dttbTabella As MacroOrdineTable)
			MyBase.New()
			F_DataTable = dttbTabella
		End Sub
		
		Public Overridable ReadOnly Property IDMacroOrdine() As System.Data.DataColumn
			Get
				IDMacroOrdine = F_DataTable.Columns(MacroOrdineTable.FLD_IDMACROORDINE)
			End Get
		End Property
		
		Public Overridable ReadOnly Property IDProgetto() As System.Data.DataColumn
			Get
				IDProgetto = F_DataTable.Columns(MacroOrdineTable.FLD_IDPROGETTO)
			End Get
		End Property
		
		Public Overridable ReadOnly Property NumeroOrdine() As System.Data.DataColumn
			Get
				NumeroOrdine = F_DataTable.Columns(MacroOrdineTable.FLD_NUMEROORDINE)
			End Get
		End Property
		
		Public Overridable ReadOnly Property DataOrdine() As System.Data.DataColumn
			Get
				DataOrdine = F_DataTable.Columns(MacroOrdineTable.FLD_DATAORDINE)
			End Get
		End Property
		
		Public Overridable ReadOnly Property Fornitore() As System.Data.DataColumn
			Get
				Fornitore = F_DataTable.Columns(MacroOrdineTable.FLD_FORNITORE)
			End Get
		End Property
		
		Public Overridable ReadOnly Property Descrizione() As System.Data.DataColumn
			Get
				Descrizione = F_DataTable.Columns(MacroOrdineTable.FLD_DESCRIZIONE)
			End Get
		End Property
		
		Public Overridable ReadOnly Property MesiPagamento() As System.Data.DataColumn
			Get
				MesiPagamento = F_DataTable.Columns(MacroOrdineTable.FLD_MESIPAGAMENTO)
			End Get
		End Property
		
		Public Overridable ReadOnly Property Acconto() As System.Data.DataColumn
			Get
				Acconto = F_DataTable.Columns(MacroOrdineTable.FLD_ACCONTO)
			End Get
		End Property
		
		Public Overridable ReadOnly Property Garanzia() As System.Data.DataColumn
			Get
				Garanzia = F_DataTable.Columns(MacroOrdineTable.FLD_GARANZIA)
			End Get
		End Property
		
		Public Overridable ReadOnly Property TotaleOrdine() As System.Data.DataColumn
			Get
				TotaleOrdine = F_DataTable.Columns(MacroOrdineTable.FLD_TOTALEORDINE)
			End Get
		End Property
		
		Public Overridable ReadOnly Property DataGaranzia() As System.Data.DataColumn
			Get
				DataGaranzia = F_DataTable.Columns(MacroOrdineTable.FLD_DATAGARANZIA)
			End Get
		End Property
		
		Public Overridable ReadOnly Property SvincoloGaranzia() As System.Data.DataColumn
			Get
				SvincoloGaranzia = F_DataTable.Columns(MacroOrdineTable.FLD_SVINCOLOGARANZIA)
			End Get
		End Property
		
		Public Overridable ReadOnly Property RapportoSALSIL() As System.Data.DataColumn
			Get
				RapportoSALSIL = F_DataTable.Columns(MacroOrdineTable.FLD_RAPPORTOSALSIL)
			End Get
		End Property
		
		Public Overridable ReadOnly Property Totale() As System.Data.DataColumn
			Get
				Totale = F_DataTable.Columns(MacroOrdineTable.FLD_TOTALE)
			End Get
		End Property
		
		Public Overridable ReadOnly Property TotaleOrdinato() As System.Data.DataColumn
			Get
				TotaleOrdinato = F_DataTable.Columns(MacroOrdineTable.FLD_TOTALEORDINATO)
			End Get
		End Property
		
		Public Overridable ReadOnly Property TotaleVarianti() As System.Data.DataColumn
			Get
				TotaleVarianti = F_DataTable.Columns(MacroOrdineTable.FLD_TOTALEVARIANTI)
			End Get
		End Property
		
		Public Overridable ReadOnly Property TotaleScorpori() As System.Data.DataColumn
			Get
				TotaleScorpori = F_DataTable.Columns(MacroOrdineTable.FLD_TOTALESCORPORI)
			End Get
		End Property
	End Class
End Class
