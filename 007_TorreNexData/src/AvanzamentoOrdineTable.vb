' Defines a typed ADO.NET table of order-progress entries with five columns: an integer key, an
' integer order reference, a date, a description string and a double value. The overridden hooks
' CreaColonne, CreaChiaviPrimarie and CreaOggetti build the schema, the primary key and the typed
' record collection. The TypedColumns and TypedRows wrappers depend on those hooks having run.
' NewRowFromBuilder makes the table produce AvanzamentoOrdineTypedRow objects, which both the
' typed collection and the Find method cast to.
Option Explicit On 
Imports System.ComponentModel
Imports Framework.Data

Public Class AvanzamentoOrdineTable
    Inherits BaseDataTable

    '*** Costanti
#Region "Costanti"
    '*** Nomi delle colonne
    Public Const FLD_IDAVANZAMENTOORDINE As String = "IDAvanzamentoOrdine"
    ''' <summary>
    ''' The same names are used to create the columns in CreaColonne and to look them up in
    ''' AvanzamentoOrdineTypedColumns, so each constant must stay identical in both places.
    ''' </summary>
    Public Const FLD_IDORDINE As String = "IDOrdine"
    Public Const FLD_DATA As String = "Data"
    Public Const FLD_DESCRIZIONE As String = "Descrizione"
    Public Const FLD_VALORE As String = "Valore"

#End Region

#Region "Campi privati"
    ''' <summary>
    ''' Set once by the constructor and never reassigned in this class, so TypedColumns returns the
    ''' same wrapper for the table's whole life.
    ''' </summary>
    Private F_Colonne As AvanzamentoOrdineTypedColumns
#End Region

#Region "Costruttore"
    Public Sub New()
        ' The wrapper keeps this table and resolves each column by name on every access, so it can
        ' be built before CreaColonne has added any column.
        F_Colonne = New AvanzamentoOrdineTypedColumns(Me)
    End Sub
#End Region

#Region "Proprieta' pubbliche"

    Public Overloads ReadOnly Property TypedColumns() As AvanzamentoOrdineTypedColumns
        Get
            Return F_Colonne
        End Get
    End Property

    Public Overloads ReadOnly Property TypedRows() As AvanzamentoOrdineTypedRowCollection
        Get
            ' Casts the base record collection that CreaOggetti assigns; until CreaOggetti has
            ' run, this returns Nothing.
            Return CType(MyBase.F_Records, AvanzamentoOrdineTypedRowCollection)
        End Get
    End Property

#End Region

#Region "Metodi"
    ''' <summary>
    ''' Columns are added in the order key, order reference, date, description, value, which fixes
    ''' their ordinal positions. Only the key column passes False then True in the third and fourth
    ''' arguments and True in the last. Descrizione is the only column that passes 255 where the
    ''' others pass -1.
    ''' </summary>
    Protected Overrides Sub CreaColonne()
        'ATTENZIONE!!!!!
        'Nell'eventualita' in cui occorrano delle properties costanti per le colonne
        'bisogna inserire qui le seguenti linee che definiscono AutoIncrement (S/N)
        'la direzione (+ 1 o -1) e il seed (punto di partenza).
        dtclmnCreaColonna(AvanzamentoOrdineTable.FLD_IDAVANZAMENTOORDINE, System.Type.GetType("System.Int32"), False, True, 0L, 1L, DBNull.Value, -1, False, True)
        dtclmnCreaColonna(AvanzamentoOrdineTable.FLD_IDORDINE, System.Type.GetType("System.Int32"), True, False, 0L, 1L, DBNull.Value, -1, False, False)
        dtclmnCreaColonna(AvanzamentoOrdineTable.FLD_DATA, System.Type.GetType("System.DateTime"), True, False, 0L, 1L, DBNull.Value, -1, False, False)
        dtclmnCreaColonna(AvanzamentoOrdineTable.FLD_DESCRIZIONE, System.Type.GetType("System.String"), True, False, 0L, 1L, DBNull.Value, 255, False, False)
        dtclmnCreaColonna(AvanzamentoOrdineTable.FLD_VALORE, System.Type.GetType("System.Double"), True, False, 0L, 1L, DBNull.Value, -1, False, False)

    End Sub

    ''' <summary>
    ''' The key is IDAvanzamentoOrdine alone, the same column FindByIDAvanzamentoOrdine searches on.
    ''' </summary>
    Protected Overloads Overrides Sub CreaChiaviPrimarie()
        'se necessario, inserire qui le chiavi primarie
        AggiungiColonnaAChiavePrimaria(AvanzamentoOrdineTable.FLD_IDAVANZAMENTOORDINE)

    End Sub

    Protected Overrides Sub CreaOggetti()
        ' Passes the table's Rows collection to the typed collection that TypedRows later casts
        ' back.
        F_Records = New AvanzamentoOrdineTypedRowCollection(MyBase.Rows)

    End Sub

    Protected Overloads Overrides Function NewRowFromBuilder(ByVal builder As System.Data.DataRowBuilder) As System.Data.DataRow
        ' ADO.NET calls this whenever the table creates a row, so every row here is an
        ' AvanzamentoOrdineTypedRow; the DirectCast in FindByIDAvanzamentoOrdine relies on that.
        Return New AvanzamentoOrdineTypedRow(builder)
    End Function

    Protected Overrides Function GetRowType() As System.Type
        ' Type.GetType with a namespace-qualified name and no assembly name searches only the
        ' calling assembly and the core library, and returns Nothing if the name does not match
        ' the row class's actual namespace.
        Return System.Type.GetType("TorreNex.Data.AvanzamentoOrdineTypedRow")
    End Function
#End Region

#Region "Metodi Find"
    Public Overloads Function FindByIDAvanzamentoOrdine(ByVal IDAvanzamentoOrdine As Integer) As AvanzamentoOrdineTypedRow
        ' DirectCast passes a Nothing result through unchanged, so callers must check for a
        ' missing row; a row of any other class would raise InvalidCastException.
        Return DirectCast(FindById(FLD_IDAVANZAMENTOORDINE, IDAvanzamentoOrdine), AvanzamentoOrdineTypedRow)
    End Function
#End Region

#Region "Classe TypedColumns"
    ''' <summary>
    ''' Every getter below looks its column up by the FLD_ name on the owning table, returning
    ''' Nothing if that column was never created.
    ''' </summary>
    Public Class AvanzamentoOrdineTypedColumns
        Inherits clsDataColumns

        Public Sub New(ByVal dttbTabella As AvanzamentoOrdineTable)
            F_DataTable = dttbTabella
        End Sub

        Public ReadOnly Property IDAvanzamentoOrdine() As DataColumn
            Get
                Return F_DataTable.Columns(AvanzamentoOrdineTable.FLD_IDAVANZAMENTOORDINE)
            End Get
        End Property
        Public ReadOnly Property IDOrdine() As DataColumn
            Get
                Return F_DataTable.Columns(AvanzamentoOrdineTable.FLD_IDORDINE)
            End Get
        End Property
        Public ReadOnly Property Data() As DataColumn
            Get
                Return F_DataTable.Columns(AvanzamentoOrdineTable.FLD_DATA)
            End Get
        End Property
        Public ReadOnly Property Descrizione() As DataColumn
            Get
                Return F_DataTable.Columns(AvanzamentoOrdineTable.FLD_DESCRIZIONE)
            End Get
        End Property
        Public ReadOnly Property Valore() As DataColumn
            Get
                Return F_DataTable.Columns(AvanzamentoOrdineTable.FLD_VALORE)
            End Get
        End Property
    End Class
#End Region

End Class
