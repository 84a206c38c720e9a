''' <summary>
''' Indexes a plain DataRowCollection and casts each row; a row of another type throws
''' InvalidCastException.
''' </summary>
Public Class FrameworkErrorLogTypedRowCollection
    Inherits Framework.Data.clsDataRowCollection

    Public Sub New(ByVal tprwcRecords As System.Data.DataRowCollection)
        F_Records = tprwcRecords
    End Sub

    Public Default ReadOnly Property Item(ByVal intIndex As Integer) As FrameworkErrorLogTypedRow
        Get
            Return CType(F_Records(intIndex), FrameworkErrorLogTypedRow)
        End Get
    End Property

End Class
