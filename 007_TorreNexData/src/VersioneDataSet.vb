' Holds the single Versione table, registered under TLB_VERSIONE. InizializzaOggetti names the
' dataset and creates the typed accessor that returns that table.
Option Explicit On

Imports Framework.Data

''' <summary>
''' Gestisce tutte le tabelle coinvolte nella determinazione e
''' gestione della versione
''' </summary>
Public Class VersioneDataSet
    Inherits BaseDataSet
#Region "Costanti"
    Public Const TLB_VERSIONE As String = "Versione"

#End Region

#Region "Proprieta'"
    Public Overloads ReadOnly Property TypedTables() As VersioneTypedTables
        Get
            Return CType(MyBase.F_TypedTables, VersioneTypedTables)
        End Get
    End Property
#End Region

#Region "Metodi"

    ''' <summary>
    ''' The TypedTables property looks the table up by this same name.
    ''' </summary>
    Protected Overrides Sub InizializzaTabelle()
        'Aggiunge i nomi delle tabelle alla collection
        AggiungiTabella(New VersioneTable, TLB_VERSIONE, False, True)

    End Sub

    Protected Overrides Function ShouldSerializeRelations() As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Left empty because one table has nothing to relate to.
    ''' </summary>
    Protected Overrides Sub InizializzaRelazioni()

    End Sub

    Protected Overrides Sub InizializzaOggetti()
        DataSetName = "VersioneDataSet"
        F_TypedTables = New VersioneTypedTables(Me)

    End Sub

#End Region

#Region "Classe TypedTables"
    ''' <summary>
    ''' The Versione property returns Nothing if no table is registered under TLB_VERSIONE.
    ''' </summary>
    Public Class VersioneTypedTables
        Inherits clsDataTables

        Public Sub New(ByVal dtstDataSet As VersioneDataSet)
            MyBase.New(dtstDataSet)
        End Sub
#Region "Tabelle"
        Public ReadOnly Property Versione() As VersioneTable
            Get
                Return CType(F_DataSet.Tables(TLB_VERSIONE), VersioneTable)
            End Get
        End Property
#End Region
    End Class
#End Region
End Class
