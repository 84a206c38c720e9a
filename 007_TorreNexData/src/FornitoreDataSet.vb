' Holds the ViewFornitori table in a dataset and reaches it through FornitoreTypedTables.
' InizializzaOggetti builds that accessor, and the TypedTables property casts it back.
Imports Framework.Data
Public Class FornitoreDataSet
    Inherits BaseDataSet

    Public Const TLB_VIEWFORNITORI As String = "ViewFornitori"

    Public Overridable ReadOnly Property TypedTables() As FornitoreTypedTables
        Get
            Return CType(F_TypedTables, FornitoreTypedTables)
        End Get
    End Property

    Protected Overrides Sub InizializzaTabelle()
        AggiungiTabella(New ViewFornitoriTable(), TLB_VIEWFORNITORI, False, True)
    End Sub

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Left empty because a lone table has no partner for a relation.
    ''' </summary>
    Protected Overrides Sub InizializzaRelazioni()

    End Sub

    Protected Overrides Sub InizializzaOggetti()
        DataSetName = "FornitoreDataSet"
        F_TypedTables = New FornitoreTypedTables(Me)
    End Sub


    Public Class FornitoreTypedTables
        Inherits clsDataTables

        ''' <summary>
        ''' Resolves the table by the constant that InizializzaTabelle registered it under, so both
        ''' must use the same string.
        ''' </summary>
        Public Overridable ReadOnly Property ViewFornitori() As ViewFornitoriTable
            Get
                Return CType(F_DataSet.Tables(TLB_VIEWFORNITORI), ViewFornitoriTable)
            End Get
        End Property

        Public Sub New(ByVal dtstDataSet As FornitoreDataSet)
            MyBase.New(dtstDataSet)
        End Sub

    End Class
End Class
