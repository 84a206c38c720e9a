' Defines a typed dataset holding only the Predecessore table, with no relations.
' InizializzaTabelle registers the table under TLB_PREDECESSORE, and InizializzaOggetti builds the
' PredecessoreTypedTables wrapper through which callers reach it as a PredecessoreTable.
Imports Framework.Data

Public Class PredecessoreDataSet : Inherits BaseDataSet

#Region " Nomi tabelle "

    Public Const TLB_PREDECESSORE As String = "Predecessore"

#End Region


#Region " Costruttore "

    Public Sub New()
        MyBase.New()
    End Sub

#End Region


#Region " Proprietà "

    Public Overridable Shadows ReadOnly Property TypedTables() As PredecessoreTypedTables
        Get
            Return Me.F_TypedTables
        End Get
    End Property


    Public Class PredecessoreTypedTables : Inherits clsDataTables

        Public Sub New(ByVal dtstDataSet As PredecessoreDataSet)
            MyBase.New(dtstDataSet)
        End Sub


        Public Overridable ReadOnly Property Predecessore() As PredecessoreTable
            Get
                ' Casts the table found under TLB_PREDECESSORE. A missing name gives Nothing, and
                ' a table of another type raises InvalidCastException.
                Return CType(Me.F_DataSet.Tables(TLB_PREDECESSORE), PredecessoreTable)
            End Get
        End Property

    End Class

#End Region


#Region " Inizializzazioni "

    Protected Overrides Sub InizializzaTabelle()
        Me.AggiungiTabella(New PredecessoreTable(), TLB_PREDECESSORE, False, True)
    End Sub

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' With a single table there is nothing to link, so no relation is created.
    ''' </summary>
    Protected Overrides Sub InizializzaRelazioni()
	End Sub

    Protected Overrides Sub InizializzaOggetti()
        Me.DataSetName = "PredecessoreDataSet"
        Me.F_TypedTables = New PredecessoreTypedTables(Me)
    End Sub

#End Region


End Class
