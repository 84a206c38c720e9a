' Defines the typed dataset for a project hierarchy: Progetto owns Item rows, Item owns Subitem1
' rows and Subitem1 owns Subitem2 rows, each link made through a same-named ID column.
' Predecessore and Festivo are loaded alongside but take part in no relation. InizializzaTabelle
' registers all six tables by name, and InizializzaRelazioni builds the three-level chain from
' those names. InizializzaOggetti creates the ProgettoTypedTables wrapper, which returns each
' table cast to its typed class.
Imports Framework.Data

Public Class ProgettoDataSet : Inherits BaseDataSet

#Region " Nomi tabelle "

    Public Const TLB_PROGETTO As String = "Progetto"
    Public Const TLB_ITEM As String = "Item"
    Public Const TLB_SUBITEM1 As String = "Subitem1"
    Public Const TLB_SUBITEM2 As String = "Subitem2"
    Public Const TLB_PREDECESSORE As String = "Predecessore"
    Public Const TLB_FESTIVO As String = "Festivo"

#End Region


#Region " Nomi relazioni "

    Public Const REL_PROGETTO_ITEM As String = "ProgettoItem"
    Public Const REL_ITEM_SUBITEM1 As String = "ItemSubitem1"
    Public Const REL_SUBITEM1_SUBITEM2 As String = "Subitem1Subitem2"

#End Region


#Region " Costruttore "

    Public Sub New()
        MyBase.New()
    End Sub

#End Region


#Region " Proprietà "

    ''' <summary>
    ''' Shadows the base TypedTables with the project-specific wrapper stored in InizializzaOggetti.
    ''' </summary>
    Public Overridable Shadows ReadOnly Property TypedTables() As ProgettoTypedTables
        Get
            Return Me.F_TypedTables
        End Get
    End Property


    Public Class ProgettoTypedTables : Inherits clsDataTables

        Public Sub New(ByVal dtstDataSet As ProgettoDataSet)
            MyBase.New(dtstDataSet)
        End Sub


        Public Overridable ReadOnly Property Progetto() As ProgettoTable
            Get
                Return CType(Me.F_DataSet.Tables(TLB_PROGETTO), ProgettoTable)
            End Get
        End Property

        Public Overridable ReadOnly Property Item() As ItemTable
            Get
                Return CType(Me.F_DataSet.Tables(TLB_ITEM), ItemTable)
            End Get
        End Property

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

        Public Overridable ReadOnly Property Predecessore() As PredecessoreTable
            Get
                Return CType(Me.F_DataSet.Tables(TLB_PREDECESSORE), PredecessoreTable)
            End Get
        End Property

        Public Overridable ReadOnly Property Festivo() As FestivoTable
            Get
                Return CType(Me.F_DataSet.Tables(TLB_FESTIVO), FestivoTable)
            End Get
        End Property

    End Class

#End Region


#Region " Inizializzazioni "

    ''' <summary>
    ''' InizializzaRelazioni looks up the tables it uses by these names, so they must all be added
    ''' here. A missing one makes Me.Tables return Nothing, and the Columns access then throws.
    ''' </summary>
    Protected Overrides Sub InizializzaTabelle()
        Me.AggiungiTabella(New ProgettoTable(), TLB_PROGETTO, False, True)
        Me.AggiungiTabella(New ItemTable(), TLB_ITEM, False, True)
        Me.AggiungiTabella(New Subitem1Table(), TLB_SUBITEM1, False, True)
        Me.AggiungiTabella(New Subitem2Table(), TLB_SUBITEM2, False, True)
        Me.AggiungiTabella(New PredecessoreTable(), TLB_PREDECESSORE, False, True)
        Me.AggiungiTabella(New FestivoTable(), TLB_FESTIVO, False, True)
    End Sub

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The three relations form a chain, so the Cascade rule travels the whole depth. Progetto 3
    ''' reaches the Item rows with IDProgetto 3, each of those reaches its Subitem1 rows by IDItem,
    ''' and each Subitem1 row reaches its Subitem2 rows by IDSubitem1. Predecessore and Festivo rows
    ''' are unaffected.
    ''' </summary>
    Protected Overrides Sub InizializzaRelazioni()
        Me.CreaEAggiungiRelazione(REL_PROGETTO_ITEM, _
            Me.Tables(TLB_PROGETTO).Columns("IDProgetto"), _
            Me.Tables(TLB_ITEM).Columns("IDProgetto"), _
            Rule.None, Rule.Cascade)
        Me.CreaEAggiungiRelazione(REL_ITEM_SUBITEM1, _
            Me.Tables(TLB_ITEM).Columns("IDItem"), _
            Me.Tables(TLB_SUBITEM1).Columns("IDItem"), _
            Rule.None, Rule.Cascade)
        Me.CreaEAggiungiRelazione(REL_SUBITEM1_SUBITEM2, _
            Me.Tables(TLB_SUBITEM1).Columns("IDSubitem1"), _
            Me.Tables(TLB_SUBITEM2).Columns("IDSubitem1"), _
            Rule.None, Rule.Cascade)
    End Sub

    ''' <summary>
    ''' The wrapper is given this dataset so that its properties read the tables registered in
    ''' InizializzaTabelle.
    ''' </summary>
    Protected Overrides Sub InizializzaOggetti()
        Me.DataSetName = "ProgettoDataSet"
        Me.F_TypedTables = New ProgettoTypedTables(Me)
    End Sub

#End Region


End Class
