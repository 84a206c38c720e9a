''' <summary>
''' Defines the SIL table as ten columns named by the FLD_ constants, with IDSIL as primary key. The
''' Crea... overrides are hooks invoked from outside this class: CreaColonne adds the columns,
''' CreaChiaviPrimarie marks IDSIL by the same constant, and CreaOggetti wraps Rows in a
''' SILTypedRowCollection. NewRowFromBuilder makes each new row a SILTypedRow, whose typed accessors
''' reach the columns through TypedColumns, so the constants, the column helper and the row class
''' must stay in step.
''' </summary>
Public Class SILTable
    Inherits Framework.Data.BaseDataTable

#Region " Definizione campi "

    ''' <summary>
    ''' Field names used to create the columns, to look them up in SILTypedColumns and to index rows
    ''' in SILIsNull and SILSetNull; Data, IDSubitem1, IDSubitem2 and Valore repeat the strings used
    ''' in SILCreditoTable but are separate constants.
    ''' </summary>
    Public Const FLD_IDSIL As String = "IDSIL"
    Public Const FLD_DATA As String = "Data"
    Public Const FLD_IDSUBITEM1 As String = "IDSubitem1"
    Public Const FLD_IDSUBITEM2 As String = "IDSubitem2"
    Public Const FLD_VALORE As String = "Valore"
    Public Const FLD_IDORDINE As String = "IDOrdine"
    Public Const FLD_FORNITORE As String = "Fornitore"
    Public Const FLD_IDMACROORDINE As String = "IDMacroOrdine"
    Public Const FLD_DATAORDINE As String = "DataOrdine"
    Public Const FLD_NUMEROORDINE As String = "NumeroOrdine"

#End Region

#Region " Indicizzatore Colonne "

    'Dichiaro la classe dell'indicizzatore.
    Private F_Colonne As SILTypedColumns

    ''' <summary>
    ''' F_Colonne is assigned after MyBase.New returns, so it is still Nothing during the base
    ''' constructor; SILTypedRowItems and SILNoTypedRowItems read TypedColumns on every access and
    ''' need it set.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        F_Colonne = New SILTypedColumns(Me)

    End Sub

    'Dichiaro la property dell'indicizzatore.
    Public Overridable ReadOnly Property TypedColumns() As SILTypedColumns
        Get
            Return F_Colonne
        End Get
    End Property

    ''' <summary>
    ''' Returns F_Records, which CreaOggetti assigns; it is Nothing before that hook has run.
    ''' </summary>
    Public Overridable ReadOnly Property TypedRows() As SILTypedRowCollection
        Get
            Return F_Records
        End Get
    End Property

#End Region

#Region " Definizione Tabella "

    Protected Overrides Sub CreaColonne()
        ' IDSIL and IDMacroOrdine are created with the flag pair (True, True), the other eight
        ' columns with (True, False); Fornitore and NumeroOrdine alone get a further argument, 255
        ' and 50.
        Me.dtclmnCreaColonna(FLD_IDSIL, System.Type.GetType("System.Int32"), True, True, 0, 1, DBNull.Value)
        Me.dtclmnCreaColonna(FLD_DATA, System.Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value)
        Me.dtclmnCreaColonna(FLD_IDSUBITEM1, System.Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value)
        Me.dtclmnCreaColonna(FLD_IDSUBITEM2, System.Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value)
        Me.dtclmnCreaColonna(FLD_VALORE, System.Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value)
        Me.dtclmnCreaColonna(FLD_IDORDINE, System.Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value)
        Me.dtclmnCreaColonna(FLD_FORNITORE, System.Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 255)
        Me.dtclmnCreaColonna(FLD_IDMACROORDINE, System.Type.GetType("System.Int32"), True, True, 0, 1, DBNull.Value)
        Me.dtclmnCreaColonna(FLD_DATAORDINE, System.Type.GetType("System.DateTime"), True, False, 0, 1, DBNull.Value)
        Me.dtclmnCreaColonna(FLD_NUMEROORDINE, System.Type.GetType("System.String"), True, False, 0, 1, DBNull.Value, 50)
    End Sub

    Protected Overrides Sub CreaChiaviPrimarie()
        ' Refers to the column created in CreaColonne by the same constant, so renaming FLD_IDSIL
        ' keeps the two in step.
        Me.AggiungiColonnaAChiavePrimaria(FLD_IDSIL)
    End Sub

    Protected Overrides Sub CreaOggetti()
        F_Records = New SILTypedRowCollection(Me.Rows)
    End Sub

    ''' <summary>
    ''' Every row the table creates is a SILTypedRow; SILTypedRowCollection relies on this when it
    ''' returns table rows as that type.
    ''' </summary>
    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New SILTypedRow(builder)
    End Function

    ''' <summary>
    ''' The type is resolved from a string at run time and Type.GetType returns Nothing on a
    ''' mismatch, so renaming the row class or its namespace means changing this text too.
    ''' </summary>
    Protected Overrides Function GetRowType() As Type
        Return System.Type.GetType("TorreNex.Data.SILTypedRow")
    End Function

#End Region

#Region " Classe Colonne "

    ''' <summary>
    ''' Nested helper: each property looks its column up by name in F_DataTable at every call and
    ''' returns Nothing when no column of that name exists.
    ''' </summary>
    Public Class SILTypedColumns
        Inherits Framework.Data.clsDataColumns

        Public Sub New(ByVal dttbTabella As SILTable)
            F_DataTable = dttbTabella
        End Sub

#Region " IDSIL "

        Public Overridable ReadOnly Property IDSIL() As DataColumn
            Get
                Return Me.F_DataTable.Columns(SILTable.FLD_IDSIL)
            End Get
        End Property

#End Region

#Region " Data "

        Public Overridable ReadOnly Property Data() As DataColumn
            Get
                Return Me.F_DataTable.Columns(SILTable.FLD_DATA)
            End Get
        End Property

#End Region

#Region " IDSubitem1 "

        Public Overridable ReadOnly Property IDSubitem1() As DataColumn
            Get
                Return Me.F_DataTable.Columns(SILTable.FLD_IDSUBITEM1)
            End Get
        End Property

#End Region

#Region " IDSubitem2 "

        Public Overridable ReadOnly Property IDSubitem2() As DataColumn
            Get
                Return Me.F_DataTable.Columns(SILTable.FLD_IDSUBITEM2)
            End Get
        End Property

#End Region

#Region " Valore "

        Public Overridable ReadOnly Property Valore() As DataColumn
            Get
                Return Me.F_DataTable.Columns(SILTable.FLD_VALORE)
            End Get
        End Property

#End Region
        Public Overridable ReadOnly Property IDOrdine() As DataColumn
            Get
                Return Me.F_DataTable.Columns(SILTable.FLD_IDORDINE)
            End Get
        End Property
        Public Overridable ReadOnly Property Fornitore() As DataColumn
            Get
                Return Me.F_DataTable.Columns(SILTable.FLD_FORNITORE)
            End Get
        End Property

        Public Overridable ReadOnly Property IDMacroOrdine() As DataColumn
            Get
                Return Me.F_DataTable.Columns(SILTable.FLD_IDMACROORDINE)
            End Get
        End Property

        Public Overridable ReadOnly Property DataOrdine() As DataColumn
            Get
                Return Me.F_DataTable.Columns(SILTable.FLD_DATAORDINE)
            End Get
        End Property

        Public Overridable ReadOnly Property NumeroOrdine() As DataColumn
            Get
                Return Me.F_DataTable.Columns(SILTable.FLD_NUMEROORDINE)
            End Get
        End Property


    End Class

#End Region

End Class
