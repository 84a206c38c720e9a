''' <summary>
''' Defines the table of SIL credit records as five columns named by the FLD_ constants, with
''' IDSILCredito as primary key. The Crea... overrides are hooks invoked from outside this class:
''' CreaColonne adds the columns, CreaChiaviPrimarie marks the key by the same constant, and
''' CreaOggetti wraps Rows in a SILCreditoTypedRowCollection. NewRowFromBuilder makes every new row
''' a SILCreditoTypedRow. TypedColumns returns a nested helper that looks each column up by name on
''' every call, and FindByIDSILCredito finds a row by its key value.
''' </summary>
Public Class SILCreditoTable
    Inherits Framework.Data.BaseDataTable

#Region " Definizione campi "

    ''' <summary>
    ''' Column names shared by CreaColonne, the key setup, FindByIDSILCredito and
    ''' SILCreditoTypedColumns; changing one string renames the column in all of them, while the
    ''' same-named constants in SILTable are separate and unaffected.
    ''' </summary>
    Public Const FLD_IDSILCREDITO As String = "IDSILCredito"
    Public Const FLD_DATA As String = "Data"
    Public Const FLD_IDSUBITEM1 As String = "IDSubitem1"
    Public Const FLD_IDSUBITEM2 As String = "IDSubitem2"
    Public Const FLD_VALORE As String = "Valore"

#End Region

#Region " Indicizzatore Colonne "

    'Dichiaro la classe dell'indicizzatore.
    Private F_Colonne As SILCreditoTypedColumns

    ''' <summary>
    ''' F_Colonne is set only after MyBase.New returns, so TypedColumns is still Nothing for any
    ''' code the base constructor runs.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        F_Colonne = New SILCreditoTypedColumns(Me)
    End Sub

    'Dichiaro la property dell'indicizzatore.
    Public Overridable ReadOnly Property TypedColumns() As SILCreditoTypedColumns
        Get
            Return F_Colonne
        End Get
    End Property

    ''' <summary>
    ''' Returns F_Records as assigned in CreaOggetti; it is Nothing before that hook has run.
    ''' </summary>
    Public Overridable ReadOnly Property TypedRows() As SILCreditoTypedRowCollection
        Get
            Return F_Records
        End Get
    End Property

#End Region

#Region " Definizione Tabella "

    Protected Overrides Sub CreaColonne()
        ' The key column gets a different flag pair (False, True) and an extra trailing True
        ' compared with the other four columns; keep the argument order when editing, since the
        ' omitted optional arguments are matched by position.
        Me.dtclmnCreaColonna(FLD_IDSILCREDITO, System.Type.GetType("System.Int32"), False, True, 0, 1, DBNull.Value, , , True)
        Me.dtclmnCreaColonna(FLD_DATA, System.Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value)
        Me.dtclmnCreaColonna(FLD_IDSUBITEM1, System.Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value)
        Me.dtclmnCreaColonna(FLD_IDSUBITEM2, System.Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value)
        Me.dtclmnCreaColonna(FLD_VALORE, System.Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value)
    End Sub

    Protected Overrides Sub CreaChiaviPrimarie()
        Me.AggiungiColonnaAChiavePrimaria(FLD_IDSILCREDITO)
    End Sub

    Protected Overrides Sub CreaOggetti()
        F_Records = New SILCreditoTypedRowCollection(Me.Rows)
    End Sub

    ''' <summary>
    ''' Makes every row created by the table, for example through NewRow, a SILCreditoTypedRow,
    ''' which is what lets the typed collection and the finder treat table rows as that type.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New SILCreditoTypedRow(builder)
    End Function

    ''' <summary>
    ''' Type.GetType resolves the full name from a string at run time and returns Nothing if it does
    ''' not match, so this text must change if the row class is renamed or moved to another
    ''' namespace.
    ''' </summary>
    Protected Overrides Function GetRowType() As Type
        Return System.Type.GetType("TorreNex.Data.SILCreditoTypedRow")
    End Function

#End Region

#Region " Finder "

    ''' <summary>
    ''' Passes the key column name and the value to FindById and returns its result converted to
    ''' SILCreditoTypedRow.
    ''' </summary>
    Public Overridable Function FindByIDSILCredito(ByVal IDSILCredito As Integer) As SILCreditoTypedRow

        Return Me.FindById(FLD_IDSILCREDITO, IDSILCredito)

    End Function

#End Region

#Region " Classe Colonne "

    ''' <summary>
    ''' Nested helper bound to its table through F_DataTable; each property looks its column up by
    ''' name on every call and returns Nothing if no column of that name exists.
    ''' </summary>
    Public Class SILCreditoTypedColumns
        Inherits Framework.Data.clsDataColumns

        Public Sub New(ByVal dttbTabella As SILCreditoTable)
            F_DataTable = dttbTabella
        End Sub

#Region " IDSILCredito "

        Public Overridable ReadOnly Property IDSILCredito() As DataColumn
            Get
                Return Me.F_DataTable.Columns(SILCreditoTable.FLD_IDSILCREDITO)
            End Get
        End Property

#End Region

#Region " Data "

        Public Overridable ReadOnly Property Data() As DataColumn
            Get
                Return Me.F_DataTable.Columns(SILCreditoTable.FLD_DATA)
            End Get
        End Property

#End Region

#Region " IDSubitem1 "

        Public Overridable ReadOnly Property IDSubitem1() As DataColumn
            Get
                Return Me.F_DataTable.Columns(SILCreditoTable.FLD_IDSUBITEM1)
            End Get
        End Property

#End Region

#Region " IDSubitem2 "

        Public Overridable ReadOnly Property IDSubitem2() As DataColumn
            Get
                Return Me.F_DataTable.Columns(SILCreditoTable.FLD_IDSUBITEM2)
            End Get
        End Property

#End Region

#Region " Valore "

        Public Overridable ReadOnly Property Valore() As DataColumn
            Get
                Return Me.F_DataTable.Columns(SILCreditoTable.FLD_VALORE)
            End Get
        End Property

#End Region

    End Class

#End Region

End Class
