''' <summary>
''' Wraps a table's DataRowCollection so rows can be read by index as ProgettoTypedRow. The indexer
''' casts each stored DataRow to that type, and Add appends to the same underlying collection but is
''' Private to this class.
''' </summary>
Public Class ProgettoTypedRowCollection
    Inherits Framework.Data.clsDataRowCollection

#Region " Indicizzatore Collezione "

    Public Sub New(ByVal tprwcRecords As DataRowCollection)
        MyBase.New()
        F_Records = tprwcRecords
    End Sub

    Default Public Overridable ReadOnly Property Item(ByVal intIndex As Integer) As ProgettoTypedRow
        Get
            Return CType(F_Records.Item(intIndex), ProgettoTypedRow)
        End Get
    End Property
#End Region

#Region " Metodo Add "

    Private Overloads Sub Add(ByVal Record As ProgettoTypedRow)

        F_Records.Add(Record)
    End Sub
#End Region
End Class
