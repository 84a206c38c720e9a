Imports Framework.Data

Public Class ProgettoTable
  Inherits BaseDataTable

#Region "Entità di dominio"

#Region " Nomi dei campi della tabella "
  ' ---------------------------------------------------------------
  '  costanti per accedere ai nomi dei campi della tabella
  ' ---------------------------------------------------------------
  Public Const FLD_IDPROGETTO As String = "IDProgetto"  'int
  ''' <summary>
  ''' Each constant is used twice, as the column name passed to dtclmnCreaColonna and as the lookup
  ''' name in ProgettoTypedColumns, so a column rename needs only its constant changed; the trailing
  ''' note matches the System type given for that column in CreaColonne.
  ''' </summary>
  Public Const FLD_MODELLOBASE As String = "ModelloBase"  'bool
  Public Const FLD_CODICECOMMESSA As String = "CodiceCommessa"  'string
  Public Const FLD_INTESTAZIONE As String = "Intestazione"  'string
  Public Const FLD_PROGETTO As String = "Progetto"  'string
  Public Const FLD_LUOGO As String = "Luogo"  'string
  Public Const FLD_REDATTORE As String = "Redattore"  'string
  Public Const FLD_CANTIERE As String = "Cantiere"  'string
  Public Const FLD_AGGIORNATOIL As String = "AggiornatoIl"  'datetime
  Public Const FLD_APPROVAZIONEBUDGET As String = "ApprovazioneBudget"  'datetime
  Public Const FLD_INDICIZZAZIONEBUDGET As String = "IndicizzazioneBudget"  'double
  Public Const FLD_CONCESSIONEEDILIZIA As String = "ConcessioneEdilizia"  'datetime
  Public Const FLD_INIZIOLAVORI As String = "InizioLavori"  'datetime
  Public Const FLD_AGIBILITA As String = "Agibilita"  'datetime
  Public Const FLD_CONSEGNA As String = "Consegna"  'datetime
  Public Const FLD_KCALCOLOORESTANDARD As String = "KCalcoloOreStandard"  'double
  Public Const FLD_MODCALCOLOORESTANDARD As String = "ModCalcoloOreStandard"  'double
  Public Const FLD_CUMODCALCOLOORESTANDARD As String = "CUModCalcoloOreStandard"  'double
  Public Const FLD_MODIFICAMACROATTIVITA As String = "ModificaMacroAttivita"  'bool
  Public Const FLD_DATACONTROLLO As String = "DataControllo"  'datetime
  Public Const FLD_LOGO As String = "Logo"  'byte[]
  Public Const FLD_PERCENTUALEUTILELORDO As String = "PercentualeUtileLordo"  'double
  Public Const FLD_PERCENTUALECOSTIINDIRETTI As String = "PercentualeCostiIndiretti"  'double

#End Region

#End Region

#Region "Nomi delle colonne generici, per l'interoperabilità"

  ''' <summary>
  ''' Built in a field initializer, so there is one instance per table; it keeps only the table
  ''' reference and resolves columns by name on each access, so it does not need the columns to
  ''' exist when it is constructed.
  ''' </summary>
  Private F_Colonne As New ProgettoTypedColumns(Me)

#End Region

#Region "Proprietà pubbliche"

  ''' <summary>
  ''' Returns the same ProgettoTypedColumns instance on every call, bound to this table.
  ''' </summary>
  Public Overridable ReadOnly Property TypedColumns() As ProgettoTypedColumns
    Get
      Return F_Colonne
    End Get
  End Property

  ''' <summary>
  ''' Casts whatever F_Records holds to the typed collection; this works because CreaOggetti stores
  ''' a ProgettoTypedRowCollection there, CType would throw InvalidCastException if another override
  ''' stored a different type, and Nothing passes through as Nothing.
  ''' </summary>
  Public Overridable ReadOnly Property TypedRows() As ProgettoTypedRowCollection
    Get
      Return CType(F_Records, ProgettoTypedRowCollection)
    End Get
  End Property

#End Region

#Region "Nomi delle colonne"

  ''' <summary>
  ''' Declares the 23 columns in the same order as the constants; each call gives the name, the CLR
  ''' type resolved from its full name, and a fixed list of positional settings, so the calls differ
  ''' only where a value changes.
  ''' </summary>
  Protected Overrides Sub CreaColonne()
    ' The ID column is the only one passing False, True in the third and fourth positions and True
    ' in the last; every other column passes True, False there and False last.
    dtclmnCreaColonna(FLD_IDPROGETTO, System.Type.GetType("System.Int32"), False, True, 0, 1, DBNull.Value, -1, False, True)
    dtclmnCreaColonna(FLD_MODELLOBASE, System.Type.GetType("System.Boolean"), True, False, 0, 1, DBNull.Value, -1, False, False)
    ' The six string columns pass 50 in the eighth position, where every non-string column passes
    ' -1.
    dtclmnCreaColonna(FLD_CODICECOMMESSA, System.Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 50, False, False)
    dtclmnCreaColonna(FLD_INTESTAZIONE, System.Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 50, False, False)
    dtclmnCreaColonna(FLD_PROGETTO, System.Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 50, False, False)
    dtclmnCreaColonna(FLD_LUOGO, System.Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 50, False, False)
    dtclmnCreaColonna(FLD_REDATTORE, System.Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 50, False, False)
    dtclmnCreaColonna(FLD_CANTIERE, System.Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 50, False, False)
    dtclmnCreaColonna(FLD_AGGIORNATOIL, System.Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value, -1, False, False)
    dtclmnCreaColonna(FLD_APPROVAZIONEBUDGET, System.Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value, -1, False, False)
    dtclmnCreaColonna(FLD_INDICIZZAZIONEBUDGET, System.Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
    dtclmnCreaColonna(FLD_CONCESSIONEEDILIZIA, System.Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value, -1, False, False)
    dtclmnCreaColonna(FLD_INIZIOLAVORI, System.Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value, -1, False, False)
    dtclmnCreaColonna(FLD_AGIBILITA, System.Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value, -1, False, False)
    dtclmnCreaColonna(FLD_CONSEGNA, System.Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value, -1, False, False)
    dtclmnCreaColonna(FLD_KCALCOLOORESTANDARD, System.Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
    dtclmnCreaColonna(FLD_MODCALCOLOORESTANDARD, System.Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
    dtclmnCreaColonna(FLD_CUMODCALCOLOORESTANDARD, System.Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
    dtclmnCreaColonna(FLD_MODIFICAMACROATTIVITA, System.Type.GetType("System.Boolean"), True, False, 0, 1, DBNull.Value, -1, False, False)
    dtclmnCreaColonna(FLD_DATACONTROLLO, System.Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value, -1, False, False)
    ' System.Byte[] resolves to the byte array type, matching the byte[] note on FLD_LOGO, so this
    ' column holds raw bytes.
    dtclmnCreaColonna(FLD_LOGO, System.Type.GetType("System.Byte[]"), True, False, 0, 1, DBNull.Value, -1, False, False)
    dtclmnCreaColonna(FLD_PERCENTUALEUTILELORDO, System.Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
    dtclmnCreaColonna(FLD_PERCENTUALECOSTIINDIRETTI, System.Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
  End Sub

#End Region

#Region "Chiavi primarie"

  ''' <summary>
  ''' Only IDProgetto is passed as a key column, giving the single integer key that FindByIDProgetto
  ''' searches by.
  ''' </summary>
  Protected Overrides Sub CreaChiaviPrimarie()
    AggiungiColonnaAChiavePrimaria(FLD_IDPROGETTO)
  End Sub

#End Region

#Region "Creazione e definizione degli oggetti"

  ''' <summary>
  ''' Passes the table's own Rows collection into the typed collection and stores it in F_Records,
  ''' which TypedRows casts back to ProgettoTypedRowCollection.
  ''' </summary>
  Protected Overrides Sub CreaOggetti()
    F_Records = New ProgettoTypedRowCollection(Rows)
  End Sub

#End Region

#Region "Tipizzazione della riga"

  ''' <summary>
  ''' DataTable calls this row factory when it builds a new row, for example through NewRow, so rows
  ''' created by this table are ProgettoTypedRow and the casts in FindByIDProgetto hold for them.
  ''' </summary>
  Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
    Return New ProgettoTypedRow(builder)
  End Function

  Protected Overrides Function GetRowType() As System.Type
    ' Type.GetType with a name lacking an assembly searches only the calling assembly and
    ' mscorlib, so this string must equal the full namespace-qualified name of ProgettoTypedRow;
    ' otherwise it returns Nothing.
    Return System.Type.GetType("TorreNex.Data.ProgettoTypedRow")
  End Function

#End Region

#Region "Metodi FindBy della tabella"

  ''' <summary>
  ''' Hands the key column name and the value to the base search and casts the result to the typed
  ''' row; when no row matches, the result is whatever the base returns, and CType leaves Nothing as
  ''' Nothing.
  ''' </summary>
  Public Overridable Function FindByIDProgetto(ByVal IDProgetto As Integer) As ProgettoTypedRow
    Return CType(MyBase.FindById(FLD_IDPROGETTO, IDProgetto), ProgettoTypedRow)
  End Function

#End Region

  ''' <summary>
  ''' Named DataColumn accessors for this table, each resolved through F_DataTable by its constant
  ''' at call time, so callers use property names instead of string literals.
  ''' </summary>
  Public Class ProgettoTypedColumns
    Inherits clsDataColumns

    Public Sub New(ByVal dttbTabella As ProgettoTable)
      MyBase.New()
      ' F_DataTable is the only state the accessors read; if the table passed in is Nothing, every
      ' property will fail with a NullReferenceException.
      F_DataTable = dttbTabella
    End Sub

    ''' <summary>
    ''' Each property indexes Columns by name; the string indexer of DataColumnCollection returns
    ''' Nothing rather than throwing when no column has that name, so a name mismatch only shows up
    ''' later, at the caller.
    ''' </summary>
    Public Overridable ReadOnly Property IDProgetto() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(ProgettoTable.FLD_IDPROGETTO)
      End Get
    End Property
    Public Overridable ReadOnly Property ModelloBase() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(ProgettoTable.FLD_MODELLOBASE)
      End Get
    End Property
    Public Overridable ReadOnly Property CodiceCommessa() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(ProgettoTable.FLD_CODICECOMMESSA)
      End Get
    End Property
    Public Overridable ReadOnly Property Intestazione() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(ProgettoTable.FLD_INTESTAZIONE)
      End Get
    End Property
    Public Overridable ReadOnly Property Progetto() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(ProgettoTable.FLD_PROGETTO)
      End Get
    End Property
    Public Overridable ReadOnly Property Luogo() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(ProgettoTable.FLD_LUOGO)
      End Get
    End Property
    Public Overridable ReadOnly Property Redattore() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(ProgettoTable.FLD_REDATTORE)
      End Get
    End Property
    Public Overridable ReadOnly Property Cantiere() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(ProgettoTable.FLD_CANTIERE)
      End Get
    End Property
    Public Overridable ReadOnly Property AggiornatoIl() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(ProgettoTable.FLD_AGGIORNATOIL)
      End Get
    End Property
    Public Overridable ReadOnly Property ApprovazioneBudget() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(ProgettoTable.FLD_APPROVAZIONEBUDGET)
      End Get
    End Property
    Public Overridable ReadOnly Property IndicizzazioneBudget() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(ProgettoTable.FLD_INDICIZZAZIONEBUDGET)
      End Get
    End Property
    Public Overridable ReadOnly Property ConcessioneEdilizia() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(ProgettoTable.FLD_CONCESSIONEEDILIZIA)
      End Get
    End Property
    Public Overridable ReadOnly Property InizioLavori() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(ProgettoTable.FLD_INIZIOLAVORI)
      End Get
    End Property
    Public Overridable ReadOnly Property Agibilita() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(ProgettoTable.FLD_AGIBILITA)
      End Get
    End Property
    Public Overridable ReadOnly Property Consegna() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(ProgettoTable.FLD_CONSEGNA)
      End Get
    End Property
    Public Overridable ReadOnly Property KCalcoloOreStandard() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(ProgettoTable.FLD_KCALCOLOORESTANDARD)
      End Get
    End Property
    Public Overridable ReadOnly Property ModCalcoloOreStandard() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(ProgettoTable.FLD_MODCALCOLOORESTANDARD)
      End Get
    End Property
    Public Overridable ReadOnly Property CUModCalcoloOreStandard() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(ProgettoTable.FLD_CUMODCALCOLOORESTANDARD)
      End Get
    End Property
    Public Overridable ReadOnly Property ModificaMacroAttivita() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(ProgettoTable.FLD_MODIFICAMACROATTIVITA)
      End Get
    End Property
    Public Overridable ReadOnly Property DataControllo() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(ProgettoTable.FLD_DATACONTROLLO)
      End Get
    End Property
    Public Overridable ReadOnly Property Logo() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(ProgettoTable.FLD_LOGO)
      End Get
    End Property
    Public Overridable ReadOnly Property PercentualeUtileLordo() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(ProgettoTable.FLD_PERCENTUALEUTILELORDO)
      End Get
    End Property
    ''' <summary>
    ''' Last accessor; a new column needs a constant, a dtclmnCreaColonna call and a property here,
    ''' all using the same name.
    ''' </summary>
    Public Overridable ReadOnly Property PercentualeCostiIndiretti() As System.Data.DataColumn
      Get
        Return F_DataTable.Columns(ProgettoTable.FLD_PERCENTUALECOSTIINDIRETTI)
      End Get
    End Property
  End Class

End Class
