Imports Framework.Data
Imports TorreNex.Business
Imports TorreNex.Data
Imports TorreNex.Parameters
Imports Xunit

''' <summary>
''' The archive jobs of MainWindow and NuovoProgettoWindow: start-up check, new project, list,
''' export and import, delete, error log.
''' </summary>
Public Class ArchivioTests

    <Fact>
    Public Sub StartupCheckBringsANewArchiveToVersion12AndPassesAgain()
        ' An empty string from the start-up check means no error on the fresh archive.
        Assert.Equal("", Archivio.Nuovo())
        ' After the check, the highest version row in the archive is 12.
        Assert.Equal(12, CInt(Archivio.Scalare("SELECT MAX(NumeroVersione) FROM Versione")))
        ' The next start finds the archive current.
        Assert.Equal("", Archivio.ControlloVersione())
    End Sub

    <Fact>
    Public Sub NewProjectFromTemplateGetsDatabaseIdsAndIsListed()
        Archivio.Nuovo()
        Dim id As Integer = Archivio.NuovoProgetto("Residenza")
        ' A positive id shows that the key the set gave the row was replaced by the one the
        ' database assigned.
        Assert.True(id > 0)
        Dim ds As ProgettoDataSet = Archivio.CaricaProgetto(id).Data
        Assert.True(ds.TypedTables.Item.Rows.Count > 0)
        Assert.True(ds.TypedTables.Subitem2.Rows.Count > 0)
        For Each riga As Subitem1TypedRow In ds.TypedTables.Subitem1.Rows
            Assert.True(riga.TypedItems.IDSubitem1 > 0)
            ' Every reloaded activity has a real id and finds its macro-activity in the same set.
            ' This shows the new parent keys reached the children during the save.
            Assert.NotNull(ds.TypedTables.Item.FindByIDItem(riga.TypedItems.IDItem))
        Next
        ' MainWindow.CaricaComboProgetti
        Dim elenco As New ProgettoBusiness(New ProgettoLoadDatasetParameter())
        Assert.True(elenco.Fill())
        ' Exactly one row matches on both name and id, so the list shows the new project once.
        Assert.Equal(1, elenco.Data.TypedTables.Progetto.Select("Progetto = 'Residenza' AND IDProgetto = " & id).Length)
    End Sub

    <Fact>
    Public Sub ExportedProjectImportsBackWithTheSameStructure()
        Archivio.Nuovo()
        Dim id As Integer = Archivio.NuovoProgetto("Scuola")
        ' This gives the project an Incasso row, which the export carries and the import must
        ' insert again. Dropping that table later makes the import's save fail.
        Archivio.Scalare("INSERT INTO Incasso (IDProgetto, ValorePrevisto) VALUES (" & id & ", 100)")
        Dim file As String = IO.Path.GetTempFileName()
        ' MainWindow.menuEsportaProgetto_Click
        Dim esporta As New ProgettoImportExportBusiness(New ProgettoImportExportLoadByIDProgettoDatasetParameter(id))
        Assert.True(esporta.Fill())
        ' The DiffGram keeps the rows' states. The rows come from a fresh Fill and are Unchanged,
        ' which is why ImportaProgetto marks them added after reading.
        esporta.Data.WriteXml(file, XmlWriteMode.DiffGram)
        Dim importa As ProgettoImportExportBusiness = Nothing
        ' importa is passed ByRef so that, on failure, the message comes from the very instance
        ' whose Update failed.
        Assert.True(ImportaProgetto(file, id, importa), If(importa.DBException Is Nothing, "", importa.DBException.Message))
        Dim nuovoId As Integer = importa.Data.TypedTables.Progetto.TypedRows(0).TypedItems.IDProgetto
        ' The import inserts the project as a new row, and in the same transaction it deletes the
        ' one it replaces. So the id must differ from the exported one.
        Assert.NotEqual(id, nuovoId)
        Dim prima As DataSet = esporta.Data
        Dim dopo As ProgettoDataSet = Archivio.CaricaProgetto(nuovoId).Data
        Assert.Equal("Scuola", dopo.TypedTables.Progetto.TypedRows(0).TypedItems.Progetto)
        Assert.Equal(prima.Tables("Item").Rows.Count, dopo.TypedTables.Item.Rows.Count)
        Assert.Equal(prima.Tables("Subitem1").Rows.Count, dopo.TypedTables.Subitem1.Rows.Count)
        Assert.Equal(prima.Tables("Subitem2").Rows.Count, dopo.TypedTables.Subitem2.Rows.Count)
        ' One project of that name is left: the old one went in the same transaction as the
        ' insert.
        Assert.Equal(1, CInt(Archivio.Scalare("SELECT COUNT(*) FROM Progetto WHERE Progetto = 'Scuola'")))
        ' When the imported rows cannot be saved, the project of the same name is kept whole.
        Archivio.Scalare("DROP TABLE Incasso")
        ' With Incasso gone, the imported rows cannot all be saved, so the import returns False.
        Assert.False(ImportaProgetto(file, nuovoId, importa))
        ' The structure of the project that was to be replaced is still all there. Its delete in
        ' the failed transaction was not kept.
        Assert.Equal(prima.Tables("Item").Rows.Count, Archivio.CaricaProgetto(nuovoId).Data.TypedTables.Item.Rows.Count)
        Assert.Equal(1, CInt(Archivio.Scalare("SELECT COUNT(*) FROM Progetto WHERE Progetto = 'Scuola'")))
    End Sub

    ''' <summary>
    ''' MainWindow.menuImportaProgetto_Click: read, mark added, then delete the same-name project
    ''' and save in one transaction.
    ''' </summary>
    Private Shared Function ImportaProgetto(ByVal file As String, ByVal IDProgettoEsistente As Integer, ByRef importa As ProgettoImportExportBusiness) As Boolean
        ' This empty load gives the tables the file is read into.
        importa = New ProgettoImportExportBusiness(New ProgettoImportExportLoadNuovoDatasetParameter)
        Assert.True(importa.Fill())
        ' The reader is closed as soon as the file has been read.
        Using lettore As System.Xml.XmlReader = System.Xml.XmlReader.Create(file)
            importa.Data.ReadXml(lettore, XmlReadMode.IgnoreSchema)
        End Using
        For Each tabella As DataTable In importa.Data.Tables
            For Each riga As DataRow In tabella.Rows
                ' Only Unchanged rows are marked, because DataRow.SetAdded throws for any other
                ' state. As added rows, they are inserted by Update instead of being ignored.
                If riga.RowState = DataRowState.Unchanged Then riga.SetAdded()
            Next
        Next
        ' One connection with one transaction serves both the delete and the import. The failure
        ' case in the export test shows the delete is not kept when the import cannot be saved.
        Dim aConnessione As New Framework.Business.BusinessConnection
        aConnessione.BeginTransaction()
        ' The old project of the same id is deleted first, inside the same transaction.
        EliminaProgetto(IDProgettoEsistente, aConnessione)
        ' Or evaluates both sides, so Commit is called even after a failed Update. The result is
        ' True only when both calls return True.
        Return Not (importa.Update(aConnessione) = False Or aConnessione.Commit() = False)
    End Function

    ''' <summary>
    ''' MainWindow.menuEliminaProgetto_Click: the children are cleared from the set, the archive
    ''' removes them with the project; within the given transaction, if any.
    ''' </summary>
    Private Shared Sub EliminaProgetto(ByVal id As Integer, Optional ByVal aConnessione As Framework.Business.BusinessConnection = Nothing)
        Dim aProgettoBusiness As ProgettoBusiness = Archivio.CaricaProgetto(id)
        ' The tables are cleared from the lowest level up, so no remaining child row is left
        ' pointing at a parent that is already gone. Rows.Clear takes the rows out of the set
        ' without marking them Deleted, so Update issues no deletes for them.
        aProgettoBusiness.Data.TypedTables.Subitem2.Rows.Clear()
        aProgettoBusiness.Data.TypedTables.Subitem1.Rows.Clear()
        aProgettoBusiness.Data.TypedTables.Item.Rows.Clear()
        ' Only the project row is marked for deletion. The test on deleting projects checks that
        ' the archive takes the rows below it away too.
        aProgettoBusiness.Data.TypedTables.Progetto.TypedRows(0).Delete()
        ' Inside a transaction, the save must go through the caller's connection. Otherwise Update
        ' opens its own connection.
        Assert.True(If(aConnessione Is Nothing, aProgettoBusiness.Update(), aProgettoBusiness.Update(aConnessione)), If(aProgettoBusiness.DBException Is Nothing, "", aProgettoBusiness.DBException.Message))
    End Sub

    <Fact>
    Public Sub DeletingAProjectRemovesEveryRowBelowIt()
        Archivio.Nuovo()
        Dim id As Integer = Archivio.NuovoProgetto("Ponte")
        EliminaProgetto(id)
        ' The checks find no Item row for the project and no orphan rows at the two lower levels.
        Assert.Equal(0, CInt(Archivio.Scalare("SELECT COUNT(*) FROM Item WHERE IDProgetto = " & id)))
        Assert.Equal(0, CInt(Archivio.Scalare("SELECT COUNT(*) FROM Subitem1 WHERE IDItem NOT IN (SELECT IDItem FROM Item)")))
        Assert.Equal(0, CInt(Archivio.Scalare("SELECT COUNT(*) FROM Subitem2 WHERE IDSubitem1 NOT IN (SELECT IDSubitem1 FROM Subitem1)")))
    End Sub

    <Fact>
    Public Sub AFailedFillOrUpdateIsLoggedInTheTableOrElseInTheTextFile()
        Archivio.Nuovo()
        ' With the Festivo table gone, any Fill of holidays fails, which gives an error to log.
        Archivio.Scalare("DROP TABLE Festivo")
        BaseProjectSettings.LogEnabled = True
        Dim aFestiviBusiness As New FestiviBusiness(New FestiviLoadByIDProgettoDatasetParameter(1))
        Assert.False(aFestiviBusiness.Fill())
        Assert.NotNull(aFestiviBusiness.DBException)
        ' With logging on, the failed Fill leaves one row mentioning Festivo in the
        ' FrameworkErrorLog table.
        Assert.Equal(1, CInt(Archivio.Scalare("SELECT COUNT(*) FROM FrameworkErrorLog WHERE Message LIKE '%Festivo%'")))
        ' Within a web request the client's address goes in too, an IPv6 one at full length.
        System.Web.HttpContext.Current = New System.Web.HttpContext With {.User = New Security.Principal.GenericPrincipal(New Security.Principal.GenericIdentity(""), Nothing)}
        ' A full-length IPv6 address has 39 characters: 8 groups of 4 digits and 7 colons. The log
        ' row must keep it whole for the count below to find it.
        System.Web.HttpContext.Current.Request.UserHostAddress = "2001:0db8:85a3:0000:0000:8a2e:0370:7334"
        System.Web.HttpContext.Current.Request.Url = New Uri("http://localhost/")
        Try
            Assert.False(New FestiviBusiness(New FestiviLoadByIDProgettoDatasetParameter(1)).Fill())
        Finally
            ' The context is cleared in Finally, so later code does not run as if inside a
            ' request, even when the Fill assertion fails.
            System.Web.HttpContext.Current = Nothing
        End Try
        Assert.Equal(1, CInt(Archivio.Scalare("SELECT COUNT(*) FROM FrameworkErrorLog WHERE IP = '2001:0db8:85a3:0000:0000:8a2e:0370:7334'")))
        ' Without the log table the entry goes to the text file.
        Archivio.Scalare("DROP TABLE FrameworkErrorLog")
        ' This folder is not created here. The read below succeeds only if the logging itself
        ' creates the folder and the file.
        BaseProjectSettings.TextLogPath = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"), "log.txt")
        Assert.False(New FestiviBusiness(New FestiviLoadByIDProgettoDatasetParameter(1)).Fill())
        Dim righe As String() = IO.File.ReadAllLines(BaseProjectSettings.TextLogPath)
        ' The settings are restored before the asserts, because a failing assert would skip any
        ' line after it and leave logging on for the next tests.
        BaseProjectSettings.LogEnabled = False
        BaseProjectSettings.TextLogPath = ""
        ' The first line of the text file is the tab-separated header.
        Assert.Equal("Date" & vbTab & "Message" & vbTab & "Source" & vbTab & "StackTrace", righe(0))
        Assert.Contains("Festivo", righe(1))
        ' An Update failure is logged first as the adapter reports it, before it is thrown.
        Archivio.Nuovo()
        Archivio.Scalare("DROP TABLE FrameworkErrorLog")
        Dim aFestiviBusinessSalva As New FestiviBusiness(New FestiviLoadByIDProgettoDatasetParameter(1))
        Assert.True(aFestiviBusinessSalva.Fill())
        Dim festivo As FestivoTypedRow = aFestiviBusinessSalva.Data.TypedTables.Festivo.NewRow()
        festivo.TypedItems.Data = Today
        festivo.TypedItems.IDProgetto = 1
        aFestiviBusinessSalva.Data.TypedTables.Festivo.Rows.Add(festivo)
        ' The insert succeeds, so the row is saved and its values as read from the database are
        ' kept.
        Assert.True(aFestiviBusinessSalva.Update())
        ' Another copy of the program removes the holiday; this one then changes it.
        Archivio.Scalare("DELETE FROM Festivo")
        festivo.TypedItems.Data = Today.AddDays(1)
        BaseProjectSettings.LogEnabled = True
        BaseProjectSettings.TextLogPath = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"), "log.txt")
        ' The adapter reports the missing row, so Update returns False and keeps the exception in
        ' DBException.
        Assert.False(aFestiviBusinessSalva.Update())
        righe = IO.File.ReadAllLines(BaseProjectSettings.TextLogPath)
        BaseProjectSettings.LogEnabled = False
        BaseProjectSettings.TextLogPath = ""
        Assert.Equal("Date" & vbTab & "Message" & vbTab & "Source" & vbTab & "StackTrace", righe(0))
        ' The adapter's report has no stack trace yet; Update's own catch then logs it as thrown.
        Assert.Equal(aFestiviBusinessSalva.DBException.Message, righe(1).Split(vbTab)(1))
        Dim voce As String() = righe(2).Split(vbTab)
        Assert.Equal(aFestiviBusinessSalva.DBException.Message, voce(1))
        Assert.Equal(aFestiviBusinessSalva.DBException.Source, voce(2))
    End Sub


    ''' <summary>
    ''' A data set access with its own select, and a table access with its own insert, as the
    ''' framework lets them be supplied: project 1's holidays.
    ''' </summary>
    Private Class FestiviDelProgettoUnoDA
        Inherits TorreNex.DataAccess.FestiviDataSetDA

        Public Sub New(ByVal Data As FestiviDataSet)
            ' The parameter names project 1, but the select below replaces any command it would
            ' lead to.
            MyBase.New(Data, New FestiviLoadByIDProgettoDatasetParameter(1))
        End Sub

        Protected Overrides Function GetSelectCommand() As OleDb.OleDbCommand
            ' The select is fixed to project 1, so a Fill brings back only that project's
            ' holidays, whatever else the table holds.
            Return cmdGeneraCommand("SELECT * FROM Festivo WHERE IDProgetto = 1", CommandType.Text)
        End Function

        Protected Overrides Function TableDA(ByVal Table As BaseDataTable) As Framework.DataAccess.TableDataAccess
            ' Every table gets this insert-capable access; the Table argument is not looked at.
            Return New FestivoConInsertDA()
        End Function
    End Class

    Private Class FestivoConInsertDA
        Inherits TorreNex.DataAccess.FestivoTableDA

        Public Sub New()
            MyBase.New(Nothing)
        End Sub

        Protected Overrides Function GetInsertCommand() As OleDb.OleDbCommand
            ' OLE DB binds parameters by position to the ? marks, not by name. The two parameters
            ' must therefore be added in the order of the columns in the text. The source column
            ' names take each value from the row being inserted.
            Dim cmdInsert As OleDb.OleDbCommand = cmdGeneraCommand("INSERT INTO Festivo (IDProgetto, Data) VALUES (?, ?)", CommandType.Text)
            cmdInsert.Parameters.Add(New OleDb.OleDbParameter("@IDProgetto", OleDb.OleDbType.Integer, 4, "IDProgetto"))
            cmdInsert.Parameters.Add(New OleDb.OleDbParameter("@Data", OleDb.OleDbType.Date, 8, "Data"))
            Return cmdInsert
        End Function
    End Class

    <Fact>
    Public Sub OwnSelectAndInsertCommandsSaveBeforeAFillAndFillAgainAfterAnUpdate()
        Archivio.Nuovo()
        Dim altro As Integer = Archivio.NuovoProgetto("Altro")
        Dim ds As New FestiviDataSet()
        Dim da As New FestiviDelProgettoUnoDA(ds)
        ' One holiday for project 1 and one for the other project, both dated today. Only the
        ' first comes back through the own select.
        For Each IDProgetto As Integer In {1, altro}
            Dim festivo As FestivoTypedRow = ds.TypedTables.Festivo.NewRow()
            festivo.TypedItems.Data = Today
            festivo.TypedItems.IDProgetto = IDProgetto
            ds.TypedTables.Festivo.Rows.Add(festivo)
        Next
        ' Saved through the own insert, with no Fill before.
        Assert.True(da.Update(), If(da.DBException Is Nothing, "", da.DBException.Message))
        ' Clear empties the set, so the next Fill shows only what the archive holds.
        ds.Clear()
        Assert.True(da.Fill())
        ' An edit is saved through the command the builder makes from the table's own SQL.
        ds.TypedTables.Festivo.TypedRows(0).TypedItems.Data = Today.AddDays(1)
        Assert.True(da.Update(), If(da.DBException Is Nothing, "", da.DBException.Message))
        ' The same object fills again, still with its own select.
        ds.Clear()
        Assert.True(da.Fill(), If(da.DBException Is Nothing, "", da.DBException.Message))
        ' One row means the refill still used the select for project 1, which leaves out the other
        ' project's holiday. The date is the one set by the edit.
        Assert.Equal(1, ds.TypedTables.Festivo.Rows.Count)
        Assert.Equal(Today.AddDays(1), ds.TypedTables.Festivo.TypedRows(0).TypedItems.Data)
    End Sub

End Class
