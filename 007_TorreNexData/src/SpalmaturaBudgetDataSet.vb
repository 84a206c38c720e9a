' Assembles the dataset behind the budget-spreading screen from six tables: Progetto, Item,
' Subitem1, Subitem2, Budget and NonOrdinato. InizializzaTabelle registers them under the TLB_
' names, InizializzaRelazioni links them through shared ID columns, and InizializzaOggetti names
' the dataset and creates the typed accessor. The relations form the chain Progetto, Item,
' Subitem1, while each Budget and NonOrdinato row is linked to both Subitem1 and Subitem2.
' Relations find tables by the TLB_ names, so the tables must be registered before the relations
' are built.
Option Explicit On

Imports Framework.Data

''' <summary>
''' Gestisce tutte le tabelle utilizzate nella maschera di 
''' spalmatura del budget
''' </summary>
''' <remarks>
''' Torna utile per scrivere nel dataset tutte le modifiche effettuate sulla
''' maschera
''' </remarks>
Public Class SpalmaturaBudgetDataSet
    Inherits BaseDataSet

#Region "Costanti"
    Public Const TLB_PROGETTO As String = "Progetto"
    Public Const TLB_ITEM As String = "Item"
    Public Const TLB_SUBITEM1 As String = "Subitem1"
    Public Const TLB_SUBITEM2 As String = "Subitem2"
    Public Const TLB_BUDGET As String = "Budget"
    Public Const TLB_NONORDINATO As String = "NonOrdinato"

    'FK e PK per relazioni tra le tabelle
    Public Const REL_SUBITEM1_BUDGET_1 As String = "Subitem1Budget_1"
    Public Const REL_SUBITEM2_BUDGET_1 As String = "Subitem2Budget_1"

    Public Const REL_SUBITEM1_NONORDINATO As String = "Subitem1NonOrdinato"
    Public Const REL_SUBITEM2_NONORDINATO As String = "Subitem2NonOrdinato"

    Public Const REL_ITEM_SUBITEM1 As String = "ItemSubitem1"

    Public Const REL_PROGETTO_ITEM As String = "ProgettoItem"

#End Region

#Region "Proprieta'"
    Public Overloads ReadOnly Property TypedTables() As SpalmaturaBudgetTypedTables
        Get
            ' Returns the accessor created in InizializzaOggetti; before that method runs, this is
            ' Nothing.
            Return CType(MyBase.F_TypedTables, SpalmaturaBudgetTypedTables)
        End Get
    End Property
#End Region

#Region "Metodi"

    ''' <summary>
    ''' Each table is created fresh and registered under its TLB_ name. The typed properties below
    ''' look tables up by that same name, so a mismatch would make them return Nothing.
    ''' </summary>
    Protected Overrides Sub InizializzaTabelle()
        'Aggiunge i nomi delle tabelle alla collection
        AggiungiTabella(New ProgettoTable, TLB_PROGETTO, False, True)
        AggiungiTabella(New ItemTable, TLB_ITEM, False, True)
        AggiungiTabella(New Subitem1Table, TLB_SUBITEM1, False, True)
        AggiungiTabella(New Subitem2Table, TLB_SUBITEM2, False, True)
        AggiungiTabella(New BudgetTable, TLB_BUDGET, False, True)
        AggiungiTabella(New NonOrdinatoTable, TLB_NONORDINATO, False, True)

    End Sub

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        ' Returning False keeps the Relations collection out of the DataSet's serialized form, so
        ' the relations here exist only as InizializzaRelazioni creates them.
        Return False
    End Function

    Protected Overrides Sub InizializzaRelazioni()
        ' Each call pairs a column of the first table with the same-named ID column of the second,
        ' and all six pass Rule.None followed by Rule.Cascade. Budget gets two links, this one
        ' through IDSubitem1 and the next through IDSubitem2.
        CreaEAggiungiRelazione(REL_SUBITEM1_BUDGET_1, _
                               Tables(TLB_SUBITEM1).Columns("IDSubitem1"), _
                               Tables(TLB_BUDGET).Columns("IDSubitem1"), _
                               Rule.None, Rule.Cascade)

        CreaEAggiungiRelazione(REL_SUBITEM2_BUDGET_1, _
                               Tables(TLB_SUBITEM2).Columns("IDSubitem2"), _
                               Tables(TLB_BUDGET).Columns("IDSubitem2"), _
                               Rule.None, Rule.Cascade)

        ' NonOrdinato is linked the same way as Budget, once through IDSubitem1 and once through
        ' IDSubitem2.
        CreaEAggiungiRelazione(REL_SUBITEM1_NONORDINATO, _
                               Tables(TLB_SUBITEM1).Columns("IDSubitem1"), _
                               Tables(TLB_NONORDINATO).Columns("IDSubitem1"), _
                               Rule.None, Rule.Cascade)

        CreaEAggiungiRelazione(REL_SUBITEM2_NONORDINATO, _
                               Tables(TLB_SUBITEM2).Columns("IDSubitem2"), _
                               Tables(TLB_NONORDINATO).Columns("IDSubitem2"), _
                               Rule.None, Rule.Cascade)

        ' Item and Progetto links build the upper chain; Subitem2 has no parent relation in this
        ' dataset, unlike in Subitem2DataSet.
        CreaEAggiungiRelazione(REL_ITEM_SUBITEM1, _
                               Tables(TLB_ITEM).Columns("IDItem"), _
                               Tables(TLB_SUBITEM1).Columns("IDItem"), _
                               Rule.None, Rule.Cascade)
        CreaEAggiungiRelazione(REL_PROGETTO_ITEM, _
                               Tables(TLB_PROGETTO).Columns("IDProgetto"), _
                               Tables(TLB_ITEM).Columns("IDProgetto"), _
                               Rule.None, Rule.Cascade)

    End Sub

    Protected Overrides Sub InizializzaOggetti()
        ' Gives the dataset its name and binds the typed accessor to this instance, which
        ' TypedTables then casts back.
        DataSetName = "SpalmaturaBudgetDataSet"
        F_TypedTables = New SpalmaturaBudgetTypedTables(Me)

    End Sub

#End Region

#Region "Classe TypedTables"
    ''' <summary>
    ''' Each property casts the table found under its TLB_ name; a table of a different class under
    ''' that name would raise InvalidCastException.
    ''' </summary>
    Public Class SpalmaturaBudgetTypedTables
        Inherits clsDataTables

        Public Sub New(ByVal dtstDataSet As SpalmaturaBudgetDataSet)
            MyBase.New(dtstDataSet)
        End Sub

#Region "Tabelle"
        Public ReadOnly Property Subitem1() As Subitem1Table
            Get
                Return CType(F_DataSet.Tables(TLB_SUBITEM1), Subitem1Table)
            End Get
        End Property

        Public ReadOnly Property Subitem2() As Subitem2Table
            Get
                Return CType(F_DataSet.Tables(TLB_SUBITEM2), Subitem2Table)
            End Get
        End Property

        Public ReadOnly Property Budget() As BudgetTable
            Get
                Return CType(F_DataSet.Tables(TLB_BUDGET), BudgetTable)
            End Get
        End Property

        Public ReadOnly Property NonOrdinato() As NonOrdinatoTable
            Get
                Return CType(F_DataSet.Tables(TLB_NONORDINATO), NonOrdinatoTable)
            End Get
        End Property

        Public ReadOnly Property Item() As ItemTable
            Get
                Return CType(F_DataSet.Tables(TLB_ITEM), ItemTable)
            End Get
        End Property

        Public ReadOnly Property Progetto() As ProgettoTable
            Get
                Return CType(F_DataSet.Tables(TLB_PROGETTO), ProgettoTable)
            End Get
        End Property
#End Region

    End Class
#End Region


End Class
