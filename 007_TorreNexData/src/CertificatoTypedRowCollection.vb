Imports Framework.Data

''' <summary>
''' Exposes the table's DataRowCollection as CertificatoTypedRow items. The constructor keeps a
''' reference to the collection, so rows added to the table later also appear here.
''' </summary>
Public Class CertificatoTypedRowCollection
    Inherits clsDataRowCollection

#Region "Constructors"

    ''' <summary>
    ''' Classe CertificatoTypedRowCollection, costruisce un nuovo
    ''' oggetto.
    ''' </summary>
    Public Sub New(ByVal tprwcRecords As DataRowCollection)
        MyBase.new()
        F_Records = tprwcRecords
    End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Indica lo i-esimo record della collezione, dato il suo indice.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal intIndex As Integer) As CertificatoTypedRow
        Get
            Return DirectCast(F_Records.Item(intIndex), CertificatoTypedRow)
        End Get
    End Property

#End Region


#Region "Private Methods"

    Private Sub Add(ByVal Record As CertificatoTypedRow)
        F_Records.Add(Record)
    End Sub

#End Region

End Class
