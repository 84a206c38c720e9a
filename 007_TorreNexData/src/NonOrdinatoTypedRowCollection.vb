''' <summary>
''' Wraps a table's DataRowCollection so rows come back by index already cast to
''' NonOrdinatoTypedRow. The cast fails unless the table creates rows of that type.
''' </summary>
Public Class NonOrdinatoTypedRowCollection
    Inherits Framework.Data.clsDataRowCollection
    Public Sub New(ByVal tprwcRecords As System.Data.DataRowCollection)
        F_Records = tprwcRecords
    End Sub

    Default Public ReadOnly Property Item(ByVal intIndex As Integer) As NonOrdinatoTypedRow
        Get
            Return CType(F_Records.Item(intIndex), NonOrdinatoTypedRow)
        End Get
    End Property

    Private Overloads Sub Add(ByVal Record As NonOrdinatoTypedRow)
        F_Records.Add(Record)
    End Sub

End Class
