' Builds a strongly typed table with an integer key and a single Boolean column, following the
' same pattern as the other typed tables. The overrides declare the columns and the key, wrap Rows
' in a typed collection and make every row an ImpostazioniTypedRow. The nested column class looks
' up each column by its FLD_ name.
Imports Framework.Data

Public Class ImpostazioniTable
    Inherits BaseDataTable

#Region "Constants"

    ''' <summary>
    ''' Elenco dei nomi dei campi della classe ImpostazioniTable.
    ''' </summary>
    Public Const FLD_IDIMPOSTAZIONI As String = "IDImpostazioni"
    ''' <summary>
    ''' The nested column class finds ModificaMacroAttivita through this exact name, so it must
    ''' match the column that CreaColonne creates.
    ''' </summary>
    Public Const FLD_MODIFICAMACROATTIVITA As String = "ModificaMacroAttivita"


    Public Overridable Shadows ReadOnly Property TypedColumns() As ImpostazioniTypedColumns
        Get
            TypedColumns = F_Colonne
        End Get
    End Property


    Public Overridable Shadows ReadOnly Property TypedRows() As ImpostazioniTypedRowCollection
        Get
            ' Valid only after CreaOggetti has stored an ImpostazioniTypedRowCollection in
            ' F_Records; otherwise DirectCast throws InvalidCastException.
            TypedRows = DirectCast(F_Records, ImpostazioniTypedRowCollection)
        End Get
    End Property

#End Region

#Region "Private Members"

    Private F_Colonne As New ImpostazioniTypedColumns(Me)

#End Region

#Region "Protected Methods"

    Protected Overrides Sub CreaColonne()
        dtclmnCreaColonna(FLD_IDIMPOSTAZIONI, System.Type.GetType("System.Int32"), False, True, 0L, 1L, System.DBNull.Value, -1, False, True)
        ' Boolean column; like the key, it is declared with a DBNull.Value argument.
        dtclmnCreaColonna(FLD_MODIFICAMACROATTIVITA, System.Type.GetType("System.Boolean"), True, False, 0L, 1L, System.DBNull.Value, -1, False, False)
    End Sub

    Protected Overrides Sub CreaChiaviPrimarie()
        AggiungiColonnaAChiavePrimaria(FLD_IDIMPOSTAZIONI)
    End Sub

    Protected Overrides Sub CreaOggetti()
        ' Wraps the table's own Rows, so the typed collection and the table share the same rows.
        F_Records = New ImpostazioniTypedRowCollection(Rows)
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New ImpostazioniTypedRow(builder)
    End Function

    Protected Overrides Function GetRowType() As System.Type
        ' Type.GetType with no assembly part returns Nothing unless the name matches a type in the
        ' calling assembly or the core library, so this string must follow the row class's name.
        Return System.Type.GetType("TorreNex.Data.ImpostazioniTypedRow")
    End Function

#End Region

#Region "Public Methods"

    Public Overridable Shadows Function FindByIDImpostazioni(ByVal IDImpostazioni As Integer) As ImpostazioniTypedRow
        Return DirectCast(FindById(FLD_IDIMPOSTAZIONI, IDImpostazioni), ImpostazioniTypedRow)
    End Function

#End Region

#Region "Classes"

    Public Class ImpostazioniTypedColumns
        Inherits clsDataColumns

#Region "Constructors"

        ''' <summary>
        ''' Classe ImpostazioniTypedColumns, costruisce un nuovo
        ''' oggetto.
        ''' </summary>
        Public Sub New(ByVal dttbTabella As ImpostazioniTable)
            MyBase.new()
            F_DataTable = dttbTabella
        End Sub

#End Region

#Region "Public Properties"

        Public Overridable Shadows ReadOnly Property IDImpostazioni() As DataColumn
            Get
                Return F_DataTable.Columns(ImpostazioniTable.FLD_IDIMPOSTAZIONI)
            End Get
        End Property

        Public Overridable Shadows ReadOnly Property ModificaMacroAttivita() As DataColumn
            Get
                ' Returns Nothing if no column has this name, because the DataColumnCollection
                ' string indexer does not throw.
                Return F_DataTable.Columns(ImpostazioniTable.FLD_MODIFICAMACROATTIVITA)
            End Get
        End Property

#End Region

    End Class

#End Region

End Class
