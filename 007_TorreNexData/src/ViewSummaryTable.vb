' Builds a typed DataTable that holds one summary record per project, made of identification text,
' a logo image, milestone dates, budget and standard-hours factors, and a block of Double
' indicators. The string constants name every column. CreaColonne creates the columns from them,
' the nested ViewSummaryTypedColumns class looks columns up by the same names, and
' FindByIDProgetto searches on the IDProgetto column. CreaOggetti wraps the table's Rows in a
' ViewSummaryTypedRowCollection that TypedRows returns, while NewRowFromBuilder and GetRowType
' make the table produce ViewSummaryTypedRow objects. Nothing in this class calls the Crea
' overrides, so BaseDataTable controls when they run.
Imports System.Data
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports Framework.Data


Public Class ViewSummaryTable
    Inherits BaseDataTable

    ''' <summary>
    ''' Each constant is the exact column name used when the column is created, when
    ''' ViewSummaryTypedColumns looks it up and when FindByIDProgetto searches. Changing a value
    ''' therefore renames the column at every one of those points at once.
    ''' </summary>
    Public Const FLD_IDPROGETTO As String = "IDProgetto"
    Public Const FLD_MODELLOBASE As String = "ModelloBase"
    Public Const FLD_CODICECOMMESSA As String = "CodiceCommessa"
    Public Const FLD_INTESTAZIONE As String = "Intestazione"
    Public Const FLD_DESCRIZIONEPROGETTO As String = "DescrizioneProgetto"
    Public Const FLD_LOGO As String = "Logo"
    Public Const FLD_LUOGO As String = "Luogo"
    Public Const FLD_REDATTORE As String = "Redattore"
    Public Const FLD_CANTIERE As String = "Cantiere"
    Public Const FLD_AGGIORNATOIL As String = "AggiornatoIl"
    Public Const FLD_APPROVAZIONEBUDGET As String = "ApprovazioneBudget"
    Public Const FLD_INDICIZZAZIONEBUDGET As String = "IndicizzazioneBudget"
    Public Const FLD_CONCESSIONEEDILIZIA As String = "ConcessioneEdilizia"
    Public Const FLD_INIZIOLAVORI As String = "InizioLavori"
    Public Const FLD_AGIBILITA As String = "Agibilita"
    Public Const FLD_CONSEGNA As String = "Consegna"
    Public Const FLD_KCALCOLOORESTANDARD As String = "KCalcoloOreStandard"
    Public Const FLD_MODCALCOLOORESTANDARD As String = "ModCalcoloOreStandard"
    Public Const FLD_CUMODCALCOLOORESTANDARD As String = "CUModCalcoloOreStandard"
    Public Const FLD_MODIFICAMACROATTIVITA As String = "ModificaMacroAttivita"
    Public Const FLD_DATACONTROLLO As String = "DataControllo"
    Public Const FLD_OSB As String = "OSB"
    Public Const FLD_OSM As String = "OSM"
    Public Const FLD_PERCENTUALEFISICA As String = "PercentualeFisica"
    Public Const FLD_BCWS As String = "BCWS"
    Public Const FLD_BCWP As String = "BCWP"
    Public Const FLD_SPI As String = "SPI"
    Public Const FLD_ACWP As String = "ACWP"
    Public Const FLD_CPI As String = "CPI"
    Public Const FLD_PERCENTOE As String = "PercentoE"
    Public Const FLD_PERCENTOF As String = "PercentoF"

    ''' <summary>
    ''' Calls dtclmnCreaColonna once per constant, in the order the constants are declared. Each
    ''' column type is passed as a Type resolved from its full name.
    ''' </summary>
    Protected Overrides Sub CreaColonne()
        ' Type.GetType resolves a type from its name string. A misspelled name would give Nothing
        ' here instead of raising an error. IDProgetto is the only column passed False, True as
        ' its third and fourth arguments; every other column gets True, False.
        dtclmnCreaColonna(FLD_IDPROGETTO, Type.GetType("System.Int32"), False, True, 0, 1, DBNull.Value)
        dtclmnCreaColonna(FLD_MODELLOBASE, Type.GetType("System.Boolean"), True, False, 0, 1, DBNull.Value)
        ' The string columns are the only ones given a trailing argument of 50. The non-string
        ' columns stop at the DBNull.Value default or skip this position.
        dtclmnCreaColonna(FLD_CODICECOMMESSA, Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 50)
        dtclmnCreaColonna(FLD_INTESTAZIONE, Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 50)
        dtclmnCreaColonna(FLD_DESCRIZIONEPROGETTO, Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 50)
        ' The name System.Byte[] resolves to the byte-array type, so Logo stores a binary value
        ' rather than text.
        dtclmnCreaColonna(FLD_LOGO, Type.GetType("System.Byte[]"), True, False, 0, 1, DBNull.Value)
        dtclmnCreaColonna(FLD_LUOGO, Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 50)
        dtclmnCreaColonna(FLD_REDATTORE, Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 50)
        dtclmnCreaColonna(FLD_CANTIERE, Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 50)
        dtclmnCreaColonna(FLD_AGGIORNATOIL, Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value)
        dtclmnCreaColonna(FLD_APPROVAZIONEBUDGET, Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value)
        dtclmnCreaColonna(FLD_INDICIZZAZIONEBUDGET, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value)
        dtclmnCreaColonna(FLD_CONCESSIONEEDILIZIA, Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value)
        dtclmnCreaColonna(FLD_INIZIOLAVORI, Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value)
        dtclmnCreaColonna(FLD_AGIBILITA, Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value)
        dtclmnCreaColonna(FLD_CONSEGNA, Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value)
        dtclmnCreaColonna(FLD_KCALCOLOORESTANDARD, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value)
        dtclmnCreaColonna(FLD_MODCALCOLOORESTANDARD, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value)
        dtclmnCreaColonna(FLD_CUMODCALCOLOORESTANDARD, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value)
        dtclmnCreaColonna(FLD_MODIFICAMACROATTIVITA, Type.GetType("System.Boolean"), True, False, 0, 1, DBNull.Value)
        dtclmnCreaColonna(FLD_DATACONTROLLO, Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value)
        ' From OSB onward the calls leave the eighth argument out and pass True as the ninth. The
        ' earlier Double columns, such as IndicizzazioneBudget and KCalcoloOreStandard, do not
        ' pass this argument.
        dtclmnCreaColonna(FLD_OSB, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, , True)
        dtclmnCreaColonna(FLD_OSM, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, , True)
        dtclmnCreaColonna(FLD_PERCENTUALEFISICA, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, , True)
        dtclmnCreaColonna(FLD_BCWS, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, , True)
        ' BCWP is the only column in the indicator block called without the trailing True. It is
        ' therefore created the same way as the earlier Double columns, unlike its neighbours BCWS
        ' and SPI.
        dtclmnCreaColonna(FLD_BCWP, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value)
        dtclmnCreaColonna(FLD_SPI, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, , True)
        dtclmnCreaColonna(FLD_ACWP, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, , True)
        dtclmnCreaColonna(FLD_CPI, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, , True)
        dtclmnCreaColonna(FLD_PERCENTOE, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, , True)
        dtclmnCreaColonna(FLD_PERCENTOF, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, , True)
    End Sub

    ''' <summary>
    ''' Declares no primary key for this table, so nothing in this class marks IDProgetto or any
    ''' other column as a key.
    ''' </summary>
    Protected Overrides Sub CreaChiaviPrimarie()

    End Sub

    ''' <summary>
    ''' Stores in F_Records a ViewSummaryTypedRowCollection built over this table's Rows. TypedRows
    ''' casts F_Records back to exactly this type, so the two must be changed together.
    ''' </summary>
    Protected Overrides Sub CreaOggetti()
        F_Records = New ViewSummaryTypedRowCollection(Me.Rows)
    End Sub

    ''' <summary>
    ''' Exposes one DataColumn property per constant. No column is cached: each getter looks its
    ''' column up by name on every call, through the table held in F_DataTable.
    ''' </summary>
    Public Class ViewSummaryTypedColumns
        Inherits Framework.Data.clsDataColumns

        ''' <summary>
        ''' Keeps the owning table in the base field F_DataTable. Every property below casts that
        ''' field back to DataTable before reading Columns.
        ''' </summary>
        Public Sub New(ByVal dttbTabella As ViewSummaryTable)
            F_DataTable = dttbTabella
        End Sub
        Public Overridable ReadOnly Property IDProgetto() As DataColumn
            Get
                ' CType only changes the static type seen by the compiler. The
                ' DataColumnCollection name indexer returns Nothing when no column matches, and it
                ' falls back to a case-insensitive match when no exact one exists.
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_IDPROGETTO)
            End Get
        End Property
        Public Overridable ReadOnly Property ModelloBase() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_MODELLOBASE)
            End Get
        End Property
        Public Overridable ReadOnly Property CodiceCommessa() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_CODICECOMMESSA)
            End Get
        End Property
        Public Overridable ReadOnly Property Intestazione() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_INTESTAZIONE)
            End Get
        End Property
        Public Overridable ReadOnly Property DescrizioneProgetto() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_DESCRIZIONEPROGETTO)
            End Get
        End Property
        Public Overridable ReadOnly Property Logo() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_LOGO)
            End Get
        End Property
        Public Overridable ReadOnly Property Luogo() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_LUOGO)
            End Get
        End Property
        Public Overridable ReadOnly Property Redattore() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_REDATTORE)
            End Get
        End Property
        Public Overridable ReadOnly Property Cantiere() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_CANTIERE)
            End Get
        End Property
        Public Overridable ReadOnly Property AggiornatoIl() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_AGGIORNATOIL)
            End Get
        End Property
        Public Overridable ReadOnly Property ApprovazioneBudget() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_APPROVAZIONEBUDGET)
            End Get
        End Property
        Public Overridable ReadOnly Property IndicizzazioneBudget() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_INDICIZZAZIONEBUDGET)
            End Get
        End Property
        Public Overridable ReadOnly Property ConcessioneEdilizia() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_CONCESSIONEEDILIZIA)
            End Get
        End Property
        Public Overridable ReadOnly Property InizioLavori() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_INIZIOLAVORI)
            End Get
        End Property
        Public Overridable ReadOnly Property Agibilita() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_AGIBILITA)
            End Get
        End Property
        Public Overridable ReadOnly Property Consegna() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_CONSEGNA)
            End Get
        End Property
        Public Overridable ReadOnly Property KCalcoloOreStandard() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_KCALCOLOORESTANDARD)
            End Get
        End Property
        Public Overridable ReadOnly Property ModCalcoloOreStandard() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_MODCALCOLOORESTANDARD)
            End Get
        End Property
        Public Overridable ReadOnly Property CUModCalcoloOreStandard() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_CUMODCALCOLOORESTANDARD)
            End Get
        End Property
        Public Overridable ReadOnly Property ModificaMacroAttivita() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_MODIFICAMACROATTIVITA)
            End Get
        End Property
        Public Overridable ReadOnly Property DataControllo() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_DATACONTROLLO)
            End Get
        End Property
        ''' <summary>
        ''' OSB through PercentoF are the Double columns created in the final block of CreaColonne.
        ''' Their lookups work the same way as the earlier properties.
        ''' </summary>
        Public Overridable ReadOnly Property OSB() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_OSB)
            End Get
        End Property
        Public Overridable ReadOnly Property OSM() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_OSM)
            End Get
        End Property
        Public Overridable ReadOnly Property PercentualeFisica() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_PERCENTUALEFISICA)
            End Get
        End Property
        Public Overridable ReadOnly Property BCWS() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_BCWS)
            End Get
        End Property
        Public Overridable ReadOnly Property BCWP() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_BCWP)
            End Get
        End Property
        Public Overridable ReadOnly Property SPI() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_SPI)
            End Get
        End Property
        Public Overridable ReadOnly Property ACWP() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_ACWP)
            End Get
        End Property
        Public Overridable ReadOnly Property CPI() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_CPI)
            End Get
        End Property
        Public Overridable ReadOnly Property PercentoE() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_PERCENTOE)
            End Get
        End Property
        ''' <summary>
        ''' Like every property in this class, this returns Nothing if the table holds no column
        ''' named by FLD_PERCENTOF at the moment of the call.
        ''' </summary>
        Public Overridable ReadOnly Property PercentoF() As DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_PERCENTOF)
            End Get
        End Property
    End Class
    ''' <summary>
    ''' Initialized with Me as part of construction. VB runs field initializers only after the base
    ''' constructor returns, so any code reached from the BaseDataTable constructor that reads
    ''' TypedColumns would get Nothing.
    ''' </summary>
    Private F_Colonne As New ViewSummaryTypedColumns(Me)

    ''' <summary>
    ''' Returns the same ViewSummaryTypedColumns instance on every call, created once per table by
    ''' the field initializer.
    ''' </summary>
    Public Overridable ReadOnly Property TypedColumns() As ViewSummaryTypedColumns
        Get
            Return F_Colonne
        End Get
    End Property
    ''' <summary>
    ''' Casts F_Records, which CreaOggetti sets. If F_Records holds some other collection type,
    ''' CType throws InvalidCastException; if it is still Nothing, the property returns Nothing.
    ''' </summary>
    Public Overridable ReadOnly Property TypedRows() As ViewSummaryTypedRowCollection
        Get
            Return CType(F_Records, ViewSummaryTypedRowCollection)
        End Get
    End Property

    ''' <summary>
    ''' DataTable calls this whenever it builds a row, for example through NewRow. As a result,
    ''' every row this table creates is a ViewSummaryTypedRow, and casts to that type from Rows or
    ''' FindById succeed.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New ViewSummaryTypedRow(builder)
    End Function
    ''' <summary>
    ''' Tells DataTable which row class to use when it allocates typed row arrays. It must name the
    ''' same class that NewRowFromBuilder constructs, or the arrays and the rows would disagree.
    ''' </summary>
    Protected Overrides Function GetRowType() As System.Type
        Return GetType(ViewSummaryTypedRow)
    End Function

    ''' <summary>
    ''' Passes the IDProgetto column name and the given value to FindById, then casts the result. If
    ''' FindById returns Nothing, the cast returns Nothing as well, so callers must check for it
    ''' before reading fields.
    ''' </summary>
    Public Overridable Function FindByIDProgetto(ByVal IDProgetto As Integer) As ViewSummaryTypedRow
        Return CType(FindById(FLD_IDPROGETTO, IDProgetto), ViewSummaryTypedRow)
    End Function
End Class
