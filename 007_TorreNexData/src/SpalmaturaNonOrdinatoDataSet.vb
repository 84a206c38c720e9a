' Assembles the dataset behind the screen that spreads unordered amounts, using the Item,
' Subitem1, Subitem2 and NonOrdinato tables. InizializzaTabelle registers the four tables,
' InizializzaRelazioni links them, and InizializzaOggetti names the dataset and creates the typed
' accessor. Each NonOrdinato row is linked to both Subitem1 and Subitem2, and Subitem1 is linked
' to Item. Unlike SpalmaturaBudgetDataSet, this dataset has no Progetto or Budget table.
Option Explicit On

Imports Framework.Data

''' <summary>
''' Gestisce tutte le tabelle utilizzate nella maschera di 
''' spalmatura del nonordinato
''' </summary>
''' <remarks>
''' Torna utile per scrivere nel dataset tutte le modifiche effettuate sulla
''' maschera
''' </remarks>
Public Class SpalmaturaNonOrdinatoDataSet
    Inherits BaseDataSet

#Region "Costanti"

    Public Const TLB_ITEM As String = "Item"
    Public Const TLB_SUBITEM1 As String = "Subitem1"
    Public Const TLB_SUBITEM2 As String = "Subitem2"
    Public Const TLB_NONORDINATO As String = "NonOrdinato"

    'FK e PK per relazioni tra le tabelle
    Public Const REL_SUBITEM1_NONORDINATO_1 As String = "Subitem1NonOrdinato_1"
    ''' <summary>
    ''' The two NonOrdinato relation names carry a _1 suffix, while REL_ITEM_SUBITEM1 has the same
    ''' value as in the other datasets.
    ''' </summary>
    Public Const REL_SUBITEM2_NONORDINATO_1 As String = "Subitem2NonOrdinato_1"
    Public Const REL_ITEM_SUBITEM1 As String = "ItemSubitem1"
#End Region

#Region "Proprieta'"
    Public Overloads ReadOnly Property TypedTables() As SpalmaturaNonOrdinatoTypedTables
        Get
            ' Is Nothing until InizializzaOggetti has assigned the accessor.
            Return CType(MyBase.F_TypedTables, SpalmaturaNonOrdinatoTypedTables)
        End Get
    End Property
#End Region

#Region "Metodi"

    ''' <summary>
    ''' Registration names must match the TLB_ names used by InizializzaRelazioni and the typed
    ''' properties, or those lookups return Nothing.
    ''' </summary>
    Protected Overrides Sub InizializzaTabelle()
        'Aggiunge i nomi delle tabelle alla collection
        AggiungiTabella(New ItemTable, TLB_ITEM, False, True)
        AggiungiTabella(New Subitem1Table, TLB_SUBITEM1, False, True)
        AggiungiTabella(New Subitem2Table, TLB_SUBITEM2, False, True)
        AggiungiTabella(New NonOrdinatoTable, TLB_NONORDINATO, False, True)

    End Sub

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        ' The Relations collection is left out of serialization, so these relations exist only as
        ' InizializzaRelazioni builds them.
        Return False
    End Function

    Protected Overrides Sub InizializzaRelazioni()
        ' Tables are found by name, so this requires InizializzaTabelle to have run first; a
        ' missing table would fail with NullReferenceException on Columns.
        CreaEAggiungiRelazione(REL_SUBITEM1_NONORDINATO_1, _
                               Tables(TLB_SUBITEM1).Columns("IDSubitem1"), _
                               Tables(TLB_NONORDINATO).Columns("IDSubitem1"), _
                               Rule.None, Rule.Cascade)
        ' NonOrdinato gets a second link, through IDSubitem2; both relations pass Rule.None
        ' followed by Rule.Cascade.
        CreaEAggiungiRelazione(REL_SUBITEM2_NONORDINATO_1, _
                               Tables(TLB_SUBITEM2).Columns("IDSubitem2"), _
                               Tables(TLB_NONORDINATO).Columns("IDSubitem2"), _
                               Rule.None, Rule.Cascade)

        ' Item to Subitem1 is the only link above the Subitem1 level; Subitem2 has no parent
        ' relation here.
        CreaEAggiungiRelazione(REL_ITEM_SUBITEM1, _
                                Tables(TLB_ITEM).Columns("IDItem"), _
                                Tables(TLB_SUBITEM1).Columns("IDItem"), _
                                Rule.None, Rule.Cascade)
    End Sub

    Protected Overrides Sub InizializzaOggetti()
        DataSetName = "SpalmaturaNonOrdinatoDataSet"
        ' Binds the typed accessor to this instance.
        F_TypedTables = New SpalmaturaNonOrdinatoTypedTables(Me)

    End Sub

#End Region

#Region "Classe TypedTables"
    ''' <summary>
    ''' Each property casts the table registered under its TLB_ name, returning Nothing if no table
    ''' has that name.
    ''' </summary>
    Public Class SpalmaturaNonOrdinatoTypedTables
        Inherits clsDataTables

        Public Sub New(ByVal dtstDataSet As SpalmaturaNonOrdinatoDataSet)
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
#End Region

    End Class
#End Region

End Class
