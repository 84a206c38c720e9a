' Puts the Incasso table into a one-table dataset with a typed accessor, IncassoTypedTables,
' created in InizializzaOggetti and returned by TypedTables.
Imports Framework.Data
Public Class IncassoDataSet
    Inherits BaseDataSet

    Public Const TLB_INCASSO As String = "Incasso"

    Public Overridable ReadOnly Property TypedTables() As IncassoTypedTables
        Get
            ' Until InizializzaOggetti has assigned F_TypedTables, the cast yields Nothing.
            Return CType(F_TypedTables, IncassoTypedTables)
        End Get
    End Property

    Protected Overrides Sub InizializzaTabelle()
        AggiungiTabella(New IncassoTable(), TLB_INCASSO, False, True)
    End Sub

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Empty because the dataset has a single table.
    ''' </summary>
    Protected Overrides Sub InizializzaRelazioni()

    End Sub

    Protected Overrides Sub InizializzaOggetti()
        DataSetName = "IncassoDataSet"
        F_TypedTables = New IncassoTypedTables(Me)
    End Sub


    Public Class IncassoTypedTables
        Inherits clsDataTables

        Public Overridable ReadOnly Property Incasso() As IncassoTable
            Get
                Return CType(F_DataSet.Tables(TLB_INCASSO), IncassoTable)
            End Get
        End Property

        Public Sub New(ByVal dtstDataSet As IncassoDataSet)
            MyBase.New(dtstDataSet)
        End Sub

    End Class
End Class
