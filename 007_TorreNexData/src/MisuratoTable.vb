' Defines a DataTable subclass keyed by IDMisurato, built on BaseDataTable. The class constants
' name every column. CreaColonne registers each column with its .NET type, CreaChiaviPrimarie
' picks the key, and CreaOggetti wraps Rows in a MisuratoTypedRowCollection that TypedRows
' exposes. Rows are built as MisuratoTypedRow through NewRowFromBuilder, and the nested
' MisuratoTypedColumns finds each DataColumn again by the same constants. Those constants are the
' only link between definition and lookup, so a renamed column must keep both sides on one
' constant.
Imports Framework.Data
Public Class MisuratoTable
    Inherits BaseDataTable

    ''' <summary>
    ''' Identifier columns, created as System.Int32; only IDMisurato is made the primary key, and no
    ''' relation on IDCertificato or IDOrdine is declared here.
    ''' </summary>
    Public Const FLD_IDMISURATO As String = "IDMisurato"
    Public Const FLD_IDCERTIFICATO As String = "IDCertificato"
    Public Const FLD_IDORDINE As String = "IDOrdine"

    ''' <summary>
    ''' Amount columns, all created as System.Double in CreaColonne.
    ''' </summary>
    Public Const FLD_SALPRECEDENTE As String = "SALPrecedente"
    Public Const FLD_RITACCPRECEDENTE As String = "RitAccPrecedente"
    Public Const FLD_SALATTUALE As String = "SALAttuale"
    Public Const FLD_RITGARANZIA As String = "RitGaranzia"
    Public Const FLD_RITACCATTUALE As String = "RitAccAttuale"
    Public Const FLD_DEPREZZAMENTO As String = "Deprezzamento"
    Public Const FLD_VALOREORDINE As String = "ValoreOrdine"
    Public Const FLD_VALOREVARIANTE As String = "ValoreVariante"
    Public Const FLD_VALORESCORPORO As String = "ValoreScorporo"

    ''' <summary>
    ''' Text columns, created as System.String with their own eighth argument in CreaColonne.
    ''' </summary>
    Public Const FLD_DESCRIZIONEITEM As String = "DescrizioneItem"
    Public Const FLD_DESCRIZIONESUBITEM1 As String = "DescrizioneSubitem1"
    Public Const FLD_DESCRIZIONESUBITEM2 As String = "DescrizioneSubitem2"


    ''' <summary>
    ''' Accessor object bound to this table, assigned once in the constructor.
    ''' </summary>
    Private F_Colonne As MisuratoTypedColumns
    ''' <summary>
    ''' MyBase.New runs before F_Colonne is assigned, so any overridable member reached from the
    ''' base constructor sees TypedColumns as Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.new()
        F_Colonne = New MisuratoTypedColumns(Me)
    End Sub

    ''' <summary>
    ''' Returns the same accessor instance for the whole life of the table.
    ''' </summary>
    Public Overridable ReadOnly Property TypedColumns As MisuratoTypedColumns
        Get
            Return Me.F_Colonne
        End Get
    End Property
    ''' <summary>
    ''' F_Records is set by CreaOggetti; CType gives Nothing while it is still unset and throws
    ''' InvalidCastException if it holds another collection type.
    ''' </summary>
    Public Overridable ReadOnly Property TypedRows() As MisuratoTypedRowCollection
        Get
            Return CType(Me.F_Records, MisuratoTypedRowCollection)
        End Get
    End Property
    Protected Overrides Sub CreaColonne()
        ' IDMisurato differs from every other column only in its fourth argument being True; all
        ' integer and double columns otherwise pass the same arguments, with -1 as the eighth.
        Me.dtclmnCreaColonna(FLD_IDMISURATO, Type.GetType("System.Int32"), True, True, 0, 1, DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_IDCERTIFICATO, Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_IDORDINE, Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value, -1, False, False)

        ' Type.GetType resolves these short System names because they live in the core library, so
        ' no assembly qualifier is needed.
        Me.dtclmnCreaColonna(FLD_SALPRECEDENTE, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_RITACCPRECEDENTE, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_SALATTUALE, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_RITGARANZIA, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_RITACCATTUALE, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_DEPREZZAMENTO, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
        'colonna di supporto per progetti
        Me.dtclmnCreaColonna(FLD_VALOREORDINE, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
        ' Created exactly like the amount columns above, as Double with the same argument list.
        Me.dtclmnCreaColonna(FLD_VALOREVARIANTE, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_VALORESCORPORO, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)

        ' The string columns pass 255 or 50 as the eighth argument where the numeric columns pass
        ' -1: 255 for DescrizioneItem and 50 for both subitem columns.
        Me.dtclmnCreaColonna(FLD_DESCRIZIONEITEM, Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 255, False, False)
        Me.dtclmnCreaColonna(FLD_DESCRIZIONESUBITEM1, Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 50, False, False)
        Me.dtclmnCreaColonna(FLD_DESCRIZIONESUBITEM2, Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 50, False, False)
    End Sub

    ''' <summary>
    ''' The name passed here must match a column added in CreaColonne, or the key cannot refer to an
    ''' existing column.
    ''' </summary>
    Protected Overrides Sub CreaChiaviPrimarie()
        Me.AggiungiColonnaAChiavePrimaria(FLD_IDMISURATO)
    End Sub

    ''' <summary>
    ''' Wraps the table's live Rows collection; TypedRows depends on this being the object held in
    ''' F_Records.
    ''' </summary>
    Protected Overrides Sub CreaOggetti()
        Me.F_Records = New MisuratoTypedRowCollection(Me.Rows)
    End Sub

    ''' <summary>
    ''' DataTable calls this whenever it builds a row, so rows from NewRow come back as
    ''' MisuratoTypedRow rather than plain DataRow.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        Return New MisuratoTypedRow(builder)
    End Function

    ''' <summary>
    ''' Without an assembly qualifier, Type.GetType searches only this assembly and the core
    ''' library, and returns Nothing unless the namespace and class name match MisuratoTypedRow
    ''' exactly.
    ''' </summary>
    Protected Overrides Function GetRowType() As System.Type
        Return Type.GetType("TorreNex.Data.MisuratoTypedRow")
    End Function

    ''' <summary>
    ''' Named DataColumn accessors over a MisuratoTable; each property resolves its column by name
    ''' on every call instead of caching it.
    ''' </summary>
    Public Class MisuratoTypedColumns
        Inherits clsDataColumns
        ''' <summary>
        ''' Stores the owning table in F_DataTable, which every property casts back to DataTable for
        ''' its lookup.
        ''' </summary>
        Public Sub New(dttbTabella As MisuratoTable)
            Me.F_DataTable = dttbTabella
        End Sub
        ''' <summary>
        ''' Columns.Item by name returns Nothing when no such column exists, so these properties
        ''' give Nothing if read before CreaColonne has run.
        ''' </summary>
        Public Overridable ReadOnly Property IDMisurato() As System.Data.DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns.Item(MisuratoTable.FLD_IDMISURATO)
            End Get
        End Property
        Public Overridable ReadOnly Property IDCertificato() As System.Data.DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns.Item(MisuratoTable.FLD_IDCERTIFICATO)
            End Get
        End Property
        Public Overridable ReadOnly Property IDOrdine() As System.Data.DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns.Item(MisuratoTable.FLD_IDORDINE)
            End Get
        End Property

        ''' <summary>
        ''' Each amount accessor returns the column created as System.Double for the same constant.
        ''' </summary>
        Public Overridable ReadOnly Property SALPrecedente() As System.Data.DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns.Item(MisuratoTable.FLD_SALPRECEDENTE)
            End Get
        End Property
        Public Overridable ReadOnly Property RitAccPrecedente() As System.Data.DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns.Item(MisuratoTable.FLD_RITACCPRECEDENTE)
            End Get
        End Property
        Public Overridable ReadOnly Property SALAttuale() As System.Data.DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns.Item(MisuratoTable.FLD_SALATTUALE)
            End Get
        End Property
        Public Overridable ReadOnly Property RitGaranzia() As System.Data.DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns.Item(MisuratoTable.FLD_RITGARANZIA)
            End Get
        End Property
        Public Overridable ReadOnly Property RitAccAttuale() As System.Data.DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns.Item(MisuratoTable.FLD_RITACCATTUALE)
            End Get
        End Property
        Public Overridable ReadOnly Property Deprezzamento() As System.Data.DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns.Item(MisuratoTable.FLD_DEPREZZAMENTO)
            End Get
        End Property
        'colonna di supporto per progetti
        Public Overridable ReadOnly Property ValoreOrdine() As System.Data.DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns.Item(MisuratoTable.FLD_VALOREORDINE)
            End Get
        End Property
        Public Overridable ReadOnly Property ValoreVariante() As System.Data.DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns.Item(MisuratoTable.FLD_VALOREVARIANTE)
            End Get
        End Property
        Public Overridable ReadOnly Property ValoreScorporo() As System.Data.DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns.Item(MisuratoTable.FLD_VALORESCORPORO)
            End Get
        End Property
        ''' <summary>
        ''' Returns the String column created with 255 as its eighth argument.
        ''' </summary>
        Public Overridable ReadOnly Property DescrizioneItem() As System.Data.DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns.Item(MisuratoTable.FLD_DESCRIZIONEITEM)
            End Get
        End Property
        Public Overridable ReadOnly Property DescrizioneSubitem1() As System.Data.DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns.Item(MisuratoTable.FLD_DESCRIZIONESUBITEM1)
            End Get
        End Property
        ''' <summary>
        ''' Like the other accessors, this returns the table's own DataColumn object, so setting a
        ''' property on it changes the column in the table.
        ''' </summary>
        Public Overridable ReadOnly Property DescrizioneSubitem2() As System.Data.DataColumn
            Get
                Return CType(Me.F_DataTable, DataTable).Columns.Item(MisuratoTable.FLD_DESCRIZIONESUBITEM2)
            End Get
        End Property


    End Class
End Class
