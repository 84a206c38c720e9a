Imports Framework.Data

Public Class Subitem1TypedRowCollection
    Inherits clsDataRowCollection

    '''Costruttore
    Public Sub New(ByVal tprwcRecords As DataRowCollection)
        F_Records = tprwcRecords
    End Sub

    '''Restituisce l'Oggetto TypedRows in posizione Index
    Public Default ReadOnly Property Item(ByVal intIndex As Integer) As Subitem1TypedRow
        Get
            Return CType(Me.F_Records(intIndex), Subitem1TypedRow)
        End Get
    End Property

    '''Aggiunge il record Record al DataTable (del record stesso)
    Private Sub Add(ByVal Record As Subitem1TypedRow)
        Me.F_Records.Add(Record)
    End Sub
End Class

Public Class Subitem2Table
    Inherits BaseDataTable


    Private F_Colonne As Subitem2TypedColumns

    Public Const FLD_IDSUBITEM2 As String = "IDSubitem2"

    Public Const FLD_IDSUBITEM1 As String = "IDSubitem1"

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

    Public Const FLD_CODICESUBITEM1 As String = "CodiceSubitem1"

    '''Costruttore
    Public Sub New()

        MyBase.New()
        Me.F_Colonne = New Subitem2TypedColumns(Me)
    End Sub

    '''Collezione delle Colonne
    Public Overridable ReadOnly Property TypedColumns() As Subitem2TypedColumns
        Get
            Return Me.F_Colonne
        End Get
    End Property

    '''Collezione dei Record
    Public Overridable ReadOnly Property TypedRows() As Subitem2TypedRowCollection
        Get
            Return CType(Me.F_Records, Subitem2TypedRowCollection)
        End Get
    End Property

    '''Crea le colonne
    Protected Overrides Sub CreaColonne()

        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_IDSUBITEM2, System.Type.GetType("System.Int32"), False, True, 0L, 1L, DBNull.Value, -1, False, True)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_IDSUBITEM1, System.Type.GetType("System.Int32"), True, False, 0L, 1L, DBNull.Value, -1, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_CODICE, System.Type.GetType("System.String"), True, False, 0L, 1L, DBNull.Value, 20, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_CODICECLIENTE, System.Type.GetType("System.String"), True, False, 0L, 1L, DBNull.Value, 20, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_DESCRIZIONE, System.Type.GetType("System.String"), True, False, 0L, 1L, DBNull.Value, 50, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_ORDINE, System.Type.GetType("System.Int32"), True, False, 0L, 1L, DBNull.Value, -1, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_COSTOPREVISTO, System.Type.GetType("System.Double"), True, False, 0L, 1L, DBNull.Value, -1, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_COSTOIMPREVISTO, System.Type.GetType("System.Double"), True, False, 0L, 1L, DBNull.Value, -1, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_NOTEIMPREVISTO, System.Type.GetType("System.String"), True, False, 0L, 1L, DBNull.Value, 255, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_ORDINIESAURITI, System.Type.GetType("System.Boolean"), True, False, 0L, 1L, DBNull.Value, -1, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_NONORDINATO, System.Type.GetType("System.Double"), True, False, 0L, 1L, DBNull.Value, -1, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_KCALCOLOORESTANDARD, System.Type.GetType("System.Double"), True, False, 0L, 1L, DBNull.Value, -1, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_MODCALCOLOORESTANDARD, System.Type.GetType("System.Double"), True, False, 0L, 1L, DBNull.Value, -1, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_CUMODCALCOLOORESTANDARD, System.Type.GetType("System.Double"), True, False, 0L, 1L, DBNull.Value, -1, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_IDTIPOATTIVITÀ, System.Type.GetType("System.Int32"), True, False, 0L, 1L, DBNull.Value, -1, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_DATAINIZIO, System.Type.GetType("System.DateTime"), True, False, 0L, 1L, DBNull.Value, -1, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_DATAFINE, System.Type.GetType("System.DateTime"), True, False, 0L, 1L, DBNull.Value, -1, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_COLOREBARRER, System.Type.GetType("System.Byte"), True, False, 0L, 1L, DBNull.Value, -1, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_COLOREBARREG, System.Type.GetType("System.Byte"), True, False, 0L, 1L, DBNull.Value, -1, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_COLOREBARREB, System.Type.GetType("System.Byte"), True, False, 0L, 1L, DBNull.Value, -1, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_NOTES, System.Type.GetType("System.String"), True, False, 0L, 1L, DBNull.Value, 250, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_DURATA, System.Type.GetType("System.Int32"), True, False, 0L, 1L, DBNull.Value, -1, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_PERCENTUALEUTILELORDO, System.Type.GetType("System.Double"), True, False, 0L, 1L, DBNull.Value, -1, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_PERCENTUALECOSTIINDIRETTI, System.Type.GetType("System.Double"), True, False, 0L, 1L, DBNull.Value, -1, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_ORDINATO, System.Type.GetType("System.Double"), True, False, 0L, 1L, DBNull.Value, -1, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_VARIANTE, System.Type.GetType("System.Double"), True, False, 0L, 1L, DBNull.Value, -1, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_SCORPORO, System.Type.GetType("System.Double"), True, False, 0L, 1L, DBNull.Value, -1, False, False)
        'Creo le colonne
        Me.dtclmnCreaColonna(FLD_CODICEITEM, System.Type.GetType("System.String"), True, False, 0L, 1L, DBNull.Value, 20, False, False)
        Me.dtclmnCreaColonna(FLD_CODICESUBITEM1, System.Type.GetType("System.String"), True, False, 0L, 1L, DBNull.Value, 20, False, False)
    End Sub

    '''Crea le chiavi
    Protected Overrides Sub CreaChiaviPrimarie()

        AggiungiColonnaAChiavePrimaria(FLD_IDSUBITEM2)
    End Sub

    '''Instanzia le collezioni
    Protected Overrides Sub CreaOggetti()

        Me.F_Records = New Subitem2TypedRowCollection(Me.Rows)
    End Sub

    '''Crea un nuovo riferimento a Riga
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow

        Return New Subitem2TypedRow(builder)
    End Function

    '''Restituisce il tipo della riga
    Protected Overrides Function GetRowType() As System.Type

        Return System.Type.GetType("TorreNex.Data.Subitem2TypedRow")
    End Function

    '''Ricerca il record dalla chiave primaria
    Public Overridable Function FindByIDSubitem2(IDSubitem2 As Integer) As Subitem2TypedRow
        Return CType(Me.FindById(FLD_IDSUBITEM2, IDSubitem2), Subitem2TypedRow)
    End Function

    '''Collezione delle colonne
    Public Class Subitem2TypedColumns
        Inherits clsDataColumns

        '''Costruttore
        Public Sub New(dttbTabella As Subitem2Table)
            MyBase.New()
            Me.F_DataTable = dttbTabella
        End Sub

        Public Overridable ReadOnly Property IDSubitem2() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_IDSUBITEM2)
            End Get
        End Property

        Public Overridable ReadOnly Property IDSubitem1() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_IDSUBITEM1)
            End Get
        End Property

        Public Overridable ReadOnly Property Codice() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_CODICE)
            End Get
        End Property

        Public Overridable ReadOnly Property CodiceCliente() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_CODICECLIENTE)
            End Get
        End Property

        Public Overridable ReadOnly Property Descrizione() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_DESCRIZIONE)
            End Get
        End Property

        Public Overridable ReadOnly Property Ordine() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_ORDINE)
            End Get
        End Property

        Public Overridable ReadOnly Property CostoPrevisto() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_COSTOPREVISTO)
            End Get
        End Property

        Public Overridable ReadOnly Property CostoImprevisto() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_COSTOIMPREVISTO)
            End Get
        End Property

        Public Overridable ReadOnly Property NoteImprevisto() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_NOTEIMPREVISTO)
            End Get
        End Property

        Public Overridable ReadOnly Property OrdiniEsauriti() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_ORDINIESAURITI)
            End Get
        End Property

        Public Overridable ReadOnly Property NonOrdinato() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_NONORDINATO)
            End Get
        End Property

        Public Overridable ReadOnly Property KCalcoloOreStandard() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_KCALCOLOORESTANDARD)
            End Get
        End Property

        Public Overridable ReadOnly Property ModCalcoloOreStandard() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_MODCALCOLOORESTANDARD)
            End Get
        End Property

        Public Overridable ReadOnly Property CUModCalcoloOreStandard() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_CUMODCALCOLOORESTANDARD)
            End Get
        End Property

        Public Overridable ReadOnly Property IDTipoAttività() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_IDTIPOATTIVITÀ)
            End Get
        End Property

        Public Overridable ReadOnly Property DataInizio() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_DATAINIZIO)
            End Get
        End Property

        Public Overridable ReadOnly Property DataFine() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_DATAFINE)
            End Get
        End Property

        Public Overridable ReadOnly Property ColoreBarreR() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_COLOREBARRER)
            End Get
        End Property

        Public Overridable ReadOnly Property ColoreBarreG() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_COLOREBARREG)
            End Get
        End Property

        Public Overridable ReadOnly Property ColoreBarreB() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_COLOREBARREB)
            End Get
        End Property

        Public Overridable ReadOnly Property Notes() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_NOTES)
            End Get
        End Property

        Public Overridable ReadOnly Property Durata() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_DURATA)
            End Get
        End Property

        Public Overridable ReadOnly Property PercentualeUtileLordo() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_PERCENTUALEUTILELORDO)
            End Get
        End Property

        Public Overridable ReadOnly Property PercentualeCostiIndiretti() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_PERCENTUALECOSTIINDIRETTI)
            End Get
        End Property

        Public Overridable ReadOnly Property Ordinato() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_ORDINATO)
            End Get
        End Property

        Public Overridable ReadOnly Property Variante() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_VARIANTE)
            End Get
        End Property

        Public Overridable ReadOnly Property Scorporo() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_SCORPORO)
            End Get
        End Property

        Public Overridable ReadOnly Property CodiceItem() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_CODICEITEM)
            End Get
        End Property

        Public Overridable ReadOnly Property CodiceSubitem1() As DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns(Subitem2Table.FLD_CODICESUBITEM1)
            End Get
        End Property
    End Class


End Class
