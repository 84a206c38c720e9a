' Builds a typed dataset of four tables in which each OSM row points at one Subitem1 row and one
' Subitem2 row through their ID columns, while Item stays unlinked. InizializzaTabelle registers
' the tables under the TLB_ constants, and InizializzaRelazioni connects them by looking those
' names up. InizializzaOggetti creates the OSMTypedTables wrapper, which casts each table back to
' its typed class.
Imports Framework.Data

Public Class OSMDataSet : Inherits BaseDataSet

#Region " Nomi tabelle "

    Public Const TLB_ITEM As String = "Item"
    Public Const TLB_SUBITEM1 As String = "Subitem1"
    Public Const TLB_SUBITEM2 As String = "Subitem2"
    Public Const TLB_OSM As String = "OSM"

#End Region


#Region " Nomi relazioni "

    Public Const REL_SUBITEM1_OSM_1 As String = "Subitem1OSM_1"
    Public Const REL_SUBITEM2_OSM_1 As String = "Subitem2OSM_1"

#End Region


#Region " Costruttore "

    Public Sub New()
        MyBase.New()
    End Sub

#End Region


#Region " Proprietà "

    ''' <summary>
    ''' Returns the wrapper stored by InizializzaOggetti; Shadows hides the base member so callers
    ''' get the OSM-specific table properties.
    ''' </summary>
    Public Overridable Shadows ReadOnly Property TypedTables() As OSMTypedTables
        Get
            Return Me.F_TypedTables
        End Get
    End Property


    Public Class OSMTypedTables : Inherits clsDataTables

        Public Sub New(ByVal dtstDataSet As OSMDataSet)
            MyBase.New(dtstDataSet)
        End Sub


        Public Overridable ReadOnly Property Subitem1() As Subitem1Table
            Get
                Return CType(Me.F_DataSet.Tables(TLB_SUBITEM1), Subitem1Table)
            End Get
        End Property

        Public Overridable ReadOnly Property Subitem2() As Subitem2Table
            Get
                Return CType(Me.F_DataSet.Tables(TLB_SUBITEM2), Subitem2Table)
            End Get
        End Property

        Public Overridable ReadOnly Property OSM() As OSMTable
            Get
                Return CType(Me.F_DataSet.Tables(TLB_OSM), OSMTable)
            End Get
        End Property

        Public Overridable ReadOnly Property Item() As ItemTable
            Get
                Return CType(Me.F_DataSet.Tables(TLB_ITEM), ItemTable)
            End Get
        End Property

    End Class

#End Region


#Region " Inizializzazioni "

    ''' <summary>
    ''' InizializzaRelazioni fetches Subitem1, Subitem2 and OSM by these same names. Removing or
    ''' renaming one here makes its Me.Tables lookup return Nothing, and the Columns access then
    ''' fails.
    ''' </summary>
    Protected Overrides Sub InizializzaTabelle()
        Me.AggiungiTabella(New ItemTable(), TLB_ITEM, False, True)
        Me.AggiungiTabella(New Subitem1Table(), TLB_SUBITEM1, False, True)
        Me.AggiungiTabella(New Subitem2Table(), TLB_SUBITEM2, False, True)
        Me.AggiungiTabella(New OSMTable(), TLB_OSM, False, True)
    End Sub

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    Protected Overrides Sub InizializzaRelazioni()
        '1 OSM: Subitem1 Subitem2
        Me.CreaEAggiungiRelazione(REL_SUBITEM1_OSM_1, _
            Me.Tables(TLB_SUBITEM1).Columns("IDSubitem1"), _
            Me.Tables(TLB_OSM).Columns("IDSubitem1"), _
            Rule.None, Rule.Cascade)
        ' OSM has two parents: a row with IDSubitem1 = 5 and IDSubitem2 = 9 is a child of Subitem1
        ' row 5 and of Subitem2 row 9, so the Cascade rule reaches it from either side.
        Me.CreaEAggiungiRelazione(REL_SUBITEM2_OSM_1, _
            Me.Tables(TLB_SUBITEM2).Columns("IDSubitem2"), _
            Me.Tables(TLB_OSM).Columns("IDSubitem2"), _
            Rule.None, Rule.Cascade)
    End Sub

    Protected Overrides Sub InizializzaOggetti()
        Me.DataSetName = "OSMDataSet"
        Me.F_TypedTables = New OSMTypedTables(Me)
    End Sub

#End Region


End Class
