''' <summary>
''' Typed view over a table's own Rows collection.
''' </summary>
Public MustInherit Class clsDataRowCollection

    Protected F_Records As DataRowCollection

    Protected Sub New()
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return F_Records.Count
        End Get
    End Property

End Class

''' <summary>
''' Typed column accessors: each subclass property looks its column up by name in F_DataTable.
''' </summary>
Public MustInherit Class clsDataColumns

    Protected F_DataTable As DataTable

    Protected Sub New()
    End Sub

End Class

''' <summary>
''' Typed table accessors: each subclass property looks its table up by name in F_DataSet, so they
''' keep working after Copy or Reset.
''' </summary>
Public MustInherit Class clsDataTables

    Protected F_DataSet As DataSet

    Protected Sub New(ByVal dtstDataSet As DataSet)
        F_DataSet = dtstDataSet
    End Sub

End Class
