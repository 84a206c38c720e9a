' Wraps one record of a summary table in four accessor objects: typed properties that convert each
' column to a .NET type, untyped properties that pass raw Object values through, functions that
' test a column for DBNull, and methods that store DBNull in a column. InizializzaOggetti creates
' all four with the row itself as their record, and the four read-only properties return them by
' casting the base-class fields that hold them. The typed and untyped accessors find columns
' through the owning ViewSummaryTable's TypedColumns, while the null helpers index by column name,
' so renaming a column means updating both. Because every accessor works on the same DataRow, a
' value written through one is what the others read back.
Imports Framework.Data


''' <summary>
''' The typed and untyped accessors cast this row's Table to ViewSummaryTable on every access, so a
''' row of this class that belongs to any other table type makes their members throw
''' InvalidCastException.
''' </summary>
Public Class ViewSummaryTypedRow
	Inherits clsDataRow

#Region " Costruttori "

	''' <summary>
	''' Friend, so only code in this assembly can build the row; ADO.NET passes a DataRowBuilder to
	''' a row constructor when a table creates a new row, and the builder carries the table and
	''' record slot that the base DataRow needs.
	''' </summary>
	Friend Sub New(builder As System.Data.DataRowBuilder)
		MyBase.New(builder)
	End Sub

#End Region ' Costruttori 

#Region " Proprietà "

	''' <summary>
	''' Restituisce un accessore fortemente tipizzato a questa riga
	''' </summary>
	''' <value>L'accessore fortemente tipizzato calcolato da questa riga</value>
	Public Overridable ReadOnly Property TypedItems() As ViewSummaryTypedRow.ViewSummaryTypedRowItems
		Get
			' DirectCast succeeds when F_TypedRow holds a ViewSummaryTypedRowItems, which
			' InizializzaOggetti stores there; a field that is still Nothing comes back as Nothing
			' without an exception, and any other accessor type in the field raises
			' InvalidCastException.
			Return DirectCast(F_TypedRow, ViewSummaryTypedRowItems)
		End Get
	End Property

	''' <summary>
	''' Restituisce un accessore debolmente tipizzato (alla DataSet) a questa riga
	''' </summary>
	''' <value>L'accessore debolmente tipizzato calcolato da questa riga</value>
	Public Overridable ReadOnly Property NoTypedItems() As ViewSummaryTypedRow.ViewSummaryNoTypedRowItems
		Get
			' Same cast pattern as TypedItems, over F_NoTypedRow; use this accessor when
			' DBNull.Value must be read or written as it is, since the typed accessor converts
			' every value it reads.
			Return DirectCast(F_NoTypedRow, ViewSummaryNoTypedRowItems)
		End Get
	End Property

	''' <summary>
	''' Returns the accessor whose functions report whether a column currently holds DBNull; test
	''' with it before reading a typed Date, Double, Integer or Boolean property, because those
	''' types have no null value to return.
	''' </summary>
	Public Overridable ReadOnly Property IsNull() As ViewSummaryTypedRow.ViewSummaryIsNull
		Get
			' Cast of the base field F_IsNullItem, filled by InizializzaOggetti; a field that is
			' still Nothing is returned as Nothing.
			Return DirectCast(F_IsNullItem, ViewSummaryIsNull)
		End Get
	End Property

	''' <summary>
	''' Returns the accessor that writes DBNull.Value into one column per call; most typed setters
	''' take Integer, Boolean, Date or Double, which cannot carry a null, so this is how those
	''' columns are cleared.
	''' </summary>
	Public Overridable ReadOnly Property SetNull() As ViewSummaryTypedRow.ViewSummarySetNull
		Get
			' Same cast pattern as the other accessor properties, over F_SetNullItem.
			Return DirectCast(F_SetNullItem, ViewSummarySetNull)
		End Get
	End Property

#End Region ' Proprietà 

#Region " Metodi "

	''' <summary>
	''' Istanzia gli oggetti accessori contenuti nella classe
	''' </summary>
	Protected Overrides Sub InizializzaOggetti()
		' Each accessor gets Me as its record, so all four share this one row; the properties
		' above cast these same fields back to the exact types created here, so changing a type on
		' these lines without changing the matching DirectCast makes that property throw
		' InvalidCastException.
		F_TypedRow = New ViewSummaryTypedRow.ViewSummaryTypedRowItems(Me)
		F_NoTypedRow = New ViewSummaryTypedRow.ViewSummaryNoTypedRowItems(Me)
		F_IsNullItem = New ViewSummaryTypedRow.ViewSummaryIsNull(Me)
		F_SetNullItem = New ViewSummaryTypedRow.ViewSummarySetNull(Me)
	End Sub

#End Region ' Metodi 

#Region " Sottoclassi "

#Region " ViewSummaryIsNull "

	''' <summary>
	''' Null tests, one Boolean function for each column except IDProgetto, each True only when the
	''' column's current value is DBNull.Value; they find the column by its name string, not through
	''' TypedColumns.
	''' </summary>
	Public Class ViewSummaryIsNull
		Inherits DataRowIsNullItem

		''' <summary>
		''' The row is cast to clsDataRow before it reaches the base, so a DataRow that is not a
		''' clsDataRow throws InvalidCastException; InizializzaOggetti passes the owning
		''' ViewSummaryTypedRow, which is one.
		''' </summary>
		Friend Sub New(dtrwRecord As System.Data.DataRow)
			MyBase.New(DirectCast(dtrwRecord, clsDataRow))
		End Sub

		''' <summary>
		''' Builds the accessor without a record; every function below reads F_Record, so it must
		''' refer to a row before any of them is called.
		''' </summary>
		Friend Sub New()
			MyBase.New()
		End Sub

		Public Overridable Function ModelloBase() As Boolean
			' F_Record is turned back into a DataRow and indexed by name; a name the table lacks
			' makes the DataRow indexer throw ArgumentException, and reading a deleted row throws
			' DeletedRowInaccessibleException, so each string here must match a column name the
			' table defines.
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("ModelloBase"))
		End Function

		Public Overridable Function CodiceCommessa() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("CodiceCommessa"))
		End Function

		Public Overridable Function Intestazione() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("Intestazione"))
		End Function

		Public Overridable Function DescrizioneProgetto() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("DescrizioneProgetto"))
		End Function

		Public Overridable Function Logo() As Boolean
			' Logo is a Byte() in the typed accessor; a True here means the column holds DBNull,
			' which the typed getter's cast to Byte() could not turn into an array.
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("Logo"))
		End Function

		Public Overridable Function Luogo() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("Luogo"))
		End Function

		Public Overridable Function Redattore() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("Redattore"))
		End Function

		Public Overridable Function Cantiere() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("Cantiere"))
		End Function

		Public Overridable Function AggiornatoIl() As Boolean
			' If the typed getter receives Nothing, CDate turns it into the default Date value,
			' which looks like a real date; checking this function first keeps a missing date from
			' being mistaken for that default.
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("AggiornatoIl"))
		End Function

		Public Overridable Function ApprovazioneBudget() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("ApprovazioneBudget"))
		End Function

		Public Overridable Function IndicizzazioneBudget() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("IndicizzazioneBudget"))
		End Function

		Public Overridable Function ConcessioneEdilizia() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("ConcessioneEdilizia"))
		End Function

		Public Overridable Function InizioLavori() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("InizioLavori"))
		End Function

		Public Overridable Function Agibilita() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("Agibilita"))
		End Function

		Public Overridable Function Consegna() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("Consegna"))
		End Function

		Public Overridable Function KCalcoloOreStandard() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("KCalcoloOreStandard"))
		End Function

		Public Overridable Function ModCalcoloOreStandard() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("ModCalcoloOreStandard"))
		End Function

		Public Overridable Function CUModCalcoloOreStandard() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("CUModCalcoloOreStandard"))
		End Function

		Public Overridable Function ModificaMacroAttivita() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("ModificaMacroAttivita"))
		End Function

		Public Overridable Function DataControllo() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("DataControllo"))
		End Function

		''' <summary>
		''' OSB and the columns after it, apart from BCWP, are read-only in both value accessors,
		''' yet this class can still test them for null and ViewSummarySetNull can still clear them.
		''' </summary>
		Public Overridable Function OSB() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("OSB"))
		End Function

		Public Overridable Function OSM() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("OSM"))
		End Function

		Public Overridable Function PercentualeFisica() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("PercentualeFisica"))
		End Function

		Public Overridable Function BCWS() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("BCWS"))
		End Function

		Public Overridable Function BCWP() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("BCWP"))
		End Function

		Public Overridable Function SPI() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("SPI"))
		End Function

		Public Overridable Function ACWP() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("ACWP"))
		End Function

		Public Overridable Function CPI() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("CPI"))
		End Function

		Public Overridable Function PercentoE() As Boolean
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("PercentoE"))
		End Function

		Public Overridable Function PercentoF() As Boolean
			' Last test; IDProgetto, which the value accessors expose first, has no matching
			' function here or in ViewSummarySetNull.
			Return IsDBNull(CType(F_Record, System.Data.DataRow)("PercentoF"))
		End Function

	End Class

#End Region ' ViewSummaryIsNull 

#Region " ViewSummarySetNull "

	''' <summary>
	''' Null setters, one Sub for each column except IDProgetto; each stores DBNull.Value through
	''' the DataRow indexer by column name, which, like any assignment, raises the table's
	''' column-change events and marks an unchanged attached row as Modified.
	''' </summary>
	Public Class ViewSummarySetNull
		Inherits DataRowSetNullItem

		''' <summary>
		''' Same cast as the ViewSummaryIsNull constructor: a DataRow that is not a clsDataRow
		''' throws InvalidCastException.
		''' </summary>
		Friend Sub New(dtrwRecord As System.Data.DataRow)
			MyBase.New(DirectCast(dtrwRecord, clsDataRow))
		End Sub

		''' <summary>
		''' No record is passed; F_Record must refer to a row before any Sub below runs.
		''' </summary>
		Friend Sub New()
			MyBase.New()
		End Sub

		Public Overridable Sub ModelloBase()
			' Whether DBNull is accepted depends on the column: one whose AllowDBNull is False
			' rejects it with an exception, so these Subs work only on nullable columns.
			CType(F_Record, System.Data.DataRow)("ModelloBase") = System.DBNull.Value
		End Sub

		Public Overridable Sub CodiceCommessa()
			CType(F_Record, System.Data.DataRow)("CodiceCommessa") = System.DBNull.Value
		End Sub

		Public Overridable Sub Intestazione()
			CType(F_Record, System.Data.DataRow)("Intestazione") = System.DBNull.Value
		End Sub

		Public Overridable Sub DescrizioneProgetto()
			CType(F_Record, System.Data.DataRow)("DescrizioneProgetto") = System.DBNull.Value
		End Sub

		Public Overridable Sub Logo()
			' After this call Logo holds DBNull in place of a byte array, which the untyped Logo
			' property returns as it is.
			CType(F_Record, System.Data.DataRow)("Logo") = System.DBNull.Value
		End Sub

		Public Overridable Sub Luogo()
			CType(F_Record, System.Data.DataRow)("Luogo") = System.DBNull.Value
		End Sub

		Public Overridable Sub Redattore()
			CType(F_Record, System.Data.DataRow)("Redattore") = System.DBNull.Value
		End Sub

		Public Overridable Sub Cantiere()
			CType(F_Record, System.Data.DataRow)("Cantiere") = System.DBNull.Value
		End Sub

		Public Overridable Sub AggiornatoIl()
			' After this call IsNull.AggiornatoIl returns True; that is the check to make before
			' trusting the typed Date property for this column.
			CType(F_Record, System.Data.DataRow)("AggiornatoIl") = System.DBNull.Value
		End Sub

		Public Overridable Sub ApprovazioneBudget()
			CType(F_Record, System.Data.DataRow)("ApprovazioneBudget") = System.DBNull.Value
		End Sub

		Public Overridable Sub IndicizzazioneBudget()
			CType(F_Record, System.Data.DataRow)("IndicizzazioneBudget") = System.DBNull.Value
		End Sub

		Public Overridable Sub ConcessioneEdilizia()
			CType(F_Record, System.Data.DataRow)("ConcessioneEdilizia") = System.DBNull.Value
		End Sub

		Public Overridable Sub InizioLavori()
			CType(F_Record, System.Data.DataRow)("InizioLavori") = System.DBNull.Value
		End Sub

		Public Overridable Sub Agibilita()
			CType(F_Record, System.Data.DataRow)("Agibilita") = System.DBNull.Value
		End Sub

		Public Overridable Sub Consegna()
			CType(F_Record, System.Data.DataRow)("Consegna") = System.DBNull.Value
		End Sub

		Public Overridable Sub KCalcoloOreStandard()
			CType(F_Record, System.Data.DataRow)("KCalcoloOreStandard") = System.DBNull.Value
		End Sub

		Public Overridable Sub ModCalcoloOreStandard()
			CType(F_Record, System.Data.DataRow)("ModCalcoloOreStandard") = System.DBNull.Value
		End Sub

		Public Overridable Sub CUModCalcoloOreStandard()
			CType(F_Record, System.Data.DataRow)("CUModCalcoloOreStandard") = System.DBNull.Value
		End Sub

		Public Overridable Sub ModificaMacroAttivita()
			CType(F_Record, System.Data.DataRow)("ModificaMacroAttivita") = System.DBNull.Value
		End Sub

		Public Overridable Sub DataControllo()
			CType(F_Record, System.Data.DataRow)("DataControllo") = System.DBNull.Value
		End Sub

		Public Overridable Sub OSB()
			' Clears OSB, a column with no setter in either value accessor, so this Sub is the
			' only write to it that this class offers; the same holds for OSM, PercentualeFisica,
			' BCWS, SPI, ACWP, CPI, PercentoE and PercentoF below.
			CType(F_Record, System.Data.DataRow)("OSB") = System.DBNull.Value
		End Sub

		Public Overridable Sub OSM()
			CType(F_Record, System.Data.DataRow)("OSM") = System.DBNull.Value
		End Sub

		Public Overridable Sub PercentualeFisica()
			CType(F_Record, System.Data.DataRow)("PercentualeFisica") = System.DBNull.Value
		End Sub

		Public Overridable Sub BCWS()
			CType(F_Record, System.Data.DataRow)("BCWS") = System.DBNull.Value
		End Sub

		Public Overridable Sub BCWP()
			' BCWP, unlike its neighbours, can also be set through both value accessors; this Sub
			' only clears it.
			CType(F_Record, System.Data.DataRow)("BCWP") = System.DBNull.Value
		End Sub

		Public Overridable Sub SPI()
			CType(F_Record, System.Data.DataRow)("SPI") = System.DBNull.Value
		End Sub

		Public Overridable Sub ACWP()
			CType(F_Record, System.Data.DataRow)("ACWP") = System.DBNull.Value
		End Sub

		Public Overridable Sub CPI()
			CType(F_Record, System.Data.DataRow)("CPI") = System.DBNull.Value
		End Sub

		Public Overridable Sub PercentoE()
			CType(F_Record, System.Data.DataRow)("PercentoE") = System.DBNull.Value
		End Sub

		Public Overridable Sub PercentoF()
			CType(F_Record, System.Data.DataRow)("PercentoF") = System.DBNull.Value
		End Sub

	End Class

#End Region ' ViewSummarySetNull 

#Region " ViewSummaryTypedRowItems "

	''' <summary>
	''' Typed accessor: each getter passes the column object from TypedColumns to
	''' RestituisciValoreCampo with Nothing as its second argument and converts the result with a VB
	''' conversion function, and each setter writes the value straight into the row by column
	''' object.
	''' </summary>
	Public Class ViewSummaryTypedRowItems
		Inherits clsDataRowTypedItems

		''' <summary>
		''' Same cast as in the other accessors; the row must be a clsDataRow.
		''' </summary>
		Friend Sub New(dtrwRecord As System.Data.DataRow)
			MyBase.New(DirectCast(dtrwRecord, clsDataRow))
		End Sub

		''' <summary>
		''' No record is passed; F_Record must refer to a row before any property below is used.
		''' </summary>
		Friend Sub New()
			MyBase.New()
		End Sub

		Public Overridable Property IDProgetto() As Integer
			Get
				' Read from the inside out: F_Record as DataRow, its Table cast to
				' ViewSummaryTable, TypedColumns.IDProgetto as the column, then
				' RestituisciValoreCampo. CInt turns Nothing into 0, rounds a fractional value to
				' even (12.5 gives 12, 13.5 gives 14) and throws InvalidCastException on
				' DBNull.Value, so what a null IDProgetto reads as depends on what
				' RestituisciValoreCampo returns.
				Return CInt(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.IDProgetto, System.Data.DataColumn), Nothing))
			End Get
			Set(value As Integer)
				' The setter skips RestituisciValoreCampo and indexes the row with the column
				' object; the DataRow converts the Integer to the column's data type or throws
				' ArgumentException if it cannot.
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.IDProgetto) = value
			End Set
		End Property

		Public Overridable Property ModelloBase() As Boolean
			Get
				' CBool maps Nothing to False and any non-zero number to True (1 gives True, 0
				' gives False), so False can mean a stored False or a value that came back as
				' Nothing; IsNull.ModelloBase shows whether the column holds DBNull.
				Return CBool(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.ModelloBase, System.Data.DataColumn), Nothing))
			End Get
			Set(value As Boolean)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.ModelloBase) = value
			End Set
		End Property

		Public Overridable Property CodiceCommessa() As String
			Get
				' CStr turns Nothing into Nothing, so unlike the value-type properties a string
				' column can show a missing value as Nothing rather than as a default.
				Return CStr(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.CodiceCommessa, System.Data.DataColumn), Nothing))
			End Get
			Set(value As String)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.CodiceCommessa) = value
			End Set
		End Property

		Public Overridable Property Intestazione() As String
			Get
				Return CStr(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Intestazione, System.Data.DataColumn), Nothing))
			End Get
			Set(value As String)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Intestazione) = value
			End Set
		End Property

		Public Overridable Property DescrizioneProgetto() As String
			Get
				Return CStr(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.DescrizioneProgetto, System.Data.DataColumn), Nothing))
			End Get
			Set(value As String)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.DescrizioneProgetto) = value
			End Set
		End Property

		Public Overridable Property Logo() As Byte()
			Get
				' CType to Byte() succeeds only for a Byte array or Nothing; DBNull.Value or a
				' value of any other type throws InvalidCastException.
				Return CType(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Logo, System.Data.DataColumn), Nothing), Byte())
			End Get
			Set(value As Byte())
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Logo) = value
			End Set
		End Property

		Public Overridable Property Luogo() As String
			Get
				Return CStr(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Luogo, System.Data.DataColumn), Nothing))
			End Get
			Set(value As String)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Luogo) = value
			End Set
		End Property

		Public Overridable Property Redattore() As String
			Get
				Return CStr(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Redattore, System.Data.DataColumn), Nothing))
			End Get
			Set(value As String)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Redattore) = value
			End Set
		End Property

		Public Overridable Property Cantiere() As String
			Get
				Return CStr(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Cantiere, System.Data.DataColumn), Nothing))
			End Get
			Set(value As String)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Cantiere) = value
			End Set
		End Property

		Public Overridable Property AggiornatoIl() As Date
			Get
				' CDate turns Nothing into the default Date value (Date.MinValue) and parses a
				' String, so a missing date may read as that default; check IsNull.AggiornatoIl
				' when the difference matters.
				Return CDate(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.AggiornatoIl, System.Data.DataColumn), Nothing))
			End Get
			Set(value As Date)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.AggiornatoIl) = value
			End Set
		End Property

		Public Overridable Property ApprovazioneBudget() As Date
			Get
				Return CDate(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.ApprovazioneBudget, System.Data.DataColumn), Nothing))
			End Get
			Set(value As Date)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.ApprovazioneBudget) = value
			End Set
		End Property

		Public Overridable Property IndicizzazioneBudget() As Double
			Get
				' CDbl maps Nothing to 0, so IndicizzazioneBudget reads 0 both when zero is stored
				' and when nothing came back; IsNull.IndicizzazioneBudget separates the two.
				Return CDbl(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.IndicizzazioneBudget, System.Data.DataColumn), Nothing))
			End Get
			Set(value As Double)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.IndicizzazioneBudget) = value
			End Set
		End Property

		Public Overridable Property ConcessioneEdilizia() As Date
			Get
				Return CDate(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.ConcessioneEdilizia, System.Data.DataColumn), Nothing))
			End Get
			Set(value As Date)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.ConcessioneEdilizia) = value
			End Set
		End Property

		Public Overridable Property InizioLavori() As Date
			Get
				Return CDate(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.InizioLavori, System.Data.DataColumn), Nothing))
			End Get
			Set(value As Date)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.InizioLavori) = value
			End Set
		End Property

		Public Overridable Property Agibilita() As Date
			Get
				Return CDate(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Agibilita, System.Data.DataColumn), Nothing))
			End Get
			Set(value As Date)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Agibilita) = value
			End Set
		End Property

		Public Overridable Property Consegna() As Date
			Get
				Return CDate(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Consegna, System.Data.DataColumn), Nothing))
			End Get
			Set(value As Date)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Consegna) = value
			End Set
		End Property

		Public Overridable Property KCalcoloOreStandard() As Double
			Get
				Return CDbl(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.KCalcoloOreStandard, System.Data.DataColumn), Nothing))
			End Get
			Set(value As Double)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.KCalcoloOreStandard) = value
			End Set
		End Property

		Public Overridable Property ModCalcoloOreStandard() As Double
			Get
				Return CDbl(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.ModCalcoloOreStandard, System.Data.DataColumn), Nothing))
			End Get
			Set(value As Double)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.ModCalcoloOreStandard) = value
			End Set
		End Property

		Public Overridable Property CUModCalcoloOreStandard() As Double
			Get
				Return CDbl(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.CUModCalcoloOreStandard, System.Data.DataColumn), Nothing))
			End Get
			Set(value As Double)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.CUModCalcoloOreStandard) = value
			End Set
		End Property

		Public Overridable Property ModificaMacroAttivita() As Boolean
			Get
				' Same CBool rule as ModelloBase: Nothing and 0 both read as False.
				Return CBool(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.ModificaMacroAttivita, System.Data.DataColumn), Nothing))
			End Get
			Set(value As Boolean)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.ModificaMacroAttivita) = value
			End Set
		End Property

		Public Overridable Property DataControllo() As Date
			Get
				Return CDate(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.DataControllo, System.Data.DataColumn), Nothing))
			End Get
			Set(value As Date)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.DataControllo) = value
			End Set
		End Property

		''' <summary>
		''' Read-only, like OSM, PercentualeFisica, BCWS, SPI, ACWP, CPI, PercentoE and PercentoF
		''' below: only a getter is declared, so assigning through TypedItems does not compile.
		''' </summary>
		Public Overridable ReadOnly Property OSB() As Double
			Get
				Return CDbl(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.OSB, System.Data.DataColumn), Nothing))
			End Get
		End Property

		Public Overridable ReadOnly Property OSM() As Double
			Get
				Return CDbl(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.OSM, System.Data.DataColumn), Nothing))
			End Get
		End Property

		Public Overridable ReadOnly Property PercentualeFisica() As Double
			Get
				Return CDbl(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.PercentualeFisica, System.Data.DataColumn), Nothing))
			End Get
		End Property

		Public Overridable ReadOnly Property BCWS() As Double
			Get
				Return CDbl(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.BCWS, System.Data.DataColumn), Nothing))
			End Get
		End Property

		''' <summary>
		''' BCWP keeps a setter in this group, here and in the untyped accessor; it writes BCWP
		''' alone and touches no other column.
		''' </summary>
		Public Overridable Property BCWP() As Double
			Get
				Return CDbl(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.BCWP, System.Data.DataColumn), Nothing))
			End Get
			Set(value As Double)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.BCWP) = value
			End Set
		End Property

		Public Overridable ReadOnly Property SPI() As Double
			Get
				Return CDbl(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.SPI, System.Data.DataColumn), Nothing))
			End Get
		End Property

		Public Overridable ReadOnly Property ACWP() As Double
			Get
				Return CDbl(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.ACWP, System.Data.DataColumn), Nothing))
			End Get
		End Property

		Public Overridable ReadOnly Property CPI() As Double
			Get
				Return CDbl(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.CPI, System.Data.DataColumn), Nothing))
			End Get
		End Property

		Public Overridable ReadOnly Property PercentoE() As Integer
			Get
				' PercentoE is read with CInt, unlike PercentoF, so a fractional value is rounded
				' to even: 48.5 reads as 48 and 49.5 as 50, and Nothing reads as 0.
				Return CInt(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.PercentoE, System.Data.DataColumn), Nothing))
			End Get
		End Property

		Public Overridable ReadOnly Property PercentoF() As Double
			Get
				' Last typed property; CDbl keeps the fraction, so 48.5 stays 48.5 here, and
				' Nothing reads as 0.
				Return CDbl(RestituisciValoreCampo(CType(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.PercentoF, System.Data.DataColumn), Nothing))
			End Get
		End Property

	End Class

#End Region ' ViewSummaryTypedRowItems 

#Region " ViewSummaryNoTypedRowItems "

	''' <summary>
	''' Untyped accessor: getters return the raw Object from the DataRow indexer, which is
	''' DBNull.Value for a null column, and setters pass any Object to the row, which converts it to
	''' the column's type or throws ArgumentException. Neither RestituisciValoreCampo nor a VB
	''' conversion is applied.
	''' </summary>
	Public Class ViewSummaryNoTypedRowItems
		Inherits clsDataRowItems

		''' <summary>
		''' Same cast as in the other accessors; the row must be a clsDataRow.
		''' </summary>
		Friend Sub New(dtrwRecord As System.Data.DataRow)
			MyBase.New(DirectCast(dtrwRecord, clsDataRow))
		End Sub

		''' <summary>
		''' No record is passed; F_Record must refer to a row before any property below is used.
		''' </summary>
		Friend Sub New()
			MyBase.New()
		End Sub

		Public Overridable Property IDProgetto() As Object
			Get
				' Indexes the row by the same TypedColumns object the typed accessor uses, so both
				' value accessors address the same column, while the null helpers go by name.
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.IDProgetto)
			End Get
			Set(value As Object)
				' Accepts DBNull.Value, so assigning it here nulls IDProgetto, for which
				' ViewSummarySetNull has no method, provided the column allows DBNull; a value the
				' column cannot hold, such as a non-numeric String, raises ArgumentException.
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.IDProgetto) = value
			End Set
		End Property

		Public Overridable Property ModelloBase() As Object
			Get
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.ModelloBase)
			End Get
			Set(value As Object)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.ModelloBase) = value
			End Set
		End Property

		Public Overridable Property CodiceCommessa() As Object
			Get
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.CodiceCommessa)
			End Get
			Set(value As Object)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.CodiceCommessa) = value
			End Set
		End Property

		Public Overridable Property Intestazione() As Object
			Get
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Intestazione)
			End Get
			Set(value As Object)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Intestazione) = value
			End Set
		End Property

		Public Overridable Property DescrizioneProgetto() As Object
			Get
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.DescrizioneProgetto)
			End Get
			Set(value As Object)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.DescrizioneProgetto) = value
			End Set
		End Property

		Public Overridable Property Logo() As Object
			Get
				' Returns the stored Byte array or DBNull.Value, without the cast to Byte() that
				' the typed Logo getter applies.
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Logo)
			End Get
			Set(value As Object)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Logo) = value
			End Set
		End Property

		Public Overridable Property Luogo() As Object
			Get
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Luogo)
			End Get
			Set(value As Object)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Luogo) = value
			End Set
		End Property

		Public Overridable Property Redattore() As Object
			Get
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Redattore)
			End Get
			Set(value As Object)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Redattore) = value
			End Set
		End Property

		Public Overridable Property Cantiere() As Object
			Get
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Cantiere)
			End Get
			Set(value As Object)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Cantiere) = value
			End Set
		End Property

		Public Overridable Property AggiornatoIl() As Object
			Get
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.AggiornatoIl)
			End Get
			Set(value As Object)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.AggiornatoIl) = value
			End Set
		End Property

		Public Overridable Property ApprovazioneBudget() As Object
			Get
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.ApprovazioneBudget)
			End Get
			Set(value As Object)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.ApprovazioneBudget) = value
			End Set
		End Property

		Public Overridable Property IndicizzazioneBudget() As Object
			Get
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.IndicizzazioneBudget)
			End Get
			Set(value As Object)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.IndicizzazioneBudget) = value
			End Set
		End Property

		Public Overridable Property ConcessioneEdilizia() As Object
			Get
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.ConcessioneEdilizia)
			End Get
			Set(value As Object)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.ConcessioneEdilizia) = value
			End Set
		End Property

		Public Overridable Property InizioLavori() As Object
			Get
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.InizioLavori)
			End Get
			Set(value As Object)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.InizioLavori) = value
			End Set
		End Property

		Public Overridable Property Agibilita() As Object
			Get
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Agibilita)
			End Get
			Set(value As Object)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Agibilita) = value
			End Set
		End Property

		Public Overridable Property Consegna() As Object
			Get
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Consegna)
			End Get
			Set(value As Object)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.Consegna) = value
			End Set
		End Property

		Public Overridable Property KCalcoloOreStandard() As Object
			Get
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.KCalcoloOreStandard)
			End Get
			Set(value As Object)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.KCalcoloOreStandard) = value
			End Set
		End Property

		Public Overridable Property ModCalcoloOreStandard() As Object
			Get
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.ModCalcoloOreStandard)
			End Get
			Set(value As Object)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.ModCalcoloOreStandard) = value
			End Set
		End Property

		Public Overridable Property CUModCalcoloOreStandard() As Object
			Get
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.CUModCalcoloOreStandard)
			End Get
			Set(value As Object)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.CUModCalcoloOreStandard) = value
			End Set
		End Property

		Public Overridable Property ModificaMacroAttivita() As Object
			Get
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.ModificaMacroAttivita)
			End Get
			Set(value As Object)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.ModificaMacroAttivita) = value
			End Set
		End Property

		Public Overridable Property DataControllo() As Object
			Get
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.DataControllo)
			End Get
			Set(value As Object)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.DataControllo) = value
			End Set
		End Property

		Public Overridable ReadOnly Property OSB() As Object
			Get
				' Returns OSB as stored, DBNull.Value included, where the typed getter would pass
				' it through RestituisciValoreCampo and CDbl first.
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.OSB)
			End Get
		End Property

		Public Overridable ReadOnly Property OSM() As Object
			Get
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.OSM)
			End Get
		End Property

		Public Overridable ReadOnly Property PercentualeFisica() As Object
			Get
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.PercentualeFisica)
			End Get
		End Property

		Public Overridable ReadOnly Property BCWS() As Object
			Get
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.BCWS)
			End Get
		End Property

		Public Overridable Property BCWP() As Object
			Get
				' The untyped accessor keeps a setter for BCWP too; assigning DBNull.Value here
				' has the same effect as ViewSummarySetNull.BCWP.
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.BCWP)
			End Get
			Set(value As Object)
				CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.BCWP) = value
			End Set
		End Property

		Public Overridable ReadOnly Property SPI() As Object
			Get
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.SPI)
			End Get
		End Property

		Public Overridable ReadOnly Property ACWP() As Object
			Get
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.ACWP)
			End Get
		End Property

		Public Overridable ReadOnly Property CPI() As Object
			Get
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.CPI)
			End Get
		End Property

		Public Overridable ReadOnly Property PercentoE() As Object
			Get
				' Returns the stored PercentoE without the CInt rounding of the typed getter, so
				' the caller sees the column's own value and type.
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.PercentoE)
			End Get
		End Property

		Public Overridable ReadOnly Property PercentoF() As Object
			Get
				' Last member; the read-only and writable columns here match those of the typed
				' accessor one for one.
				Return CType(F_Record, System.Data.DataRow)(DirectCast(CType(F_Record, System.Data.DataRow).Table, ViewSummaryTable).TypedColumns.PercentoF)
			End Get
		End Property

	End Class

#End Region ' ViewSummaryNoTypedRowItems 

#End Region ' Sottoclassi 

End Class
