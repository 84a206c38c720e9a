' Sets up a five-column DataTable keyed by an integer ID whose rows are NonOrdinatoTypedRow
' objects. It overrides BaseDataTable hooks to define the columns, the primary key and the typed
' row collection, and to make the table create NonOrdinatoTypedRow instances. The nested
' NonOrdinatoTypedColumns returns each DataColumn by its constant name.
Imports Framework.Data
Imports System.Data

'''<summary>
'''Represents the strongly named DataTable class.
'''</summary>
Public Class NonOrdinatoTable
    Inherits Framework.Data.BaseDataTable

    ''' <summary>
    ''' Set in the constructor only after MyBase.New returns, so TypedColumns is Nothing until base
    ''' construction has finished.
    ''' </summary>
    Dim F_Colonne As NonOrdinatoTypedColumns

    ''' <summary>
    ''' These column-name constants are shared by CreaColonne, the primary key, FindByIDNonOrdinato
    ''' and the nested column accessors, so renaming one here changes all of them together.
    ''' </summary>
    Public Const FLD_IDNONORDINATO As String = "IDNonOrdinato"
    Public Const FLD_GIORNO As String = "Giorno"
    Public Const FLD_IDSUBITEM1 As String = "IDSubitem1"
    Public Const FLD_IDSUBITEM2 As String = "IDSubitem2"
    Public Const FLD_VALORE As String = "Valore"

#Region " Costruttori "

    Public Sub New()
        MyBase.New()
        F_Colonne = New NonOrdinatoTypedColumns(Me)
    End Sub

#End Region

    Public Overridable ReadOnly Property TypedColumns() As NonOrdinatoTypedColumns
        Get
            Return F_Colonne
        End Get
    End Property

    Public Overridable ReadOnly Property TypedRows() As NonOrdinatoTypedRowCollection
        Get
            Return CType(F_Records, NonOrdinatoTypedRowCollection)
        End Get
    End Property

#Region " Creazione tabella "

    Protected Overrides Sub CreaColonne()
        dtclmnCreaColonna(FLD_IDNONORDINATO, GetType(System.Int32), False, True, 0, 1, System.DBNull.Value, -1, False, True)
        dtclmnCreaColonna(FLD_GIORNO, GetType(System.DateTime), True, False, 0, 1, System.DBNull.Value, -1, False, False)
        dtclmnCreaColonna(FLD_IDSUBITEM1, GetType(System.Int32), True, False, 0, 1, System.DBNull.Value, -1, False, False)
        dtclmnCreaColonna(FLD_IDSUBITEM2, GetType(System.Int32), True, False, 0, 1, System.DBNull.Value, -1, False, False)
        dtclmnCreaColonna(FLD_VALORE, GetType(System.Double), True, False, 0, 1, System.DBNull.Value, -1, False, False)
    End Sub

    Protected Overrides Sub CreaChiaviPrimarie()
        ' The key is IDNonOrdinato alone. DataTable forbids DBNull and duplicate values in
        ' primary-key columns, so every row needs its own ID before it is added.
        AggiungiColonnaAChiavePrimaria(FLD_IDNONORDINATO)
    End Sub

    Protected Overrides Sub CreaOggetti()
        ' Wraps the table's live Rows, so TypedRows, which casts F_Records back to this collection
        ' type, always sees the current rows.
        F_Records = New NonOrdinatoTypedRowCollection(Me.Rows)
    End Sub

#End Region

    Protected Overrides Function NewRowFromBuilder( _
     ByVal builder As DataRowBuilder) As DataRow
        ' DataTable calls this whenever it creates a row, which is how its rows become
        ' NonOrdinatoTypedRow.
        Return New NonOrdinatoTypedRow(builder)
    End Function

    Protected Overrides Function GetRowType() As System.Type
        ' Type.GetType with a name that is not assembly-qualified looks only in the calling
        ' assembly and mscorlib, and returns Nothing if the namespace or class name does not
        ' match.
        Return Type.GetType("TorreNex.Data.NonOrdinatoTypedRow")
    End Function

#Region " Ricerca records "

    Public Overridable Function FindByIDNonOrdinato(ByVal IDNonOrdinato As Integer) As NonOrdinatoTypedRow
        Return CType(FindById(FLD_IDNONORDINATO, IDNonOrdinato), NonOrdinatoTypedRow)
    End Function

#End Region

    ''' <summary>
    ''' Each property looks up its column by name in the owning table's Columns on every call; that
    ''' lookup returns Nothing when no column has the name.
    ''' </summary>
    Public Class NonOrdinatoTypedColumns
        Inherits Framework.Data.clsDataColumns

#Region " Costruttori "

        Public Sub New(ByVal dttbTabella As NonOrdinatoTable)
            F_DataTable = dttbTabella
        End Sub

#End Region

        Public Overridable ReadOnly Property IDNonOrdinato() As System.Data.DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_IDNONORDINATO)
            End Get
        End Property

        Public Overridable ReadOnly Property Giorno() As System.Data.DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_GIORNO)
            End Get
        End Property

        Public Overridable ReadOnly Property IDSubitem1() As System.Data.DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_IDSUBITEM1)
            End Get
        End Property

        Public Overridable ReadOnly Property IDSubitem2() As System.Data.DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_IDSUBITEM2)
            End Get
        End Property

        Public Overridable ReadOnly Property Valore() As System.Data.DataColumn
            Get
                Return CType(F_DataTable, System.Data.DataTable).Columns(FLD_VALORE)
            End Get
        End Property

    End Class

End Class
