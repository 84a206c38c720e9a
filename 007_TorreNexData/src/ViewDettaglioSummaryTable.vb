''' <summary>
''' Defines the in-memory table for ViewDettaglioSummary: eighteen column names as constants, the
''' columns built from them, and the row type the table creates. CreaColonne turns each constant
''' into a column, ViewDettaglioSummaryTypedColumns looks columns up again by the same constants,
''' and NewRowFromBuilder together with GetRowType make every row a ViewDettaglioSummaryTypedRow.
''' CreaOggetti wraps the table's Rows in a typed collection that TypedRows exposes by casting, so
''' the constants are the one link between creating a column and finding it.
''' </summary>
Public Class ViewDettaglioSummaryTable
  Inherits Framework.Data.BaseDataTable

  ''' <summary>
  ''' Used both when creating the columns and when looking them up, so changing a value here changes
  ''' both sides together.
  ''' </summary>
  Public Const FLD_IDITEM As String = "IDItem"
  Public Const FLD_IDPROGETTO As String = "IDProgetto"
  Public Const FLD_ORDINE As String = "Ordine"
  Public Const FLD_CODICE As String = "Codice"
  Public Const FLD_CODICECLIENTE As String = "CodiceCliente"
  Public Const FLD_DESCRIZIONE As String = "Descrizione"
  Public Const FLD_BUDGET_A As String = "Budget_A"
  Public Const FLD_BUDGETINDICIZZATO_A1 As String = "BudgetIndicizzato_A1"
  Public Const FLD_ORDINI_B As String = "Ordini_B"
  Public Const FLD_VARIANTI_C As String = "Varianti_C"
  Public Const FLD_SCORPORI_D As String = "Scorpori_D"
  Public Const FLD_APP_COSTIINTERNI_D1 As String = "app_CostiInterni_D1"
  Public Const FLD_COSTIINTERNI_D1 As String = "CostiInterni_D1"
  Public Const FLD_DAORDINARE_E As String = "DaOrdinare_E"
  Public Const FLD_IMPREVISTI_F As String = "Imprevisti_F"
  Public Const FLD_SALATTUALE_I As String = "SALAttuale_I"
  Public Const FLD_BCWPPR_I As String = "BCWPPR_I"
  Public Const FLD_PRODUZIONEAFINIRE_L As String = "ProduzioneAFinire_L"

  Public Sub New()
    MyBase.New()
  End Sub

#Region " Proprietà "
  ''' <summary>
  ''' Set by a field initializer, which VB runs after the base constructor returns, so any
  ''' base-constructor code reaching TypedColumns would see Nothing. The object holds only Me and
  ''' resolves columns on demand, so it does not need the columns to exist yet.
  ''' </summary>
  Private F_Colonne As ViewDettaglioSummaryTypedColumns = New ViewDettaglioSummaryTypedColumns(Me)
  Public Overridable ReadOnly Property TypedColumns() As ViewDettaglioSummaryTypedColumns
    Get
      Return F_Colonne
    End Get
  End Property
  ''' <summary>
  ''' Shadows rather than overrides, so the typed collection comes back only through a
  ''' ViewDettaglioSummaryTable reference; through a base-class reference the base member runs
  ''' instead. The cast relies on CreaOggetti having stored a ViewDettaglioSummaryTypedRowCollection
  ''' in F_Records.
  ''' </summary>
  Public Overridable Shadows ReadOnly Property TypedRows() As ViewDettaglioSummaryTypedRowCollection
    Get
      Return CType(F_Records, ViewDettaglioSummaryTypedRowCollection)
    End Get
  End Property

#End Region
#Region " Oggetti "
  ''' <summary>
  ''' Adds one column per constant. Only a few arguments vary between calls: the type; the length
  ''' argument, which is 20 for the two code strings, 255 for Descrizione and -1 otherwise; the
  ''' fourth argument, True only for IDItem; and the ninth, True for every Double column.
  ''' </summary>
  Protected Overrides Sub CreaColonne()
    dtclmnCreaColonna(FLD_IDITEM, GetType(Integer), True, True, 0L, 1L, DBNull.Value, -1, False, False)
    dtclmnCreaColonna(FLD_IDPROGETTO, GetType(Integer), True, False, 0L, 1L, DBNull.Value, -1, False, False)
    dtclmnCreaColonna(FLD_ORDINE, GetType(Integer), True, False, 0L, 1L, DBNull.Value, -1, False, False)
    dtclmnCreaColonna(FLD_CODICE, GetType(String), True, False, 0L, 1L, DBNull.Value, 20, False, False)
    dtclmnCreaColonna(FLD_CODICECLIENTE, GetType(String), True, False, 0L, 1L, DBNull.Value, 20, False, False)
    dtclmnCreaColonna(FLD_DESCRIZIONE, GetType(String), True, False, 0L, 1L, DBNull.Value, 255, False, False)
    dtclmnCreaColonna(FLD_BUDGET_A, GetType(Double), True, False, 0L, 1L, DBNull.Value, -1, True, False)
    dtclmnCreaColonna(FLD_BUDGETINDICIZZATO_A1, GetType(Double), True, False, 0L, 1L, DBNull.Value, -1, True, False)
    dtclmnCreaColonna(FLD_ORDINI_B, GetType(Double), True, False, 0L, 1L, DBNull.Value, -1, True, False)
    dtclmnCreaColonna(FLD_VARIANTI_C, GetType(Double), True, False, 0L, 1L, DBNull.Value, -1, True, False)
    dtclmnCreaColonna(FLD_SCORPORI_D, GetType(Double), True, False, 0L, 1L, DBNull.Value, -1, True, False)
    dtclmnCreaColonna(FLD_APP_COSTIINTERNI_D1, GetType(Double), True, False, 0L, 1L, DBNull.Value, -1, True, False)
    dtclmnCreaColonna(FLD_COSTIINTERNI_D1, GetType(Double), True, False, 0L, 1L, DBNull.Value, -1, True, False)
    dtclmnCreaColonna(FLD_DAORDINARE_E, GetType(Double), True, False, 0L, 1L, DBNull.Value, -1, True, False)
    dtclmnCreaColonna(FLD_IMPREVISTI_F, GetType(Double), True, False, 0L, 1L, DBNull.Value, -1, True, False)
    dtclmnCreaColonna(FLD_SALATTUALE_I, GetType(Double), True, False, 0L, 1L, DBNull.Value, -1, True, False)
    dtclmnCreaColonna(FLD_BCWPPR_I, GetType(Double), True, False, 0L, 1L, DBNull.Value, -1, True, False)
    dtclmnCreaColonna(FLD_PRODUZIONEAFINIRE_L, GetType(Double), True, False, 0L, 1L, DBNull.Value, -1, True, False)
  End Sub


  ''' <summary>
  ''' Left empty, so this table sets no primary key of its own, and Rows.Find throws
  ''' MissingPrimaryKeyException unless a key is set elsewhere.
  ''' </summary>
  Protected Overrides Sub CreaChiaviPrimarie()
  End Sub
  Protected Overrides Sub CreaOggetti()
    ' Wraps the live Rows collection. TypedRows casts this field back, so storing another type
    ' here would make that cast fail.
    F_Records = New ViewDettaglioSummaryTypedRowCollection(Rows)
  End Sub

  ''' <summary>
  ''' DataTable calls this for every row it creates, through NewRow as well as when loading data, so
  ''' each row is a ViewDettaglioSummaryTypedRow. GetRowType must name the same type.
  ''' </summary>
  Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
    Return New ViewDettaglioSummaryTypedRow(builder)
  End Function

  Protected Overrides Function GetRowType() As System.Type
    Return GetType(ViewDettaglioSummaryTypedRow)
  End Function

#End Region

  ''' <summary>
  ''' Provides one property per column, each doing a by-name lookup in the owning table at call
  ''' time. DataColumnCollection returns Nothing for an unknown name, so a property yields Nothing
  ''' before CreaColonne has run or if a constant and its column drift apart.
  ''' </summary>
  Public Class ViewDettaglioSummaryTypedColumns
    Inherits Framework.Data.clsDataColumns

    Public Sub New(ByVal dttbTabella As ViewDettaglioSummaryTable)
      MyBase.New()
      F_DataTable = dttbTabella
    End Sub

#Region " Proprietà "
    Public Overridable ReadOnly Property IDItem() As DataColumn
      Get
        Return F_DataTable.Columns(ViewDettaglioSummaryTable.FLD_IDITEM)
      End Get
    End Property

    Public Overridable ReadOnly Property IDProgetto() As DataColumn
      Get
        Return F_DataTable.Columns(ViewDettaglioSummaryTable.FLD_IDPROGETTO)
      End Get
    End Property

    Public Overridable ReadOnly Property Ordine() As DataColumn
      Get
        Return F_DataTable.Columns(ViewDettaglioSummaryTable.FLD_ORDINE)
      End Get
    End Property

    Public Overridable ReadOnly Property Codice() As DataColumn
      Get
        Return F_DataTable.Columns(ViewDettaglioSummaryTable.FLD_CODICE)
      End Get
    End Property

    Public Overridable ReadOnly Property CodiceCliente() As DataColumn
      Get
        Return F_DataTable.Columns(ViewDettaglioSummaryTable.FLD_CODICECLIENTE)
      End Get
    End Property

    Public Overridable ReadOnly Property Descrizione() As DataColumn
      Get
        Return F_DataTable.Columns(ViewDettaglioSummaryTable.FLD_DESCRIZIONE)
      End Get
    End Property

    Public Overridable ReadOnly Property Budget_A() As DataColumn
      Get
        Return F_DataTable.Columns(ViewDettaglioSummaryTable.FLD_BUDGET_A)
      End Get
    End Property

    Public Overridable ReadOnly Property BudgetIndicizzato_A1() As DataColumn
      Get
        Return F_DataTable.Columns(ViewDettaglioSummaryTable.FLD_BUDGETINDICIZZATO_A1)
      End Get
    End Property

    Public Overridable ReadOnly Property Ordini_B() As DataColumn
      Get
        Return F_DataTable.Columns(ViewDettaglioSummaryTable.FLD_ORDINI_B)
      End Get
    End Property

    Public Overridable ReadOnly Property Varianti_C() As DataColumn
      Get
        Return F_DataTable.Columns(ViewDettaglioSummaryTable.FLD_VARIANTI_C)
      End Get
    End Property

    Public Overridable ReadOnly Property Scorpori_D() As DataColumn
      Get
        Return F_DataTable.Columns(ViewDettaglioSummaryTable.FLD_SCORPORI_D)
      End Get
    End Property

    ''' <summary>
    ''' The property is spelled App_ while the constant's value begins with lowercase app_; only the
    ''' constant takes part in the lookup, so the property name does not need to match.
    ''' </summary>
    Public Overridable ReadOnly Property App_CostiInterni_D1() As DataColumn
      Get
        Return F_DataTable.Columns(ViewDettaglioSummaryTable.FLD_APP_COSTIINTERNI_D1)
      End Get
    End Property

    Public Overridable ReadOnly Property CostiInterni_D1() As DataColumn
      Get
        Return F_DataTable.Columns(ViewDettaglioSummaryTable.FLD_COSTIINTERNI_D1)
      End Get
    End Property

    Public Overridable ReadOnly Property DaOrdinare_E() As DataColumn
      Get
        Return F_DataTable.Columns(ViewDettaglioSummaryTable.FLD_DAORDINARE_E)
      End Get
    End Property

    Public Overridable ReadOnly Property Imprevisti_F() As DataColumn
      Get
        Return F_DataTable.Columns(ViewDettaglioSummaryTable.FLD_IMPREVISTI_F)
      End Get
    End Property

    Public Overridable ReadOnly Property SALAttuale_I() As DataColumn
      Get
        Return F_DataTable.Columns(ViewDettaglioSummaryTable.FLD_SALATTUALE_I)
      End Get
    End Property

    Public Overridable ReadOnly Property BCWPPR_I() As DataColumn
      Get
        Return F_DataTable.Columns(ViewDettaglioSummaryTable.FLD_BCWPPR_I)
      End Get
    End Property

    ''' <summary>
    ''' Like the others, this returns the live DataColumn, so changes made through it, such as to
    ''' Caption or Expression, alter the table itself.
    ''' </summary>
    Public Overridable ReadOnly Property ProduzioneAFinire_L() As DataColumn
      Get
        Return F_DataTable.Columns(ViewDettaglioSummaryTable.FLD_PRODUZIONEAFINIRE_L)
      End Get
    End Property
#End Region

  End Class

End Class
