''' <summary>
''' Defines the in-memory schema for order records: twenty-three named columns, a primary key on
''' IDOrdine alone, and the hooks that make the table build OrdineTypedRow objects. The FLD_
''' constants are the single source of column names. CreaColonne uses them to create the columns,
''' and OrdineTypedColumns uses them to look the columns up again. CreaColonne, CreaChiaviPrimarie
''' and CreaOggetti override base hooks to set up the columns, the key and the typed row collection.
''' NewRowFromBuilder and GetRowType make ADO.NET produce OrdineTypedRow instances, which is what
''' lets TypedRows return rows of that type.
''' </summary>
Public Class OrdineTable
    Inherits Framework.Data.BaseDataTable
    ''' <summary>
    ''' These names are shared by CreaColonne and OrdineTypedColumns, so changing a value renames
    ''' the column in both places at once. Code elsewhere that spells out the old name as a string
    ''' would no longer match.
    ''' </summary>
    Public Const FLD_IDORDINE As String = "IDOrdine"
    Public Const FLD_IDMACROORDINE As String = "IDMacroOrdine"
    Public Const FLD_IDSUBITEM1 As String = "IDSubitem1"
    Public Const FLD_IDSUBITEM2 As String = "IDSubitem2"
    Public Const FLD_DESCRIZIONE As String = "Descrizione"
    Public Const FLD_VALOREORDINE As String = "ValoreOrdine"
    Public Const FLD_VALOREVARIANTE As String = "ValoreVariante"
    Public Const FLD_VALORESCORPORO As String = "ValoreScorporo"
    Public Const FLD_SALPRECEDENTE As String = "SALPrecedente"
    Public Const FLD_RITACCPRECEDENTE As String = "RitAccPrecedente"
    Public Const FLD_PENALEPRECEDENTE As String = "PenalePrecedente"
    Public Const FLD_MESIRITARDO As String = "MesiRitardo"
    Public Const FLD_CRITICA As String = "Critica"
    Public Const FLD_IDITEM As String = "IDItem"
    Public Const FLD_DESCRIZIONEITEM As String = "DescrizioneItem"
    Public Const FLD_DESCRIZIONESUBITEM1 As String = "DescrizioneSubitem1"
    Public Const FLD_DESCRIZIONESUBITEM2 As String = "DescrizioneSubitem2"
    Public Const FLD_DISTRIBUITO As String = "Distribuito"
    Public Const FLD_SAL As String = "SAL"
    Public Const FLD_ACCONTO As String = "Acconto"
    Public Const FLD_FORNITORE As String = "Fornitore"
    Public Const FLD_DATAORDINE As String = "DataOrdine"
    Public Const FLD_NUMEROORDINE As String = "NumeroOrdine"

    ''' <summary>
    ''' Set by a field initializer that passes Me. The wrapper only stores the table reference and
    ''' resolves each column by name when it is accessed, so it works however late the columns are
    ''' created.
    ''' </summary>
    Private F_Colonne As New OrdineTypedColumns(Me)

    ''' <summary>
    ''' Each property calls Columns(name), which returns Nothing instead of throwing when no such
    ''' column exists, for example before CreaColonne has added it.
    ''' </summary>
    Public Class OrdineTypedColumns
        Inherits Framework.Data.clsDataColumns
        Public Sub New(ByVal dttbTabella As OrdineTable)
            F_DataTable = dttbTabella
        End Sub

        ''' <summary>
        ''' Columns are looked up on every access and never cached, so a column removed and re-added
        ''' under the same name is still found.
        ''' </summary>
        Public Overridable ReadOnly Property IDOrdine() As DataColumn
            Get
                Return F_DataTable.Columns(FLD_IDORDINE)
            End Get
        End Property

        Public Overridable ReadOnly Property IDMacroOrdine() As DataColumn
            Get
                Return F_DataTable.Columns(FLD_IDMACROORDINE)
            End Get
        End Property

        Public Overridable ReadOnly Property IDSubitem1() As DataColumn
            Get
                Return F_DataTable.Columns(FLD_IDSUBITEM1)
            End Get
        End Property

        Public Overridable ReadOnly Property IDSubitem2() As DataColumn
            Get
                Return F_DataTable.Columns(FLD_IDSUBITEM2)
            End Get
        End Property

        Public Overridable ReadOnly Property Descrizione() As DataColumn
            Get
                Return F_DataTable.Columns(FLD_DESCRIZIONE)
            End Get
        End Property

        Public Overridable ReadOnly Property ValoreOrdine() As DataColumn
            Get
                Return F_DataTable.Columns(FLD_VALOREORDINE)
            End Get
        End Property

        Public Overridable ReadOnly Property ValoreVariante() As DataColumn
            Get
                Return F_DataTable.Columns(FLD_VALOREVARIANTE)
            End Get
        End Property

        Public Overridable ReadOnly Property ValoreScorporo() As DataColumn
            Get
                Return F_DataTable.Columns(FLD_VALORESCORPORO)
            End Get
        End Property

        Public Overridable ReadOnly Property SALPrecedente() As DataColumn
            Get
                Return F_DataTable.Columns(FLD_SALPRECEDENTE)
            End Get
        End Property

        Public Overridable ReadOnly Property RitAccPrecedente() As DataColumn
            Get
                Return F_DataTable.Columns(FLD_RITACCPRECEDENTE)
            End Get
        End Property

        Public Overridable ReadOnly Property PenalePrecedente() As DataColumn
            Get
                Return F_DataTable.Columns(FLD_PENALEPRECEDENTE)
            End Get
        End Property

        Public Overridable ReadOnly Property MesiRitardo() As DataColumn
            Get
                Return F_DataTable.Columns(FLD_MESIRITARDO)
            End Get
        End Property

        Public Overridable ReadOnly Property Critica() As DataColumn
            Get
                Return F_DataTable.Columns(FLD_CRITICA)
            End Get
        End Property

        Public Overridable ReadOnly Property IDItem() As DataColumn
            Get
                Return F_DataTable.Columns(FLD_IDITEM)
            End Get
        End Property

        Public Overridable ReadOnly Property DescrizioneItem() As DataColumn
            Get
                Return F_DataTable.Columns(FLD_DESCRIZIONEITEM)
            End Get
        End Property

        Public Overridable ReadOnly Property DescrizioneSubitem1() As DataColumn
            Get
                Return F_DataTable.Columns(FLD_DESCRIZIONESUBITEM1)
            End Get
        End Property

        Public Overridable ReadOnly Property DescrizioneSubitem2() As DataColumn
            Get
                Return F_DataTable.Columns(FLD_DESCRIZIONESUBITEM2)
            End Get
        End Property

        Public Overridable ReadOnly Property Distribuito() As DataColumn
            Get
                Return F_DataTable.Columns(FLD_DISTRIBUITO)
            End Get
        End Property

        Public Overridable ReadOnly Property SAL() As DataColumn
            Get
                Return F_DataTable.Columns(FLD_SAL)
            End Get
        End Property

        Public Overridable ReadOnly Property Acconto() As DataColumn
            Get
                Return F_DataTable.Columns(FLD_ACCONTO)
            End Get
        End Property

        Public Overridable ReadOnly Property Fornitore() As DataColumn
            Get
                Return F_DataTable.Columns(FLD_FORNITORE)
            End Get
        End Property

        Public Overridable ReadOnly Property DataOrdine() As DataColumn
            Get
                Return F_DataTable.Columns(FLD_DATAORDINE)
            End Get
        End Property

        Public Overridable ReadOnly Property NumeroOrdine() As DataColumn
            Get
                Return F_DataTable.Columns(FLD_NUMEROORDINE)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Returns the single OrdineTypedColumns instance held in F_Colonne, which nothing here ever
    ''' reassigns.
    ''' </summary>
    Public Overridable ReadOnly Property TypedColumns() As OrdineTypedColumns
        Get
            Return F_Colonne
        End Get
    End Property

    Public Overridable ReadOnly Property TypedRows() As OrdineTypedRowCollection
        Get
            ' F_Records is assigned in CreaOggetti, which stores an OrdineTypedRowCollection
            ' there, so the cast holds. If CreaOggetti has not yet assigned it, CType of Nothing
            ' gives Nothing.
            Return CType(F_Records, OrdineTypedRowCollection)
        End Get
    End Property

    ''' <summary>
    ''' Adds twenty-three columns, one per FLD_ constant and in the same order: Int32 for IDs and
    ''' MesiRitardo, Double for amounts, Boolean for Critica, DateTime for DataOrdine and String for
    ''' texts. The calls differ only in name, type and two other arguments. The fourth argument is
    ''' True only for IDOrdine, the key column. The eighth argument is 255 for the description
    ''' columns and Fornitore, 50 for NumeroOrdine, and -1 for every non-string column.
    ''' </summary>
    Protected Overrides Sub CreaColonne()
        dtclmnCreaColonna(FLD_IDORDINE, Type.GetType("System.Int32"), True, True, 0, 1, DBNull.Value, -1, False, False)
        ' IDMacroOrdine, IDSubitem1, IDSubitem2 and IDItem are Int32 like IDOrdine but receive
        ' False as the fourth argument, and none of them is added to the key.
        dtclmnCreaColonna(FLD_IDMACROORDINE, Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value, -1, False, False)
        dtclmnCreaColonna(FLD_IDSUBITEM1, Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value, -1, False, False)
        dtclmnCreaColonna(FLD_IDSUBITEM2, Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value, -1, False, False)
        dtclmnCreaColonna(FLD_DESCRIZIONE, Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 255, False, False)
        dtclmnCreaColonna(FLD_VALOREORDINE, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
        dtclmnCreaColonna(FLD_VALOREVARIANTE, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
        dtclmnCreaColonna(FLD_VALORESCORPORO, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
        dtclmnCreaColonna(FLD_SALPRECEDENTE, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
        dtclmnCreaColonna(FLD_RITACCPRECEDENTE, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
        dtclmnCreaColonna(FLD_PENALEPRECEDENTE, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
        dtclmnCreaColonna(FLD_MESIRITARDO, Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value, -1, False, False)
        ' Critica is the only Boolean column in the table.
        dtclmnCreaColonna(FLD_CRITICA, Type.GetType("System.Boolean"), True, False, 0, 1, DBNull.Value, -1, False, False)
        dtclmnCreaColonna(FLD_IDITEM, Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value, -1, False, False)
        dtclmnCreaColonna(FLD_DESCRIZIONEITEM, Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 255, False, False)
        dtclmnCreaColonna(FLD_DESCRIZIONESUBITEM1, Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 255, False, False)
        dtclmnCreaColonna(FLD_DESCRIZIONESUBITEM2, Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 255, False, False)
        dtclmnCreaColonna(FLD_DISTRIBUITO, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
        dtclmnCreaColonna(FLD_SAL, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
        dtclmnCreaColonna(FLD_ACCONTO, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
        dtclmnCreaColonna(FLD_FORNITORE, Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 255, False, False)
        dtclmnCreaColonna(FLD_DATAORDINE, Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value, -1, False, False)
        dtclmnCreaColonna(FLD_NUMEROORDINE, Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 50, False, False)
    End Sub

    ''' <summary>
    ''' IDOrdine is the only column added to the key, which matches the True fourth argument that
    ''' only it receives in CreaColonne.
    ''' </summary>
    Protected Overrides Sub CreaChiaviPrimarie()
        AggiungiColonnaAChiavePrimaria(FLD_IDORDINE)
    End Sub

    Protected Overrides Sub CreaOggetti()
        ' Passes in the table's own Rows collection, the one ADO.NET updates as rows are added or
        ' removed. TypedRows hands back this collection cast to its typed form.
        F_Records = New OrdineTypedRowCollection(Rows)
    End Sub

    ''' <summary>
    ''' ADO.NET calls this when the table builds a row, for example through NewRow, so each such row
    ''' is an OrdineTypedRow. Without it the rows would be plain DataRow objects, and casts to
    ''' OrdineTypedRow would fail.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New OrdineTypedRow(builder)
    End Function

    ''' <summary>
    ''' Type.GetType searches only the calling assembly and mscorlib for a name with no assembly
    ''' part, and returns Nothing if nothing matches. This string must therefore stay equal to the
    ''' full namespace and class name of OrdineTypedRow.
    ''' </summary>
    Protected Overrides Function GetRowType() As System.Type
        Return System.Type.GetType("TorreNex.Data.OrdineTypedRow")
    End Function
End Class
