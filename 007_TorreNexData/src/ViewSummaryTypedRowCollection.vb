' Presents a supplied DataRowCollection through the inherited F_Records member, so callers read
' each row by zero-based index as a ViewSummaryTypedRow rather than a plain row.
Imports Framework.Data

Public Class ViewSummaryTypedRowCollection
    Inherits clsDataRowCollection

    Public Sub New(ByVal tprwcRecords As DataRowCollection)
        F_Records = tprwcRecords
    End Sub

    Public Shadows Default ReadOnly Property Item(ByVal intIndex As Integer) As ViewSummaryTypedRow
        Get
            Return F_Records(intIndex)
        End Get
    End Property

    Private Sub Add(ByVal Record As ViewSummaryTypedRow)

        F_Records.Add(Record)

    End Sub

End Class
