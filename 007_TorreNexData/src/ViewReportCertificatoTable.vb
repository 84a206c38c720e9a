' Defines a typed data table with 36 columns, each named by one of its FLD_ string constants.
' CreaColonne builds the columns from those constants, and the nested
' ViewReportCertificatoTypedColumns class looks each column up again by the same constant, so the
' constants are the only link between the schema and its accessors. The row hooks make each row a
' ViewReportCertificatoTypedRow, and CreaOggetti wraps Rows in a
' ViewReportCertificatoTypedRowCollection that TypedRows later casts back out of F_Records. No
' primary key is declared, because CreaChiaviPrimarie is left empty.
Imports Framework.Data

''' <summary>
''' Represents the strongly named DataTable class.
''' </summary>
Public Class ViewReportCertificatoTable
    Inherits BaseDataTable


    ''' <summary>
    ''' The base constructor runs first, and the column accessor object is attached afterwards. The
    ''' accessor object holds only a reference to this table and looks columns up on demand, so it
    ''' does not need the columns to exist yet.
    ''' </summary>
    Public Sub New()
        MyBase.New
        F_Colonne = New ViewReportCertificatoTypedColumns(Me)
    End Sub
    ''' <summary>
    ''' These constants are the column names. CreaColonne uses them to create the columns, and the
    ''' typed accessors use them to find the columns again, so changing one value renames the column
    ''' for both sides at once. Their casing varies, for example "somSALPrecedente" and
    ''' "IDprogetto", and the values stay as written even though the matching property names are
    ''' cased differently.
    ''' </summary>
    Public Const FLD_IDCERTIFICATO As String = "IDCertificato"
    Public Const FLD_INTESTAZIONE As String = "Intestazione"
    Public Const FLD_CANTIERE As String = "Cantiere"
    Public Const FLD_NUMEROORDINE As String = "NumeroOrdine"
    Public Const FLD_DATAORDINE As String = "DataOrdine"
    Public Const FLD_FORNITORE As String = "Fornitore"
    Public Const FLD_MESIPAGAMENTO As String = "MesiPagamento"
    Public Const FLD_ACCONTO As String = "Acconto"
    Public Const FLD_GARANZIA As String = "Garanzia"
    Public Const FLD_TOTALEORDINE As String = "TotaleOrdine"
    Public Const FLD_CODICECOMMESSA As String = "CodiceCommessa"
    Public Const FLD_IDCP As String = "IDCP"
    Public Const FLD_SOMSALPRECEDENTE As String = "somSALPrecedente"
    Public Const FLD_SOMRITACCPRECEDENTE As String = "somRitAccPrecedente"
    Public Const FLD_PENALEPRECEDENTE As String = "PenalePrecedente"
    Public Const FLD_SOMSALATTUALE As String = "somSALAttuale"
    Public Const FLD_SOMRITGARANZIA As String = "somRitGaranzia"
    Public Const FLD_SOMRITACCATTUALE As String = "somRitAccAttuale"
    Public Const FLD_PENALEATTUALE As String = "PenaleAttuale"
    Public Const FLD_TOTATTUALE As String = "TotAttuale"
    Public Const FLD_TOTPRECEDENTE As String = "TotPrecedente"
    Public Const FLD_SOMDEPREZZAMENTO As String = "somDeprezzamento"
    Public Const FLD_DETRAZIONI As String = "Detrazioni"
    Public Const FLD_CP As String = "CP"
    Public Const FLD_CODICE As String = "Codice"
    Public Const FLD_IDPROGETTO As String = "IDprogetto"
    Public Const FLD_IDMACROORDINE As String = "IDMacroOrdine"
    Public Const FLD_DATA As String = "Data"
    Public Const FLD_PERCENTUALE As String = "Percentuale"
    Public Const FLD_CHIUSO As String = "Chiuso"
    Public Const FLD_NOTES As String = "Notes"
    Public Const FLD_DESCRIZIONE As String = "Descrizione"
    Public Const FLD_NOTECP As String = "NoteCP"
    Public Const FLD_PROGETTO As String = "Progetto"
    Public Const FLD_NOTEDETRAZIONI As String = "NoteDetrazioni"
    Public Const FLD_SVINCOLOGARANZIA As String = "SvincoloGaranzia"
    ''' <summary>
    ''' This field is assigned once in the constructor and has no setter, so TypedColumns always
    ''' returns the same accessor instance for the table's whole lifetime.
    ''' </summary>
    Private F_Colonne As ViewReportCertificatoTypedColumns

    Public Overridable ReadOnly Property TypedColumns() As ViewReportCertificatoTypedColumns
        Get
            TypedColumns = F_Colonne
        End Get
    End Property

    ''' <summary>
    ''' F_Records is cast to the typed collection that CreaOggetti stores there. If anything
    ''' replaces F_Records with an object of another type, this CType throws InvalidCastException.
    ''' If F_Records is still Nothing when the property is read, the property returns Nothing.
    ''' </summary>
    Public Overridable ReadOnly Property TypedRows() As ViewReportCertificatoTypedRowCollection
        Get
            TypedRows = CType(F_Records, ViewReportCertificatoTypedRowCollection)
        End Get
    End Property

    ''' <summary>
    ''' These are typed shortcuts to this table's DataColumn objects. Each property resolves its
    ''' column at the moment it is read rather than caching it, so the properties reflect the
    ''' table's current Columns collection.
    ''' </summary>
    Public Class ViewReportCertificatoTypedColumns
        Inherits clsDataColumns


        ''' <summary>
        ''' The table passed in becomes F_DataTable, and every property below looks its column up in
        ''' that table's Columns collection.
        ''' </summary>
        Public Sub New(ByVal dttbTabella As ViewReportCertificatoTable)
            F_DataTable = dttbTabella
        End Sub

        ''' <summary>
        ''' DataColumnCollection's string indexer returns Nothing when no column has that name, so
        ''' these getters return Nothing instead of throwing if CreaColonne has not yet created the
        ''' column or if a constant no longer matches.
        ''' </summary>
        Public Overridable ReadOnly Property IDCertificato() As DataColumn
            Get
                IDCertificato = F_DataTable.Columns(ViewReportCertificatoTable.FLD_IDCERTIFICATO)
            End Get
        End Property

        Public Overridable ReadOnly Property Intestazione() As DataColumn
            Get
                Intestazione = F_DataTable.Columns(ViewReportCertificatoTable.FLD_INTESTAZIONE)
            End Get
        End Property

        Public Overridable ReadOnly Property Cantiere() As DataColumn
            Get
                Cantiere = F_DataTable.Columns(ViewReportCertificatoTable.FLD_CANTIERE)
            End Get
        End Property

        Public Overridable ReadOnly Property NumeroOrdine() As DataColumn
            Get
                NumeroOrdine = F_DataTable.Columns(ViewReportCertificatoTable.FLD_NUMEROORDINE)
            End Get
        End Property

        Public Overridable ReadOnly Property DataOrdine() As DataColumn
            Get
                DataOrdine = F_DataTable.Columns(ViewReportCertificatoTable.FLD_DATAORDINE)
            End Get
        End Property

        Public Overridable ReadOnly Property Fornitore() As DataColumn
            Get
                Fornitore = F_DataTable.Columns(ViewReportCertificatoTable.FLD_FORNITORE)
            End Get
        End Property

        Public Overridable ReadOnly Property MesiPagamento() As DataColumn
            Get
                MesiPagamento = F_DataTable.Columns(ViewReportCertificatoTable.FLD_MESIPAGAMENTO)
            End Get
        End Property

        Public Overridable ReadOnly Property Acconto() As DataColumn
            Get
                Acconto = F_DataTable.Columns(ViewReportCertificatoTable.FLD_ACCONTO)
            End Get
        End Property

        Public Overridable ReadOnly Property Garanzia() As DataColumn
            Get
                Garanzia = F_DataTable.Columns(ViewReportCertificatoTable.FLD_GARANZIA)
            End Get
        End Property

        Public Overridable ReadOnly Property TotaleOrdine() As DataColumn
            Get
                TotaleOrdine = F_DataTable.Columns(ViewReportCertificatoTable.FLD_TOTALEORDINE)
            End Get
        End Property

        Public Overridable ReadOnly Property CodiceCommessa() As DataColumn
            Get
                CodiceCommessa = F_DataTable.Columns(ViewReportCertificatoTable.FLD_CODICECOMMESSA)
            End Get
        End Property

        Public Overridable ReadOnly Property IDCP() As DataColumn
            Get
                IDCP = F_DataTable.Columns(ViewReportCertificatoTable.FLD_IDCP)
            End Get
        End Property

        ''' <summary>
        ''' The property is called SomSALPrecedente, but it looks up the constant value
        ''' "somSALPrecedente". Name lookup in DataColumnCollection ignores case unless two columns
        ''' differ only by case, so the difference in case does not break the lookup.
        ''' </summary>
        Public Overridable ReadOnly Property SomSALPrecedente() As DataColumn
            Get
                SomSALPrecedente = F_DataTable.Columns(ViewReportCertificatoTable.FLD_SOMSALPRECEDENTE)
            End Get
        End Property

        Public Overridable ReadOnly Property SomRitAccPrecedente() As DataColumn
            Get
                SomRitAccPrecedente = F_DataTable.Columns(ViewReportCertificatoTable.FLD_SOMRITACCPRECEDENTE)
            End Get
        End Property

        Public Overridable ReadOnly Property PenalePrecedente() As DataColumn
            Get
                PenalePrecedente = F_DataTable.Columns(ViewReportCertificatoTable.FLD_PENALEPRECEDENTE)
            End Get
        End Property

        Public Overridable ReadOnly Property SomSALAttuale() As DataColumn
            Get
                SomSALAttuale = F_DataTable.Columns(ViewReportCertificatoTable.FLD_SOMSALATTUALE)
            End Get
        End Property

        Public Overridable ReadOnly Property SomRitGaranzia() As DataColumn
            Get
                SomRitGaranzia = F_DataTable.Columns(ViewReportCertificatoTable.FLD_SOMRITGARANZIA)
            End Get
        End Property

        Public Overridable ReadOnly Property SomRitAccAttuale() As DataColumn
            Get
                SomRitAccAttuale = F_DataTable.Columns(ViewReportCertificatoTable.FLD_SOMRITACCATTUALE)
            End Get
        End Property

        Public Overridable ReadOnly Property PenaleAttuale() As DataColumn
            Get
                PenaleAttuale = F_DataTable.Columns(ViewReportCertificatoTable.FLD_PENALEATTUALE)
            End Get
        End Property

        ''' <summary>
        ''' TotAttuale, TotPrecedente and CP are the three columns that CreaColonne creates with
        ''' True as the ninth argument, and no other column does. Any code that relies on how these
        ''' three behave should be checked against that argument.
        ''' </summary>
        Public Overridable ReadOnly Property TotAttuale() As DataColumn
            Get
                TotAttuale = F_DataTable.Columns(ViewReportCertificatoTable.FLD_TOTATTUALE)
            End Get
        End Property

        Public Overridable ReadOnly Property TotPrecedente() As DataColumn
            Get
                TotPrecedente = F_DataTable.Columns(ViewReportCertificatoTable.FLD_TOTPRECEDENTE)
            End Get
        End Property

        Public Overridable ReadOnly Property SomDeprezzamento() As DataColumn
            Get
                SomDeprezzamento = F_DataTable.Columns(ViewReportCertificatoTable.FLD_SOMDEPREZZAMENTO)
            End Get
        End Property

        Public Overridable ReadOnly Property Detrazioni() As DataColumn
            Get
                Detrazioni = F_DataTable.Columns(ViewReportCertificatoTable.FLD_DETRAZIONI)
            End Get
        End Property

        Public Overridable ReadOnly Property CP() As DataColumn
            Get
                CP = F_DataTable.Columns(ViewReportCertificatoTable.FLD_CP)
            End Get
        End Property

        Public Overridable ReadOnly Property Codice() As DataColumn
            Get
                Codice = F_DataTable.Columns(ViewReportCertificatoTable.FLD_CODICE)
            End Get
        End Property

        ''' <summary>
        ''' IDprogetto and IDCertificato are the only two columns that CreaColonne creates with True
        ''' as the fourth argument.
        ''' </summary>
        Public Overridable ReadOnly Property IDprogetto() As DataColumn
            Get
                IDprogetto = F_DataTable.Columns(ViewReportCertificatoTable.FLD_IDPROGETTO)
            End Get
        End Property

        Public Overridable ReadOnly Property IDMacroOrdine() As DataColumn
            Get
                IDMacroOrdine = F_DataTable.Columns(ViewReportCertificatoTable.FLD_IDMACROORDINE)
            End Get
        End Property

        Public Overridable ReadOnly Property Data() As DataColumn
            Get
                Data = F_DataTable.Columns(ViewReportCertificatoTable.FLD_DATA)
            End Get
        End Property

        Public Overridable ReadOnly Property Percentuale() As DataColumn
            Get
                Percentuale = F_DataTable.Columns(ViewReportCertificatoTable.FLD_PERCENTUALE)
            End Get
        End Property

        Public Overridable ReadOnly Property Chiuso() As DataColumn
            Get
                Chiuso = F_DataTable.Columns(ViewReportCertificatoTable.FLD_CHIUSO)
            End Get
        End Property
        ''' <summary>
        ''' Notes, Descrizione, NoteCP and NoteDetrazioni are all string columns created with 255 as
        ''' the eighth argument. Of the other string columns, Fornitore and IDCP also pass 255, and
        ''' the remaining ones pass 50.
        ''' </summary>
        Public Overridable ReadOnly Property Notes() As DataColumn
            Get
                Notes = F_DataTable.Columns(ViewReportCertificatoTable.FLD_NOTES)
            End Get
        End Property

        Public Overridable ReadOnly Property Descrizione() As DataColumn
            Get
                Descrizione = F_DataTable.Columns(ViewReportCertificatoTable.FLD_DESCRIZIONE)
            End Get
        End Property
        Public Overridable ReadOnly Property NoteCP() As DataColumn
            Get
                NoteCP = F_DataTable.Columns(ViewReportCertificatoTable.FLD_NOTECP)
            End Get
        End Property
        Public Overridable ReadOnly Property Progetto() As DataColumn
            Get
                Progetto = F_DataTable.Columns(ViewReportCertificatoTable.FLD_PROGETTO)
            End Get
        End Property
        Public Overridable ReadOnly Property NoteDetrazioni() As DataColumn
            Get
                NoteDetrazioni = F_DataTable.Columns(ViewReportCertificatoTable.FLD_NOTEDETRAZIONI)
            End Get
        End Property
        ''' <summary>
        ''' SvincoloGaranzia is the last column in the schema. Like Chiuso, it is a Boolean column.
        ''' </summary>
        Public Overridable ReadOnly Property SvincoloGaranzia() As DataColumn
            Get
                SvincoloGaranzia = F_DataTable.Columns(ViewReportCertificatoTable.FLD_SVINCOLOGARANZIA)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Crea la Struttura della tabella
    ''' </summary>
    Protected Overrides Sub CreaColonne()


        ' The columns are created in the same order as the constants are declared.
        ' System.Type.GetType resolves each of these bare "System." names because they live in the
        ' core library. For the eighth argument, the string columns pass 50 or 255, while every
        ' non-string column passes -1.
        Me.dtclmnCreaColonna(FLD_IDCERTIFICATO, System.Type.GetType("System.Int32"), True, True, 0, 1, System.DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_INTESTAZIONE, System.Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 50, False, False)
        Me.dtclmnCreaColonna(FLD_CANTIERE, System.Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 50, False, False)
        Me.dtclmnCreaColonna(FLD_NUMEROORDINE, System.Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 50, False, False)
        Me.dtclmnCreaColonna(FLD_DATAORDINE, System.Type.GetType("System.DateTime"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_FORNITORE, System.Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 255, False, False)
        ' MesiPagamento is the only Int16 column. If a value that does not fit in Int16 is stored
        ' in it, the DataRow conversion fails.
        Me.dtclmnCreaColonna(FLD_MESIPAGAMENTO, System.Type.GetType("System.Int16"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_ACCONTO, System.Type.GetType("System.Double"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_GARANZIA, System.Type.GetType("System.Int32"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_TOTALEORDINE, System.Type.GetType("System.Double"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_CODICECOMMESSA, System.Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 50, False, False)
        Me.dtclmnCreaColonna(FLD_IDCP, System.Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 255, False, False)
        Me.dtclmnCreaColonna(FLD_SOMSALPRECEDENTE, System.Type.GetType("System.Double"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_SOMRITACCPRECEDENTE, System.Type.GetType("System.Double"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_PENALEPRECEDENTE, System.Type.GetType("System.Double"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_SOMSALATTUALE, System.Type.GetType("System.Double"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_SOMRITGARANZIA, System.Type.GetType("System.Double"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_SOMRITACCATTUALE, System.Type.GetType("System.Double"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_PENALEATTUALE, System.Type.GetType("System.Double"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
        ' Here the ninth argument switches to True, unlike the neighbouring Double columns. The
        ' same happens for TotPrecedente on the next line and for CP below.
        Me.dtclmnCreaColonna(FLD_TOTATTUALE, System.Type.GetType("System.Double"), True, False, 0, 1, System.DBNull.Value, -1, True, False)
        Me.dtclmnCreaColonna(FLD_TOTPRECEDENTE, System.Type.GetType("System.Double"), True, False, 0, 1, System.DBNull.Value, -1, True, False)
        Me.dtclmnCreaColonna(FLD_SOMDEPREZZAMENTO, System.Type.GetType("System.Double"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_DETRAZIONI, System.Type.GetType("System.Double"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_CP, System.Type.GetType("System.Double"), True, False, 0, 1, System.DBNull.Value, -1, True, False)
        Me.dtclmnCreaColonna(FLD_CODICE, System.Type.GetType("System.Int32"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
        ' IDprogetto repeats the True in the fourth position that IDCertificato has. These are the
        ' only two columns created this way.
        Me.dtclmnCreaColonna(FLD_IDPROGETTO, System.Type.GetType("System.Int32"), True, True, 0, 1, System.DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_IDMACROORDINE, System.Type.GetType("System.Int32"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_DATA, System.Type.GetType("System.DateTime"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_PERCENTUALE, System.Type.GetType("System.Int32"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_CHIUSO, System.Type.GetType("System.Boolean"), True, False, 0, 1, System.DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_NOTES, System.Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 255, False, False)
        Me.dtclmnCreaColonna(FLD_DESCRIZIONE, System.Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 255, False, False)
        Me.dtclmnCreaColonna(FLD_NOTECP, System.Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 255, False, False)
        Me.dtclmnCreaColonna(FLD_PROGETTO, System.Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 50, False, False)
        Me.dtclmnCreaColonna(FLD_NOTEDETRAZIONI, System.Type.GetType("System.String"), True, False, 0, 1, System.DBNull.Value, 255, False, False)
        ' SvincoloGaranzia completes the 36 columns. Any column added here needs a matching FLD_
        ' constant and a matching typed accessor property, or the accessor side cannot reach it by
        ' name.
        Me.dtclmnCreaColonna(FLD_SVINCOLOGARANZIA, System.Type.GetType("System.Boolean"), True, False, 0, 1, System.DBNull.Value, -1, False, False)

    End Sub

    ''' <summary>
    ''' Crea le chiavi primarie
    ''' </summary>
    Protected Overrides Sub CreaChiaviPrimarie()

    End Sub

    ''' <summary>
    ''' The collection is built over the table's own Rows collection and stored in the base field
    ''' F_Records, which TypedRows casts back to ViewReportCertificatoTypedRowCollection. Storing
    ''' any other type in F_Records makes that cast fail.
    ''' </summary>
    Protected Overrides Sub CreaOggetti()
        F_Records = New ViewReportCertificatoTypedRowCollection(Rows)
    End Sub

    ''' <summary>
    ''' DataTable calls this hook whenever it builds a new row, so every row produced by NewRow or
    ''' by loading data is a ViewReportCertificatoTypedRow. This must stay consistent with the type
    ''' that GetRowType reports.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New ViewReportCertificatoTypedRow(builder)
    End Function

    ''' <summary>
    ''' GetRowType has to name the same class that NewRowFromBuilder creates. If the two disagree,
    ''' the table reports one row type but produces another.
    ''' </summary>
    Protected Overrides Function GetRowType() As System.Type
        ' Type.GetType with a bare type name searches only the calling assembly and mscorlib, and
        ' returns Nothing if the name does not match. Renaming the row class or its namespace, or
        ' building under a project root namespace that prefixes TorreNex.Data, means this string
        ' must change to the full name.
        Return System.Type.GetType("TorreNex.Data.ViewReportCertificatoTypedRow")
    End Function
End Class
