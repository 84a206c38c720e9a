' Wraps the DataRowCollection given to the constructor so callers read rows by index already cast
' to MisuratoTypedRow; the cast throws InvalidCastException for a row of any other type.
Imports System.Data
Imports Framework.Data

Public Class MisuratoTypedRowCollection
    Inherits clsDataRowCollection

#Region " Costruttori "
    Public Sub New(ByVal tprwcRecords As DataRowCollection)
        F_Records = tprwcRecords
    End Sub
#End Region

    Default Public ReadOnly Property Item(ByVal intIndex As Integer) As MisuratoTypedRow
        Get
            Return CType(F_Records(intIndex), MisuratoTypedRow)
        End Get
    End Property

    Private Overloads Sub Add(ByVal Record As MisuratoTypedRow)
        F_Records.Add(Record)
    End Sub
End Class
