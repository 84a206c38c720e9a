Imports TorreNex.Data
Imports Xunit

''' <summary>
''' The framework rules the jobs rest on: new keys reach the children, copies stay typed.
''' </summary>
Public Class FrameworkDataTests

    Private Shared Function ProgettoConItem(ByRef riga As ItemTypedRow) As ProgettoDataSet
        Dim ds As New ProgettoDataSet()
        Dim prj As ProgettoTypedRow = ds.TypedTables.Progetto.NewRow
        prj.TypedItems.Progetto = "Prova"
        ds.TypedTables.Progetto.Rows.Add(prj)
        riga = ds.TypedTables.Item.NewRow
        riga.TypedItems.IDProgetto = prj.TypedItems.IDProgetto
        riga.TypedItems.Codice = "01"
        ds.TypedTables.Item.Rows.Add(riga)
        Return ds
    End Function

    <Fact>
    Public Sub NewParentKeyCascadesToChildren()
        Dim item As ItemTypedRow = Nothing
        Dim ds As ProgettoDataSet = ProgettoConItem(item)
        Dim prj As ProgettoTypedRow = ds.TypedTables.Progetto.TypedRows(0)
        ' As the save does with the database's new id.
        ds.Tables("Progetto").Columns("IDProgetto").ReadOnly = False
        prj.TypedItems.IDProgetto = 57
        Assert.Equal(57, item.TypedItems.IDProgetto)
        ' Deleting the parent removes the child in the same set.
        prj.Delete()
        Assert.Equal(DataRowState.Detached, item.RowState)
    End Sub

    <Fact>
    Public Sub CopyKeepsTypedTablesAndRows()
        Dim item As ItemTypedRow = Nothing
        Dim copia As ProgettoDataSet = CType(ProgettoConItem(item).Copy(), ProgettoDataSet)
        Assert.Equal("01", copia.TypedTables.Item.TypedRows(0).TypedItems.Codice)
        Assert.IsType(Of ItemTypedRow)(copia.TypedTables.Item.Select()(0))
        Assert.Equal(1, copia.Relations(ProgettoDataSet.REL_PROGETTO_ITEM).ChildTable.Rows.Count)
        Assert.True(copia.TypedTables.Item.TypedRows(0).IsNull.Descrizione)
        Assert.Null(copia.TypedTables.Item.TypedRows(0).TypedItems.Descrizione)
    End Sub

End Class
