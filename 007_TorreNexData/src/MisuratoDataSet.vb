' Defines a typed dataset holding a single Misurato table. InizializzaTabelle registers the table
' under TLB_MISURATO. InizializzaOggetti names the dataset and builds the MisuratoTypedTables
' wrapper, which casts the registered table back to MisuratoTable on each access. There are no
' relations, so InizializzaRelazioni is left empty.
Imports Framework.Data

Public Class MisuratoDataSet : Inherits BaseDataSet

#Region " Nomi tabelle "

    Public Const TLB_MISURATO As String = "Misurato"

#End Region


#Region " Costruttore "

    Public Sub New()
        MyBase.New()
    End Sub

#End Region


#Region " Proprietà "

    Public Overridable Shadows ReadOnly Property TypedTables() As MisuratoTypedTables
        Get
            Return Me.F_TypedTables
        End Get
    End Property


    Public Class MisuratoTypedTables : Inherits clsDataTables

        Public Sub New(ByVal dtstDataSet As MisuratoDataSet)
            MyBase.New(dtstDataSet)
        End Sub


        Public Overridable ReadOnly Property Misurato() As MisuratoTable
            Get
                ' Looks the table up by the TLB_MISURATO key. If no table has that name, the
                ' lookup yields Nothing; if the table is of another type, the cast raises
                ' InvalidCastException.
                Return CType(Me.F_DataSet.Tables(TLB_MISURATO), MisuratoTable)
            End Get
        End Property

    End Class

#End Region


#Region " Inizializzazioni "

    Protected Overrides Sub InizializzaTabelle()
        Me.AggiungiTabella(New MisuratoTable(), TLB_MISURATO, False, True)
    End Sub

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    Protected Overrides Sub InizializzaRelazioni()
	End Sub

    Protected Overrides Sub InizializzaOggetti()
        Me.DataSetName = "MisuratoDataSet"
        Me.F_TypedTables = New MisuratoTypedTables(Me)
    End Sub

#End Region


End Class
