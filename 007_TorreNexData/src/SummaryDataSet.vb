' Holds two query tables, ViewSummary and ViewDettaglioSummary, registered under the TLB_ names.
' InizializzaOggetti names the dataset and creates the typed accessor through which callers reach
' both tables. No relation links the two, so each is filled and read on its own.
Option Explicit On

Imports Framework.Data

''' <summary>
''' Gestisce le Viste utilizzate per effettuare le interrogazioni
''' per la summary/quadro rapporti
''' </summary>
Public Class SummaryDataSet
    Inherits BaseDataSet
#Region "Costanti"
    Public Const TLB_VIEWSUMMARY As String = "ViewSummary"
    Public Const TLB_VIEWDETTAGLIOSUMMARY As String = "ViewDettaglioSummary"

#End Region

#Region "Proprieta'"
    Public Overloads ReadOnly Property TypedTables() As SummaryTypedTables
        Get
            Return CType(MyBase.F_TypedTables, SummaryTypedTables)
        End Get
    End Property
#End Region

#Region "Metodi"

    ''' <summary>
    ''' The TLB_ names used here are the same ones the typed properties look up, so the two must
    ''' stay identical.
    ''' </summary>
    Protected Overrides Sub InizializzaTabelle()
        'Aggiunge i nomi delle tabelle alla collection
        AggiungiTabella(New ViewSummaryTable, TLB_VIEWSUMMARY, False, True)
        AggiungiTabella(New ViewDettaglioSummaryTable, TLB_VIEWDETTAGLIOSUMMARY, False, True)

    End Sub

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Left empty: the two tables are independent, so there is nothing for the disabled relation
    ''' serialization above to skip.
    ''' </summary>
    Protected Overrides Sub InizializzaRelazioni()

    End Sub

    Protected Overrides Sub InizializzaOggetti()
        DataSetName = "SummaryDataSet"
        F_TypedTables = New SummaryTypedTables(Me)

    End Sub

#End Region

#Region "Classe TypedTables"
    ''' <summary>
    ''' Both properties cast by name and return Nothing if the table was not registered.
    ''' </summary>
    Public Class SummaryTypedTables
        Inherits clsDataTables

        Public Sub New(ByVal dtstDataSet As SummaryDataSet)
            MyBase.New(dtstDataSet)
        End Sub
#Region "Tabelle"
        Public ReadOnly Property ViewSummary() As ViewSummaryTable
            Get
                Return CType(F_DataSet.Tables(TLB_VIEWSUMMARY), ViewSummaryTable)
            End Get
        End Property
        Public ReadOnly Property ViewDettaglioSummary() As ViewDettaglioSummaryTable
            Get
                Return CType(F_DataSet.Tables(TLB_VIEWDETTAGLIOSUMMARY), ViewDettaglioSummaryTable)
            End Get
        End Property
#End Region
    End Class
#End Region
End Class
