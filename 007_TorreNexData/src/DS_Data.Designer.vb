Imports Framework.Data

Public Class OrdineTypedRowCollection
   Inherits clsDataRowCollection

   Public Sub New(ByVal tprwcRecords As System.Data.DataRowCollection)
      F_Records = tprwcRecords
   End Sub

   Default Public ReadOnly Property Item(ByVal intIndex As Integer) As OrdineTypedRow
      Get
         Return CType(F_Records(intIndex), OrdineTypedRow)
      End Get
   End Property

   Private Sub Add(ByVal Record As OrdineTypedRow)
      F_Records.Add(Record)
   End Sub
End Class
Public Class OSMTable
Inherits BaseDataTable


#Region " Costanti relative ai nomi delle colonne della tabella OSM"

Public Const FLD_IDOSM As String = "IDOSM"
Public Const FLD_DATA As String = "Data"
Public Const FLD_IDSUBITEM1 As String = "IDSubitem1"
Public Const FLD_IDSUBITEM2 As String = "IDSubitem2"
Public Const FLD_CUMODCALCOLOORESTANDARD As String = "CUMODCalcoloOreStandard"
Public Const FLD_ACWPPERSONALE As String = "ACWPPersonale"
Public Const FLD_ACWPMATERIALI As String = "ACWPMateriali"
Public Const FLD_ACWPMACCHINE As String = "ACWPMacchine"
#End Region

'***************************************************************************
' Oggetto utilizzato per rendere fortemente tipizzato l'accesso
' alla collection di colonne relativa a questo tipo di tabella
'***************************************************************************
Private F_Colonne As OSMTypedColumns

Public Class OSMTypedColumns
    Inherits clsDataColumns

    Public Sub New(ByVal dttbTabella As OSMTable)
        F_DataTable = dttbTabella
    End Sub

#Region " Proprieta' che espongono le colonne della tabella"

    Public Overridable ReadOnly Property IDOSM() As System.Data.DataColumn
        Get
            Return Me.F_DataTable.Columns(OSMTable.FLD_IDOSM)
        End Get

    End Property

    Public Overridable ReadOnly Property Data() As System.Data.DataColumn
        Get
            Return Me.F_DataTable.Columns(OSMTable.FLD_DATA)
        End Get

    End Property

    Public Overridable ReadOnly Property IDSubitem1() As System.Data.DataColumn
        Get
            Return Me.F_DataTable.Columns(OSMTable.FLD_IDSUBITEM1)
        End Get

    End Property

    Public Overridable ReadOnly Property IDSubitem2() As System.Data.DataColumn
        Get
            Return Me.F_DataTable.Columns(OSMTable.FLD_IDSUBITEM2)
        End Get

    End Property

    Public Overridable ReadOnly Property CUMODCalcoloOreStandard() As System.Data.DataColumn
        Get
            Return Me.F_DataTable.Columns(OSMTable.FLD_CUMODCALCOLOORESTANDARD)
        End Get

    End Property

    Public Overridable ReadOnly Property ACWPPersonale() As System.Data.DataColumn
        Get
            Return Me.F_DataTable.Columns(OSMTable.FLD_ACWPPERSONALE)
        End Get

    End Property

    Public Overridable ReadOnly Property ACWPMateriali() As System.Data.DataColumn
        Get
            Return Me.F_DataTable.Columns(OSMTable.FLD_ACWPMATERIALI)
        End Get

    End Property

    Public Overridable ReadOnly Property ACWPMacchine() As System.Data.DataColumn
        Get
            Return Me.F_DataTable.Columns(OSMTable.FLD_ACWPMACCHINE)
        End Get

    End Property

#End Region

End Class

'***************************************************************************
' Crea le colonne utilizzate per definire la tabella sul database
'***************************************************************************
Public Sub New()
    MyBase.New()
    Me.F_Colonne = New OSMTypedColumns(Me)
End Sub

'***************************************************************************
'
'***************************************************************************
Public Overridable ReadOnly Property TypedColumns() As OSMTypedColumns
    Get
        Return F_Colonne
    End Get
End Property

Public Overridable ReadOnly Property TypedRows() As OSMTypedRowCollection
    Get
        Return Me.F_Records
    End Get
End Property

'***************************************************************************
' SCHEMA: creazioni delle colonne utilizzate per definire la tabella sul database
'***************************************************************************
Protected Overrides Sub CreaColonne()
    'Create Columns
    dtclmnCreaColonna(OSMTable.FLD_IDOSM, GetType(System.Int32), False, True, 0, 1, DBNull.Value, -1, False, True)
    dtclmnCreaColonna(OSMTable.FLD_DATA, GetType(System.DateTime), True, False)
    dtclmnCreaColonna(OSMTable.FLD_IDSUBITEM1, GetType(System.Int32), True, False)
    dtclmnCreaColonna(OSMTable.FLD_IDSUBITEM2, GetType(System.Int32), True, False)
    dtclmnCreaColonna(OSMTable.FLD_CUMODCALCOLOORESTANDARD, GetType(System.Double), True, False)
    dtclmnCreaColonna(OSMTable.FLD_ACWPPERSONALE, GetType(System.Double), True, False)
    dtclmnCreaColonna(OSMTable.FLD_ACWPMATERIALI, GetType(System.Double), True, False)
    dtclmnCreaColonna(OSMTable.FLD_ACWPMACCHINE, GetType(System.Double), True, False)
End Sub

'***************************************************************************
' SCHEMA: creazioni delle chiavi primarie utilizzate per definire la tabella sul database
'***************************************************************************
Protected Overrides Sub CreaChiaviPrimarie()
    Me.AggiungiColonnaAChiavePrimaria(OSMTable.FLD_IDOSM)
End Sub

'***************************************************************************
' SCHEMA: creazioni delle oggetti correlati alla tabella 
' (i riferimenti saranno utilizzati dai metodi CreaRiferimenti e SettaggioOggetti)
'***************************************************************************
Protected Overrides Sub CreaOggetti()
    F_Records = New OSMTypedRowCollection(Me.Rows)
End Sub

'***************************************************************************
' SCHEMA: restituisce un nuovo record inizializzato con lo schema della tabella  
'***************************************************************************
Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As Global.System.Data.DataRow
    Return New OSMTypedRow(builder)
End Function

'***************************************************************************
' SCHEMA: restituisce l'oggetto System.Type noto alla tabella (fortemente tipizzato)
'***************************************************************************
Protected Overrides Function GetRowType() As Global.System.Type
    Return GetType(OSMTypedRow)
End Function

Public Overridable Function FindByIDOSM(ByVal IDOSM As Int32) As OSMTypedRow
    Return CType(Me.FindById(OSMTable.FLD_IDOSM, IDOSM), OSMTypedRow)
End Function
End Class

Public Class OSMTypedRow
Inherits clsDataRow

Friend Sub New(ByVal builder As DataRowBuilder)
    MyBase.New(builder)
End Sub

'**************************************************************************
' Oggetti utilizzati per accedere in modo tipizzato alle singole colonne della tabella
'**************************************************************************
Public Overridable ReadOnly Property TypedItems() As OSMTypedRowItems
    Get
        Return CType(F_TypedRow, OSMTypedRowItems)
    End Get
End Property

Public Overridable ReadOnly Property NoTypedItems() As OSMNoTypedRowItems
    Get
        Return CType(F_NoTypedRow, OSMNoTypedRowItems)
    End Get
End Property

Public Overridable ReadOnly Property IsNull() As OSMIsNull
    Get
        Return CType(F_IsNullItem, OSMIsNull)
    End Get
End Property

Public Overridable ReadOnly Property SetNull() As OSMSetNull
    Get
        Return CType(F_SetNullItem, OSMSetNull)
    End Get
End Property

Protected Overrides Sub InizializzaOggetti()
    F_TypedRow = New OSMTypedRowItems(Me)
    F_NoTypedRow = New OSMNoTypedRowItems(Me)
    F_IsNullItem = New OSMIsNull(Me)
    F_SetNullItem = New OSMSetNull(Me)
End Sub

'**************************************************************************
' Metodi che implementano la gestione IsNull dei campi
'**************************************************************************
Public Class OSMIsNull
    Inherits DataRowIsNullItem

    Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
        MyBase.New(dtrwRecord)
    End Sub

    Friend Sub New()
        MyBase.New()
    End Sub

    Public Overridable Function Data() As Boolean
        Return System.Convert.IsDBNull(CType(Me.F_Record, System.Data.DataRow)(OSMTable.FLD_DATA))
    End Function

    Public Overridable Function IDSubitem1() As Boolean
        Return System.Convert.IsDBNull(CType(Me.F_Record, System.Data.DataRow)(OSMTable.FLD_IDSUBITEM1))
    End Function

    Public Overridable Function IDSubitem2() As Boolean
        Return System.Convert.IsDBNull(CType(Me.F_Record, System.Data.DataRow)(OSMTable.FLD_IDSUBITEM2))
    End Function

    Public Overridable Function CUMODCalcoloOreStandard() As Boolean
        Return System.Convert.IsDBNull(CType(Me.F_Record, System.Data.DataRow)(OSMTable.FLD_CUMODCALCOLOORESTANDARD))
    End Function

    Public Overridable Function ACWPPersonale() As Boolean
        Return System.Convert.IsDBNull(CType(Me.F_Record, System.Data.DataRow)(OSMTable.FLD_ACWPPERSONALE))
    End Function

    Public Overridable Function ACWPMateriali() As Boolean
        Return System.Convert.IsDBNull(CType(Me.F_Record, System.Data.DataRow)(OSMTable.FLD_ACWPMATERIALI))
    End Function

    Public Overridable Function ACWPMacchine() As Boolean
        Return System.Convert.IsDBNull(CType(Me.F_Record, System.Data.DataRow)(OSMTable.FLD_ACWPMACCHINE))
    End Function

End Class
Public Class OSMSetNull
    Inherits DataRowSetNullItem

    Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
        MyBase.New(dtrwRecord)
    End Sub

    Friend Sub New()
        MyBase.New()
    End Sub

    Public Overridable Sub Data()
        CType(Me.F_Record, System.Data.DataRow)(OSMTable.FLD_DATA) = System.DBNull.Value
    End Sub

    Public Overridable Sub IDSubitem1()
        CType(Me.F_Record, System.Data.DataRow)(OSMTable.FLD_IDSUBITEM1) = System.DBNull.Value
    End Sub

    Public Overridable Sub IDSubitem2()
        CType(Me.F_Record, System.Data.DataRow)(OSMTable.FLD_IDSUBITEM2) = System.DBNull.Value
    End Sub

    Public Overridable Sub CUMODCalcoloOreStandard()
        CType(Me.F_Record, System.Data.DataRow)(OSMTable.FLD_CUMODCALCOLOORESTANDARD) = System.DBNull.Value
    End Sub

    Public Overridable Sub ACWPPersonale()
        CType(Me.F_Record, System.Data.DataRow)(OSMTable.FLD_ACWPPERSONALE) = System.DBNull.Value
    End Sub

    Public Overridable Sub ACWPMateriali()
        CType(Me.F_Record, System.Data.DataRow)(OSMTable.FLD_ACWPMATERIALI) = System.DBNull.Value
    End Sub

    Public Overridable Sub ACWPMacchine()
        CType(Me.F_Record, System.Data.DataRow)(OSMTable.FLD_ACWPMACCHINE) = System.DBNull.Value
    End Sub

End Class

'**************************************************************************
' Metodi che implementano la gestione dell'accesso ai campi
' usando dei metodi "tipizzati" (fortemente)
'**************************************************************************
Public Class OSMTypedRowItems
    Inherits clsDataRowTypedItems

    Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
        MyBase.New(dtrwRecord)
    End Sub

    Friend Sub New()
        MyBase.New()
    End Sub

    Public Overridable Property IDOSM() As Int32
        Get
            Return CType(Me.RestituisciValoreCampo(CType(Me.F_Record.Table, OSMTable).TypedColumns.IDOSM), Int32)
        End Get

        Set(ByVal Value As Int32)
            Me.F_Record(DirectCast(Me.F_Record.Table, OSMTable).TypedColumns.IDOSM) = Value
        End Set
    End Property

    Public Overridable Property Data() As System.DateTime
        Get
            Return CType(Me.RestituisciValoreCampo(CType(Me.F_Record.Table, OSMTable).TypedColumns.Data), System.DateTime)
        End Get

        Set(ByVal Value As System.DateTime)
            Me.F_Record(DirectCast(Me.F_Record.Table, OSMTable).TypedColumns.Data) = Value
        End Set
    End Property

    Public Overridable Property IDSubitem1() As Int32
        Get
            Return CType(Me.RestituisciValoreCampo(CType(Me.F_Record.Table, OSMTable).TypedColumns.IDSubitem1), Int32)
        End Get

        Set(ByVal Value As Int32)
            Me.F_Record(DirectCast(Me.F_Record.Table, OSMTable).TypedColumns.IDSubitem1) = Value
        End Set
    End Property

    Public Overridable Property IDSubitem2() As Int32
        Get
            Return CType(Me.RestituisciValoreCampo(CType(Me.F_Record.Table, OSMTable).TypedColumns.IDSubitem2), Int32)
        End Get

        Set(ByVal Value As Int32)
            Me.F_Record(DirectCast(Me.F_Record.Table, OSMTable).TypedColumns.IDSubitem2) = Value
        End Set
    End Property

    Public Overridable Property CUMODCalcoloOreStandard() As Double
        Get
            Return CType(Me.RestituisciValoreCampo(CType(Me.F_Record.Table, OSMTable).TypedColumns.CUMODCalcoloOreStandard), Double)
        End Get

        Set(ByVal Value As Double)
            Me.F_Record(DirectCast(Me.F_Record.Table, OSMTable).TypedColumns.CUMODCalcoloOreStandard) = Value
        End Set
    End Property

    Public Overridable Property ACWPPersonale() As Double
        Get
            Return CType(Me.RestituisciValoreCampo(CType(Me.F_Record.Table, OSMTable).TypedColumns.ACWPPersonale), Double)
        End Get

        Set(ByVal Value As Double)
            Me.F_Record(DirectCast(Me.F_Record.Table, OSMTable).TypedColumns.ACWPPersonale) = Value
        End Set
    End Property

    Public Overridable Property ACWPMateriali() As Double
        Get
            Return CType(Me.RestituisciValoreCampo(CType(Me.F_Record.Table, OSMTable).TypedColumns.ACWPMateriali), Double)
        End Get

        Set(ByVal Value As Double)
            Me.F_Record(DirectCast(Me.F_Record.Table, OSMTable).TypedColumns.ACWPMateriali) = Value
        End Set
    End Property

    Public Overridable Property ACWPMacchine() As Double
        Get
            Return CType(Me.RestituisciValoreCampo(CType(Me.F_Record.Table, OSMTable).TypedColumns.ACWPMacchine), Double)
        End Get

        Set(ByVal Value As Double)
            Me.F_Record(DirectCast(Me.F_Record.Table, OSMTable).TypedColumns.ACWPMacchine) = Value
        End Set
    End Property

End Class
'**************************************************************************
' Metodi che implementano la gestione dell'accesso ai campi
' usando dei metodi "non tipizzati"
'**************************************************************************
Public Class OSMNoTypedRowItems
    Inherits clsDataRowItems

    Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
        MyBase.New(dtrwRecord)
    End Sub

    Friend Sub New()
        MyBase.New()
    End Sub

    Public Overridable Property IDOSM() As Object
        Get
            Return Me.F_Record(DirectCast(Me.F_Record.Table, OSMTable).TypedColumns.IDOSM)
        End Get

        Set(ByVal Value As Object)
            Me.F_Record(DirectCast(Me.F_Record.Table, OSMTable).TypedColumns.IDOSM) = Value
        End Set
    End Property

    Public Overridable Property Data() As Object
        Get
            Return Me.F_Record(DirectCast(Me.F_Record.Table, OSMTable).TypedColumns.Data)
        End Get

        Set(ByVal Value As Object)
            Me.F_Record(DirectCast(Me.F_Record.Table, OSMTable).TypedColumns.Data) = Value
        End Set
    End Property

    Public Overridable Property IDSubitem1() As Object
        Get
            Return Me.F_Record(DirectCast(Me.F_Record.Table, OSMTable).TypedColumns.IDSubitem1)
        End Get

        Set(ByVal Value As Object)
            Me.F_Record(DirectCast(Me.F_Record.Table, OSMTable).TypedColumns.IDSubitem1) = Value
        End Set
    End Property

    Public Overridable Property IDSubitem2() As Object
        Get
            Return Me.F_Record(DirectCast(Me.F_Record.Table, OSMTable).TypedColumns.IDSubitem2)
        End Get

        Set(ByVal Value As Object)
            Me.F_Record(DirectCast(Me.F_Record.Table, OSMTable).TypedColumns.IDSubitem2) = Value
        End Set
    End Property

    Public Overridable Property CUMODCalcoloOreStandard() As Object
        Get
            Return Me.F_Record(DirectCast(Me.F_Record.Table, OSMTable).TypedColumns.CUMODCalcoloOreStandard)
        End Get

        Set(ByVal Value As Object)
            Me.F_Record(DirectCast(Me.F_Record.Table, OSMTable).TypedColumns.CUMODCalcoloOreStandard) = Value
        End Set
    End Property

    Public Overridable Property ACWPPersonale() As Object
        Get
            Return Me.F_Record(DirectCast(Me.F_Record.Table, OSMTable).TypedColumns.ACWPPersonale)
        End Get

        Set(ByVal Value As Object)
            Me.F_Record(DirectCast(Me.F_Record.Table, OSMTable).TypedColumns.ACWPPersonale) = Value
        End Set
    End Property

    Public Overridable Property ACWPMateriali() As Object
        Get
            Return Me.F_Record(DirectCast(Me.F_Record.Table, OSMTable).TypedColumns.ACWPMateriali)
        End Get

        Set(ByVal Value As Object)
            Me.F_Record(DirectCast(Me.F_Record.Table, OSMTable).TypedColumns.ACWPMateriali) = Value
        End Set
    End Property

    Public Overridable Property ACWPMacchine() As Object
        Get
            Return Me.F_Record(DirectCast(Me.F_Record.Table, OSMTable).TypedColumns.ACWPMacchine)
        End Get

        Set(ByVal Value As Object)
            Me.F_Record(DirectCast(Me.F_Record.Table, OSMTable).TypedColumns.ACWPMacchine) = Value
        End Set
    End Property
End Class
End Class

Public Class OSMTypedRowCollection
Inherits clsDataRowCollection

Public Sub New(ByVal tprwcRecords As System.Data.DataRowCollection)
    F_Records = tprwcRecords
End Sub

Default Public ReadOnly Property Item(ByVal intIndex As Integer) As OSMTypedRow
    Get
        Return CType(Me.F_Records(intIndex), OSMTypedRow)
    End Get
End Property

Private Sub Add(ByVal Record As OSMTypedRow)
    Me.F_Records.Add(Record)
End Sub
End Class

'''<summary>
'''Representa a tabela 'Predecessore'.
'''</summary>
Public Class PredecessoreTable
    Inherits BaseDataTable


#Region "Constanti relative ai nomi delle colonne della tabella Predecessore"

    Public Const FLD_IDPREDECESSORE As String = "IDPredecessore"
    Public Const FLD_IDITEM As String = "IDItem"
    Public Const FLD_IDSUBITEM1 As String = "IDSubitem1"
    Public Const FLD_IDSUBITEM2 As String = "IDSubitem2"
    Public Const FLD_IDITEMPREDECESSORE As String = "IDItemPredecessore"
    Public Const FLD_IDSUBITEM1PREDECESSORE As String = "IDSubitem1Predecessore"
    Public Const FLD_IDSUBITEM2PREDECESSORE As String = "IDSubitem2Predecessore"
    Public Const FLD_RELAZIONE As String = "Relazione"
    Public Const FLD_RITARDO As String = "Ritardo"
    Public Const FLD_CODICE As String = "Codice"
    Public Const FLD_CODICECLIENTE As String = "CodiceCliente"
    Public Const FLD_DESCRIZIONE As String = "Descrizione"

#End Region

    '***************************************************************************
    ' Oggetto utilizzato per rendere fortemente tipizzato l'accesso
    ' alla collection di colonne relativa a questo tipo di tabella
    '***************************************************************************
    Private F_Colonne As PredecessoreTypedColumns

    Public Class PredecessoreTypedColumns
        Inherits clsDataColumns


        Public Sub New(ByVal dttbTabella As PredecessoreTable)
            F_DataTable = dttbTabella
        End Sub

#Region " Proprietà che espongono le colonne della tabella"

        Public Overridable ReadOnly Property IDPredecessore() As System.Data.DataColumn
            Get
                Return Me.F_DataTable.Columns(PredecessoreTable.FLD_IDPREDECESSORE)
            End Get

        End Property

        Public Overridable ReadOnly Property IDItem() As System.Data.DataColumn
            Get
                Return Me.F_DataTable.Columns(PredecessoreTable.FLD_IDITEM)
            End Get

        End Property

        Public Overridable ReadOnly Property IDSubitem1() As System.Data.DataColumn
            Get
                Return Me.F_DataTable.Columns(PredecessoreTable.FLD_IDSUBITEM1)
            End Get

        End Property

        Public Overridable ReadOnly Property IDSubitem2() As System.Data.DataColumn
            Get
                Return Me.F_DataTable.Columns(PredecessoreTable.FLD_IDSUBITEM2)
            End Get

        End Property

        Public Overridable ReadOnly Property IDItemPredecessore() As System.Data.DataColumn
            Get
                Return Me.F_DataTable.Columns(PredecessoreTable.FLD_IDITEMPREDECESSORE)
            End Get

        End Property

        Public Overridable ReadOnly Property IDSubitem1Predecessore() As System.Data.DataColumn
            Get
                Return Me.F_DataTable.Columns(PredecessoreTable.FLD_IDSUBITEM1PREDECESSORE)
            End Get

        End Property

        Public Overridable ReadOnly Property IDSubitem2Predecessore() As System.Data.DataColumn
            Get
                Return Me.F_DataTable.Columns(PredecessoreTable.FLD_IDSUBITEM2PREDECESSORE)
            End Get

        End Property

        Public Overridable ReadOnly Property Relazione() As System.Data.DataColumn
            Get
                Return Me.F_DataTable.Columns(PredecessoreTable.FLD_RELAZIONE)
            End Get

        End Property

        Public Overridable ReadOnly Property Ritardo() As System.Data.DataColumn
            Get
                Return Me.F_DataTable.Columns(PredecessoreTable.FLD_RITARDO)
            End Get

        End Property

        Public Overridable ReadOnly Property Codice() As System.Data.DataColumn
            Get
                Return Me.F_DataTable.Columns(PredecessoreTable.FLD_CODICE)
            End Get

        End Property

        Public Overridable ReadOnly Property CodiceCliente() As System.Data.DataColumn
            Get
                Return Me.F_DataTable.Columns(PredecessoreTable.FLD_CODICECLIENTE)
            End Get

        End Property

        Public Overridable ReadOnly Property Descrizione() As System.Data.DataColumn
            Get
                Return Me.F_DataTable.Columns(PredecessoreTable.FLD_DESCRIZIONE)
            End Get

        End Property

#End Region

    End Class

    '***************************************************************************
    ' Crea le colonne utilizzate per definire la tabella sul database
    '***************************************************************************
    Public Sub New()
        Me.F_Colonne = New PredecessoreTypedColumns(Me)
    End Sub

    '***************************************************************************
    '
    '***************************************************************************
    Public Overridable ReadOnly Property TypedColumns() As PredecessoreTypedColumns
        Get
            Return F_Colonne
        End Get
    End Property

    '***************************************************************************
    '
    '***************************************************************************
    Public Overridable ReadOnly Property TypedRows() As PredecessoreTypedRowCollection
        Get
            Return Me.F_Records
        End Get
    End Property

    '***************************************************************************
    ' SCHEMA: creazioni delle colonne utilizzate per definire la talebbe sul database
    '***************************************************************************
    Protected Overrides Sub CreaColonne()
        'Create Columns

        dtclmnCreaColonna(FLD_IDPREDECESSORE, GetType(System.Int32), True, True)
        dtclmnCreaColonna(FLD_IDITEM, GetType(System.Int32), True, False)
        dtclmnCreaColonna(FLD_IDSUBITEM1, GetType(System.Int32), True, False)
        dtclmnCreaColonna(FLD_IDSUBITEM2, GetType(System.Int32), True, False)
        dtclmnCreaColonna(FLD_IDITEMPREDECESSORE, GetType(System.Int32), True, False)
        dtclmnCreaColonna(FLD_IDSUBITEM1PREDECESSORE, GetType(System.Int32), True, False)
        dtclmnCreaColonna(FLD_IDSUBITEM2PREDECESSORE, GetType(System.Int32), True, False)
        dtclmnCreaColonna(FLD_RELAZIONE, GetType(System.Int32), True, False)
        dtclmnCreaColonna(FLD_RITARDO, GetType(System.Int32), True, False)
        dtclmnCreaColonna(FLD_CODICE, GetType(System.String), True, False, 0, 1, DBNull.Value, 20)
        dtclmnCreaColonna(FLD_CODICECLIENTE, GetType(System.String), True, False, 0, 1, DBNull.Value, 20)
        dtclmnCreaColonna(FLD_DESCRIZIONE, GetType(System.String), True, False, 0, 1, DBNull.Value, 255)
    End Sub

    '***************************************************************************
    ' SCHEMA: creazioni delle chiavi primarie utilizzate per definire la tabella sul database
    '***************************************************************************
    Protected Overrides Sub CreaChiaviPrimarie()
        Me.AggiungiColonnaAChiavePrimaria(PredecessoreTable.FLD_IDPREDECESSORE)
    End Sub

    '***************************************************************************
    ' SCHEMA: creazioni delle oggetti correlati alla tabella 
    ' (i riferimenti saranno utilizzati dai metodi CreaRiferimenti e SettaggioOggetti)
    '***************************************************************************
    Protected Overrides Sub CreaOggetti()
        F_Records = New PredecessoreTypedRowCollection(Me.Rows)
    End Sub

    '***************************************************************************
    ' SCHEMA: restituisce un nuovo record inizializzato con lo schema della tabella  
    '***************************************************************************
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As Global.System.Data.DataRow
        Return New PredecessoreTypedRow(builder)
    End Function

    '***************************************************************************
    ' SCHEMA: restituisce l'oggetto System.Type noto alla tabella (fortemente tipizzato)
    '***************************************************************************
    Protected Overrides Function GetRowType() As Global.System.Type
        Return GetType(PredecessoreTypedRow)
    End Function

End Class
