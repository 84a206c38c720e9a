' Defines a typed dataset carrying three independent tables: ViewBudgetItem, ViewBudgetSubitem1
' and Subitem2. They are registered by name in InizializzaTabelle and reached through the
' ProgettoBudgetTypedTables wrapper that InizializzaOggetti creates. InizializzaRelazioni adds
' nothing, so no relation ties the rows of one table to another.
Imports Framework.Data

Public Class ProgettoBudgetDataSet : Inherits BaseDataSet

#Region " Nomi tabelle "

    Public Const TLB_VIEWBUDGETITEM As String = "ViewBudgetItem"
    Public Const TLB_VIEWBUDGETSUBITEM1 As String = "ViewBudgetSubitem1"
    ''' <summary>
    ''' The name matches the Subitem2 tables of ProgettoDataSet and OSMDataSet, but each dataset
    ''' builds its own Subitem2Table instance in InizializzaTabelle.
    ''' </summary>
    Public Const TLB_SUBITEM2 As String = "Subitem2"

#End Region


#Region " Costruttore "

    Public Sub New()
        MyBase.New()
    End Sub

#End Region


#Region " Proprietà "

    Public Overridable Shadows ReadOnly Property TypedTables() As ProgettoBudgetTypedTables
        Get
            Return Me.F_TypedTables
        End Get
    End Property


    Public Class ProgettoBudgetTypedTables : Inherits clsDataTables

        Public Sub New(ByVal dtstDataSet As ProgettoBudgetDataSet)
            MyBase.New(dtstDataSet)
        End Sub


        Public Overridable ReadOnly Property ViewBudgetItem() As ViewBudgetItemTable
            Get
                Return CType(Me.F_DataSet.Tables(TLB_VIEWBUDGETITEM), ViewBudgetItemTable)
            End Get
        End Property

        Public Overridable ReadOnly Property ViewBudgetSubitem1() As ViewBudgetSubitem1Table
            Get
                Return CType(Me.F_DataSet.Tables(TLB_VIEWBUDGETSUBITEM1), ViewBudgetSubitem1Table)
            End Get
        End Property

        Public Overridable ReadOnly Property Subitem2() As Subitem2Table
            Get
                Return CType(Me.F_DataSet.Tables(TLB_SUBITEM2), Subitem2Table)
            End Get
        End Property

    End Class

#End Region


#Region " Inizializzazioni "

    Protected Overrides Sub InizializzaTabelle()
        Me.AggiungiTabella(New ViewBudgetItemTable(), TLB_VIEWBUDGETITEM, False, True)
        Me.AggiungiTabella(New ViewBudgetSubitem1Table(), TLB_VIEWBUDGETSUBITEM1, False, True)
        Me.AggiungiTabella(New Subitem2Table(), TLB_SUBITEM2, False, True)
    End Sub

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Left empty, so there is no relation to navigate between these tables; moving between their
    ''' rows has to be done by matching key values directly.
    ''' </summary>
    Protected Overrides Sub InizializzaRelazioni()
    End Sub

    Protected Overrides Sub InizializzaOggetti()
        Me.DataSetName = "ProgettoBudgetDataSet"
        Me.F_TypedTables = New ProgettoBudgetTypedTables(Me)
    End Sub

#End Region


End Class
