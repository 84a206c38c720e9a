' Holds the project hierarchy tables Progetto, Item, Subitem1 and Subitem2 together with
' SILCredito rows. SILCredito is linked only to its two sub-item parents, and the hierarchy tables
' themselves are not linked to one another. Table-name constants tie the registration in
' InizializzaTabelle to the typed lookups and the relation setup. InizializzaOggetti installs the
' wrapper that TypedTables returns.
Imports Framework.Data

Public Class SILCreditoDataSet
    Inherits BaseDataSet

#Region " Definizioni delle costanti per le tabelle "

    Public Const TLB_PROGETTO As String = "Progetto"
    Public Const TLB_ITEM As String = "Item"
    Public Const TLB_SUBITEM1 As String = "Subitem1"
    Public Const TLB_SUBITEM2 As String = "Subitem2"
    Public Const TLB_SILCREDITO As String = "SILCredito"

#End Region

#Region " Definizioni delle costanti per le relazioni "

    ''' <summary>
    ''' SILCredito rows carry both IDSubitem1 and IDSubitem2, so a row can be a child of a Subitem1
    ''' row, a Subitem2 row, or both.
    ''' </summary>
    Public Const REL_SUBITEM1_SILCREDITO As String = "Subitem1SILCredito"
    Public Const REL_SUBITEM2_SILCREDITO As String = "Subitem2SILCredito"
#End Region

#Region " Accesso fortemente tipizzato alle tabelle "

    ''' <summary>
    ''' Casts the wrapper stored by InizializzaOggetti and throws InvalidCastException if
    ''' F_TypedTables holds another type.
    ''' </summary>
    Public Overloads Overridable ReadOnly Property TypedTables() As SILCreditoTypedTables
        Get
            Return DirectCast(MyBase.F_TypedTables, SILCreditoTypedTables)
        End Get
    End Property

    Public Class SILCreditoTypedTables
        Inherits clsDataTables

        Public Sub New(ByVal dtstDataSet As SILCreditoDataSet)
            MyBase.New(dtstDataSet)
        End Sub

        ''' <summary>
        ''' Looked up by name on each call. It returns Nothing if the table is missing and throws
        ''' InvalidCastException on a type mismatch; the same holds for each property here.
        ''' </summary>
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

        Public Overridable ReadOnly Property SILCredito() As SILCreditoTable
            Get
                Return DirectCast(Me.F_DataSet.Tables(TLB_SILCREDITO), SILCreditoTable)
            End Get
        End Property

    End Class


#End Region

#Region " Metodi override di BaseDataSet "

    Protected Overrides Sub InizializzaTabelle()
        AggiungiTabella(New ProgettoTable, TLB_PROGETTO, False, True)
        AggiungiTabella(New ItemTable, TLB_ITEM, False, True)
        AggiungiTabella(New Subitem1Table, TLB_SUBITEM1, False, True)
        AggiungiTabella(New Subitem2Table, TLB_SUBITEM2, False, True)
        AggiungiTabella(New SILCreditoTable, TLB_SILCREDITO, False, True)
    End Sub

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' For example, a Subitem2 row with IDSubitem2 = 12 has as its children every SILCredito row
    ''' whose IDSubitem2 is 12. Progetto, Item, Subitem1 and Subitem2 get no relations among
    ''' themselves, so going from a project down to its SILCredito rows means matching ID values in
    ''' code. Both relations use the same Rule pair, None then Cascade.
    ''' </summary>
    Protected Overrides Sub InizializzaRelazioni()
        CreaEAggiungiRelazione(REL_SUBITEM1_SILCREDITO, Tables.Item(TLB_SUBITEM1).Columns("IDSubitem1"), Tables.Item(TLB_SILCREDITO).Columns("IDSubitem1"), System.Data.Rule.None, System.Data.Rule.Cascade)
        CreaEAggiungiRelazione(REL_SUBITEM2_SILCREDITO, Tables.Item(TLB_SUBITEM2).Columns("IDSubitem2"), Tables.Item(TLB_SILCREDITO).Columns("IDSubitem2"), System.Data.Rule.None, System.Data.Rule.Cascade)
    End Sub

    ''' <summary>
    ''' DataSetName is the root element name in the data set's XML form, and the wrapper type
    ''' created here must match the type that TypedTables casts to.
    ''' </summary>
    Protected Overrides Sub InizializzaOggetti()
        MyBase.DataSetName = "SILCreditoDataSet"
        F_TypedTables = New SILCreditoTypedTables(Me)
    End Sub

#End Region

End Class
