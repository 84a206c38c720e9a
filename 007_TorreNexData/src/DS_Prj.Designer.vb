Option Explicit On

Imports System
Imports System.Data
Imports Framework.Data

Public Class ViewFornitoriTypedRow
    Inherits clsDataRow
    Friend Sub New(ByVal builder As DataRowBuilder)
        MyBase.New(builder)
    End Sub
    Public Overridable ReadOnly Property TypedItems() As ViewFornitoriTypedRowItems
        Get
            Return CType(F_TypedRow, ViewFornitoriTypedRowItems)
        End Get
    End Property
    Public Overridable ReadOnly Property NoTypedItems() As ViewFornitoriNoTypedRowItems
        Get
            Return CType(F_NoTypedRow, ViewFornitoriNoTypedRowItems)
        End Get
    End Property
    Public Overridable ReadOnly Property IsNull() As ViewFornitoriIsNull
        Get
            Return CType(F_IsNullItem, ViewFornitoriIsNull)
        End Get
    End Property
    Public Overridable ReadOnly Property SetNull() As ViewFornitoriSetNull
        Get
            Return CType(F_SetNullItem, ViewFornitoriSetNull)
        End Get
    End Property

    Protected Overrides Sub InizializzaOggetti()
        F_TypedRow = New ViewFornitoriTypedRowItems(Me)
        F_NoTypedRow = New ViewFornitoriNoTypedRowItems(Me)
        F_IsNullItem = New ViewFornitoriIsNull(Me)
        F_SetNullItem = New ViewFornitoriSetNull(Me)
    End Sub

    Public Class ViewFornitoriIsNull
        Inherits DataRowIsNullItem

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub
        Friend Sub New()
        End Sub

        Public Overridable Function Fornitore() As Boolean
            Return IsDBNull(F_Record("Fornitore"))
        End Function
        Public Overridable Function IDProgetto() As Boolean
            Return IsDBNull(F_Record("IDProgetto"))
        End Function
    End Class

    Public Class ViewFornitoriSetNull
        Inherits DataRowSetNullItem

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub
        Friend Sub New()
        End Sub

        Public Overridable Sub Fornitore()
            F_Record.Item("Fornitore") = DBNull.Value
        End Sub
        Public Overridable Sub IDProgetto()
            F_Record.Item("IDProgetto") = DBNull.Value
        End Sub
    End Class

    Public Class ViewFornitoriTypedRowItems
        Inherits clsDataRowTypedItems

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub
        Friend Sub New()
        End Sub

        'Tipizzo il campo Fornitore
        Public Overridable Property Fornitore() As String
            Get
                Return CStr(Me.RestituisciValoreCampo(CType(F_Record.Table, ViewFornitoriTable).TypedColumns.Fornitore, Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, ViewFornitoriTable).TypedColumns.Fornitore) = Value
            End Set
        End Property
        'Tipizzo il campo IDProgetto
        Public Overridable Property IDProgetto() As Integer
            Get
                Return CInt(Me.RestituisciValoreCampo(CType(F_Record.Table, ViewFornitoriTable).TypedColumns.IDProgetto, Nothing))
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, ViewFornitoriTable).TypedColumns.IDProgetto) = Value
            End Set
        End Property
    End Class

    Public Class ViewFornitoriNoTypedRowItems
        Inherits clsDataRowItems

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub
        Friend Sub New()
        End Sub

        'NoTipizzo il campo Fornitore
        Public Overridable Property Fornitore() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, ViewFornitoriTable).TypedColumns.Fornitore)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, ViewFornitoriTable).TypedColumns.Fornitore) = Value
            End Set
        End Property
        'NoTipizzo il campo IDProgetto
        Public Overridable Property IDProgetto() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, ViewFornitoriTable).TypedColumns.IDProgetto)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, ViewFornitoriTable).TypedColumns.IDProgetto) = Value
            End Set
        End Property
    End Class

End Class

Public Class ViewFornitoriTypedRowCollection
    Inherits clsDataRowCollection

    Public Sub New(ByVal tprwcRecords As DataRowCollection)
        F_Records = tprwcRecords
    End Sub
    Default Public Overloads ReadOnly Property Item(ByVal intIndex As Integer) As ViewFornitoriTypedRow
        Get
            Return CType(F_Records.Item(intIndex), ViewFornitoriTypedRow)
        End Get
    End Property

    Private Overloads Sub Add(ByVal Record As ViewFornitoriTypedRow)
        F_Records.Add(CType(Record, DataRow))
    End Sub


End Class

Public Class ViewListTotaliTable
    Inherits BaseDataTable
    Public Const FLD_IDPROGETTO As String = "IDProgetto"
    Public Const FLD_IDITEM As String = "IDItem"
    Public Const FLD_IDSUBITEM1 As String = "IDSubitem1"
    Public Const FLD_IDSUBITEM2 As String = "IdSubItem2"
    Public Const FLD_COSTOPREVISTO As String = "CostoPrevisto"
    Public Const FLD_ORDINE As String = "Ordine"
    Public Const FLD_NONORDINATO As String = "NonOrdinato"
    ' Definisco il TypedColumns
    Private F_Colonne As ViewListTotaliTypedColumns

    Public Sub New()
        MyBase.New()
        F_Colonne = New ViewListTotaliTypedColumns(Me)
    End Sub

    Public Overridable ReadOnly Property TypedColumns() As ViewListTotaliTypedColumns
        Get
            Return F_Colonne
        End Get
    End Property
    Public Overridable ReadOnly Property TypedRows() As ViewListTotaliTypedRowCollection
        Get
            Return CType(F_Records, ViewListTotaliTypedRowCollection)
        End Get
    End Property

    Protected Overrides Sub CreaColonne()
        Me.dtclmnCreaColonna(FLD_IDPROGETTO, Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_IDITEM, Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_IDSUBITEM1, Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_IDSUBITEM2, Type.GetType("System.Int32"), True, False, 0, 1, DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_COSTOPREVISTO, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, False, False)
        Me.dtclmnCreaColonna(FLD_ORDINE, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, True, False)
        Me.dtclmnCreaColonna(FLD_NONORDINATO, Type.GetType("System.Double"), True, False, 0, 1, DBNull.Value, -1, True, False)
    End Sub

    Protected Overrides Sub CreaChiaviPrimarie()
    End Sub

    Protected Overrides Sub CreaOggetti()
        F_Records = New ViewListTotaliTypedRowCollection(Me.Rows)
    End Sub

    Protected Overrides Function NewRowFromBuilder(ByVal builder As DataRowBuilder) As DataRow
        Return New ViewListTotaliTypedRow(builder)
    End Function

    Protected Overrides Function GetRowType() As System.Type
        Return Type.GetType("TorreNex.Data.ViewListTotaliTypedRow")
    End Function

    Public Class ViewListTotaliTypedColumns
        Inherits clsDataColumns

        Public Sub New(ByVal dttbTabella As ViewListTotaliTable)
            F_DataTable = dttbTabella
        End Sub

        Public Overridable ReadOnly Property IDProgetto() As DataColumn
            Get
                Return F_DataTable.Columns.Item(ViewListTotaliTable.FLD_IDPROGETTO)
            End Get
        End Property
        Public Overridable ReadOnly Property IDItem() As DataColumn
            Get
                Return F_DataTable.Columns.Item(ViewListTotaliTable.FLD_IDITEM)
            End Get
        End Property
        Public Overridable ReadOnly Property IDSubitem1() As DataColumn
            Get
                Return F_DataTable.Columns.Item(ViewListTotaliTable.FLD_IDSUBITEM1)
            End Get
        End Property
        Public Overridable ReadOnly Property IdSubItem2() As DataColumn
            Get
                Return F_DataTable.Columns.Item(ViewListTotaliTable.FLD_IDSUBITEM2)
            End Get
        End Property
        Public Overridable ReadOnly Property CostoPrevisto() As DataColumn
            Get
                Return F_DataTable.Columns.Item(ViewListTotaliTable.FLD_COSTOPREVISTO)
            End Get
        End Property
        Public Overridable ReadOnly Property Ordine() As DataColumn
            Get
                Return F_DataTable.Columns.Item(ViewListTotaliTable.FLD_ORDINE)
            End Get
        End Property
        Public Overridable ReadOnly Property NonOrdinato() As DataColumn
            Get
                Return F_DataTable.Columns.Item(ViewListTotaliTable.FLD_NONORDINATO)
            End Get
        End Property

    End Class

End Class 

Public Class ViewListTotaliTypedRow
    Inherits clsDataRow

    Friend Sub New(ByVal builder As DataRowBuilder)
        MyBase.New(builder)
    End Sub

    Public Overridable ReadOnly Property TypedItems() As ViewListTotaliTypedRowItems
        Get
            Return CType(F_TypedRow, ViewListTotaliTypedRowItems)
        End Get
    End Property
    Public Overridable ReadOnly Property NoTypedItems() As ViewListTotaliNoTypedRowItems
        Get
            Return CType(F_NoTypedRow, ViewListTotaliNoTypedRowItems)
        End Get
    End Property
    Public Overridable ReadOnly Property IsNull() As ViewListTotaliIsNull
        Get
            Return CType(F_IsNullItem, ViewListTotaliIsNull)
        End Get
    End Property
    Public Overridable ReadOnly Property SetNull() As ViewListTotaliSetNull
        Get
            Return CType(F_SetNullItem, ViewListTotaliSetNull)
        End Get
    End Property

    Protected Overrides Sub InizializzaOggetti()
        F_TypedRow = New ViewListTotaliTypedRowItems(Me)
        F_NoTypedRow = New ViewListTotaliNoTypedRowItems(Me)
        F_IsNullItem = New ViewListTotaliIsNull(Me)
        F_SetNullItem = New ViewListTotaliSetNull(Me)
    End Sub

    Public Class ViewListTotaliIsNull
        Inherits DataRowIsNullItem

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub
        Friend Sub New()
        End Sub

        Public Overridable Function IDProgetto() As Boolean
            Return IsDBNull(F_Record("IDProgetto"))
        End Function
        Public Overridable Function IDItem() As Boolean
            Return IsDBNull(F_Record("IDItem"))
        End Function
        Public Overridable Function IDSubitem1() As Boolean
            Return IsDBNull(F_Record("IDSubitem1"))
        End Function
        Public Overridable Function IdSubItem2() As Boolean
            Return IsDBNull(F_Record("IdSubItem2"))
        End Function
        Public Overridable Function CostoPrevisto() As Boolean
            Return IsDBNull(F_Record("CostoPrevisto"))
        End Function
        Public Overridable Function Ordine() As Boolean
            Return IsDBNull(F_Record("Ordine"))
        End Function
        Public Overridable Function NonOrdinato() As Boolean
            Return IsDBNull(F_Record("NonOrdinato"))
        End Function
    End Class

    Public Class ViewListTotaliSetNull
        Inherits DataRowSetNullItem

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub
        Friend Sub New()
        End Sub

        Public Overridable Sub IDProgetto()
            F_Record.Item("IDProgetto") = DBNull.Value
        End Sub
        Public Overridable Sub IDItem()
            F_Record.Item("IDItem") = DBNull.Value
        End Sub
        Public Overridable Sub IDSubitem1()
            F_Record.Item("IDSubitem1") = DBNull.Value
        End Sub
        Public Overridable Sub IdSubItem2()
            F_Record.Item("IdSubItem2") = DBNull.Value
        End Sub
        Public Overridable Sub CostoPrevisto()
            F_Record.Item("CostoPrevisto") = DBNull.Value
        End Sub
        Public Overridable Sub Ordine()
            F_Record.Item("Ordine") = DBNull.Value
        End Sub
        Public Overridable Sub NonOrdinato()
            F_Record.Item("NonOrdinato") = DBNull.Value
        End Sub
    End Class

    Public Class ViewListTotaliTypedRowItems
        Inherits clsDataRowTypedItems

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub
        Friend Sub New()
        End Sub

        'Tipizzo il campo IDProgetto
        Public Overridable Property IDProgetto() As Integer
            Get
                Return CInt(Me.RestituisciValoreCampo(CType(F_Record.Table, ViewListTotaliTable).TypedColumns.IDProgetto, Nothing))
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, ViewListTotaliTable).TypedColumns.IDProgetto) = Value
            End Set
        End Property
        'Tipizzo il campo IDItem
        Public Overridable Property IDItem() As Integer
            Get
                Return CInt(Me.RestituisciValoreCampo(CType(F_Record.Table, ViewListTotaliTable).TypedColumns.IDItem, Nothing))
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, ViewListTotaliTable).TypedColumns.IDItem) = Value
            End Set
        End Property
        'Tipizzo il campo IDSubitem1
        Public Overridable Property IDSubitem1() As Integer
            Get
                Return CInt(Me.RestituisciValoreCampo(CType(F_Record.Table, ViewListTotaliTable).TypedColumns.IDSubitem1, Nothing))
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, ViewListTotaliTable).TypedColumns.IDSubitem1) = Value
            End Set
        End Property
        'Tipizzo il campo IdSubItem2
        Public Overridable Property IdSubItem2() As Integer
            Get
                Return CInt(Me.RestituisciValoreCampo(CType(F_Record.Table, ViewListTotaliTable).TypedColumns.IdSubItem2, Nothing))
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, ViewListTotaliTable).TypedColumns.IdSubItem2) = Value
            End Set
        End Property
        'Tipizzo il campo CostoPrevisto
        Public Overridable Property CostoPrevisto() As Double
            Get
                Return CType(Me.RestituisciValoreCampo(CType(F_Record.Table, ViewListTotaliTable).TypedColumns.CostoPrevisto, Nothing), Double)
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, ViewListTotaliTable).TypedColumns.CostoPrevisto) = Value
            End Set
        End Property
        'Tipizzo il campo Ordine
        Public Overridable ReadOnly Property Ordine() As Double
            Get
                Return CType(Me.RestituisciValoreCampo(CType(F_Record.Table, ViewListTotaliTable).TypedColumns.Ordine, Nothing), Double)
            End Get
        End Property
        'Tipizzo il campo NonOrdinato
        Public Overridable ReadOnly Property NonOrdinato() As Double
            Get
                Return CType(Me.RestituisciValoreCampo(CType(F_Record.Table, ViewListTotaliTable).TypedColumns.NonOrdinato, Nothing), Double)
            End Get
        End Property
    End Class

    Public Class ViewListTotaliNoTypedRowItems
        Inherits clsDataRowItems

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub
        Friend Sub New()
        End Sub

        'NoTipizzo il campo IDProgetto
        Public Overridable Property IDProgetto() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, ViewListTotaliTable).TypedColumns.IDProgetto)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, ViewListTotaliTable).TypedColumns.IDProgetto) = Value
            End Set
        End Property
        'NoTipizzo il campo IDItem
        Public Overridable Property IDItem() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, ViewListTotaliTable).TypedColumns.IDItem)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, ViewListTotaliTable).TypedColumns.IDItem) = Value
            End Set
        End Property
        'NoTipizzo il campo IDSubitem1
        Public Overridable Property IDSubitem1() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, ViewListTotaliTable).TypedColumns.IDSubitem1)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, ViewListTotaliTable).TypedColumns.IDSubitem1) = Value
            End Set
        End Property
        'NoTipizzo il campo IdSubItem2
        Public Overridable Property IdSubItem2() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, ViewListTotaliTable).TypedColumns.IdSubItem2)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, ViewListTotaliTable).TypedColumns.IdSubItem2) = Value
            End Set
        End Property
        'NoTipizzo il campo CostoPrevisto
        Public Overridable Property CostoPrevisto() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, ViewListTotaliTable).TypedColumns.CostoPrevisto)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, ViewListTotaliTable).TypedColumns.CostoPrevisto) = Value
            End Set
        End Property
        'NoTipizzo il campo Ordine
        Public Overridable ReadOnly Property Ordine() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, ViewListTotaliTable).TypedColumns.Ordine)
            End Get
        End Property
        'NoTipizzo il campo NonOrdinato
        Public Overridable ReadOnly Property NonOrdinato() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, ViewListTotaliTable).TypedColumns.NonOrdinato)
            End Get
        End Property
    End Class

End Class

Public Class ViewListTotaliTypedRowCollection
    Inherits clsDataRowCollection

    Public Sub New(ByVal tprwcRecords As DataRowCollection)
        F_Records = tprwcRecords
    End Sub

    Default Public Overloads ReadOnly Property Item(ByVal intIndex As Integer) As ViewListTotaliTypedRow
        Get
            Return CType(F_Records.Item(intIndex), ViewListTotaliTypedRow)
        End Get
    End Property

    Private Overloads Sub Add(ByVal Record As ViewListTotaliTypedRow)
        F_Records.Add(CType(Record, DataRow))
    End Sub

End Class
