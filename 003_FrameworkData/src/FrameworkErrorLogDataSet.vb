''' <summary>
''' Data set holding the FrameworkErrorLog table alone.
''' </summary>
Public Class FrameworkErrorLogDataSet
    Inherits BaseDataSet

    ''' <summary>
    ''' Used both when adding the table and when the typed accessor fetches it back, so the two
    ''' always agree on the name.
    ''' </summary>
    Public Const TLB_FRAMEWORKERRORLOG As String = "FrameworkErrorLog"

    Public ReadOnly Property TypedTables() As FrameworkErrorLogTypedTables
        Get
            Return CType(F_TypedTables, FrameworkErrorLogTypedTables)
        End Get
    End Property

    Protected Overrides Sub InizializzaTabelle()
        ' The table gets this name, compares strings without regard to case and is added to
        ' Tables.
        AggiungiTabella(New FrameworkErrorLogTable(), TLB_FRAMEWORKERRORLOG, False, True)
    End Sub

    Protected Overrides Sub InizializzaOggetti()
        DataSetName = "FrameworkErrorLogDataSet"
        ' Runs after InizializzaTabelle in the base constructor, so the table is already
        ' registered when the accessors are created.
        F_TypedTables = New FrameworkErrorLogTypedTables(Me)
    End Sub

    Public Class FrameworkErrorLogTypedTables
        Inherits clsDataTables

        Public Sub New(ByVal dtstDataSet As DataSet)
            MyBase.New(dtstDataSet)
        End Sub

        Public ReadOnly Property FrameworkErrorLog() As FrameworkErrorLogTable
            Get
                Return CType(F_DataSet.Tables(TLB_FRAMEWORKERRORLOG), FrameworkErrorLogTable)
            End Get
        End Property
    End Class

End Class
