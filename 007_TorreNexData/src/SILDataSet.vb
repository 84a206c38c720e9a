' Holds SIL rows alongside the project hierarchy tables and Ordine, linking SIL only to Subitem1
' and Subitem2. Table-name constants tie the registration in InizializzaTabelle to the typed
' lookups and to the two relations. InizializzaOggetti installs the wrapper that TypedTables
' returns.
Imports Framework.Data

Public Class SILDataSet
    Inherits BaseDataSet

#Region " Definizioni delle costanti per le tabelle "

    Public Const TLB_PROGETTO As String = "Progetto"
    Public Const TLB_ITEM As String = "Item"
    Public Const TLB_SUBITEM1 As String = "Subitem1"
    Public Const TLB_SUBITEM2 As String = "Subitem2"
    Public Const TLB_SIL As String = "SIL"
    Public Const TLB_ORDINE As String = "Ordine"

#End Region

#Region " Definizioni delle costanti per le relazioni "

    ''' <summary>
    ''' The _1 suffix keeps these names distinct from the Subitem1SIL and Subitem2SIL relations of
    ''' ProgettoImportExportDataSet. Code walking rows of this data set must use these constants.
    ''' </summary>
    Public Const REL_SUBITEM1_SIL_1 As String = "Subitem1SIL_1"
    Public Const REL_SUBITEM2_SIL_1 As String = "Subitem2SIL_1"
#End Region

#Region " Accesso fortemente tipizzato alle tabelle "

    ''' <summary>
    ''' Casts the wrapper stored by InizializzaOggetti and throws InvalidCastException if
    ''' F_TypedTables holds another type.
    ''' </summary>
    Public Overloads Overridable ReadOnly Property TypedTables() As SILTypedTables
        Get
            Return DirectCast(MyBase.F_TypedTables, SILTypedTables)
        End Get
    End Property

    ''' <summary>
    ''' The properties are declared in a different order from the registration in
    ''' InizializzaTabelle. The order has no effect, because each property resolves its table by
    ''' name, returning Nothing if it is absent and throwing InvalidCastException on a type
    ''' mismatch.
    ''' </summary>
    Public Class SILTypedTables
        Inherits clsDataTables

        Public Sub New(ByVal dtstDataSet As SILDataSet)
            MyBase.New(dtstDataSet)
        End Sub

        Public Overridable ReadOnly Property Subitem1() As Subitem1Table
            Get
                Return DirectCast(Me.F_DataSet.Tables(TLB_SUBITEM1), Subitem1Table)
            End Get
        End Property
        Public Overridable ReadOnly Property Subitem2() As Subitem2Table
            Get
                Return DirectCast(Me.F_DataSet.Tables(TLB_SUBITEM2), Subitem2Table)
            End Get
        End Property
        Public Overridable ReadOnly Property SIL() As SILTable
            Get
                Return DirectCast(Me.F_DataSet.Tables(TLB_SIL), SILTable)
            End Get
        End Property
        Public Overridable ReadOnly Property Ordine() As OrdineTable
            Get
                Return DirectCast(Me.F_DataSet.Tables(TLB_ORDINE), OrdineTable)
            End Get
        End Property
        Public Overridable ReadOnly Property Progetto() As ProgettoTable
            Get
                Return DirectCast(Me.F_DataSet.Tables(TLB_PROGETTO), ProgettoTable)
            End Get
        End Property
        Public Overridable ReadOnly Property Item() As ItemTable
            Get
                Return DirectCast(Me.F_DataSet.Tables(TLB_ITEM), ItemTable)
            End Get
        End Property

    End Class


#End Region

#Region " Metodi override di BaseDataSet "

    ''' <summary>
    ''' Ordine is registered last, yet no relation below refers to it or to Progetto or Item.
    ''' </summary>
    Protected Overrides Sub InizializzaTabelle()
        AggiungiTabella(New ProgettoTable, TLB_PROGETTO, False, True)
        AggiungiTabella(New ItemTable, TLB_ITEM, False, True)
        AggiungiTabella(New Subitem1Table, TLB_SUBITEM1, False, True)
        AggiungiTabella(New Subitem2Table, TLB_SUBITEM2, False, True)
        AggiungiTabella(New SILTable, TLB_SIL, False, True)
        AggiungiTabella(New OrdineTable, TLB_ORDINE, False, True)
    End Sub

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' An SIL row with IDSubitem1 = 3 is a child of the Subitem1 row whose IDSubitem1 is 3, and the
    ''' same applies through IDSubitem2. Because Ordine has no relation here, the order for an SIL
    ''' row has to be found by matching its IDOrdine value in code.
    ''' </summary>
    Protected Overrides Sub InizializzaRelazioni()
        CreaEAggiungiRelazione(REL_SUBITEM1_SIL_1, Tables.Item(TLB_SUBITEM1).Columns("IDSubitem1"), Tables.Item(TLB_SIL).Columns("IDSubitem1"), System.Data.Rule.None, System.Data.Rule.Cascade)
        CreaEAggiungiRelazione(REL_SUBITEM2_SIL_1, Tables.Item(TLB_SUBITEM2).Columns("IDSubitem2"), Tables.Item(TLB_SIL).Columns("IDSubitem2"), System.Data.Rule.None, System.Data.Rule.Cascade)
    End Sub

    ''' <summary>
    ''' DataSetName is the root element name in XML output, and the wrapper type created here must
    ''' match the type that TypedTables casts to.
    ''' </summary>
    Protected Overrides Sub InizializzaOggetti()
        MyBase.DataSetName = "SILDataSet"
        F_TypedTables = New SILTypedTables(Me)
    End Sub

#End Region

End Class
