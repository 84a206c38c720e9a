Imports System.Data.OleDb
Imports Framework.Data
Imports TorreNex.Business
Imports TorreNex.Data
Imports TorreNex.Parameters
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Fresh archives for the tests, and the program's own flows that every job starts from.
''' </summary>
Public Module Archivio

    ''' <summary>
    ''' Points the program at a new, empty archive and runs the start-up check on it
    ''' (MainWindow.CheckVersione). Returns the check's error text.
    ''' </summary>
    Public Function Nuovo() As String
        ' A new folder under the temp path on every call gives each test an archive that shares
        ' nothing with earlier runs. The "N" format writes the Guid as 32 hex digits with no
        ' dashes.
        Dim cartella As String = IO.Path.Combine(IO.Path.GetTempPath(), "torrenex-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(cartella)
        ' The connection string is shared settings, so every business and data object created
        ' after this point works on the new file. This is why the assembly attribute above turns
        ' off parallel test runs.
        BaseProjectSettings.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & IO.Path.Combine(cartella, "TorreNex.mdb")
        ' Logging stays off, so the failures the tests cause on purpose leave no entries. Only the
        ' error-log test in ArchivioTests turns it on, and it turns it off again.
        BaseProjectSettings.LogEnabled = False
        Return ControlloVersione()
    End Function

    Public Function ControlloVersione() As String
        ' The start-up check first reads the Versione table. The first row's NumeroVersione is
        ' handed to AggiornaVersione, whose text is returned; the tests expect an empty string
        ' when the archive ends current. If the Fill fails, the message of the business object's
        ' DBException is returned instead.
        Dim aBusVer As New VersioneBusiness(New VersioneLoadDatasetParameter())
        If aBusVer.Fill() Then
            Return aBusVer.AggiornaVersione(aBusVer.Data.TypedTables.Versione.TypedRows(0).TypedItems.NumeroVersione)
        End If
        Return aBusVer.DBException.Message
    End Function

    ''' <summary>
    ''' Runs one statement on the archive, for checks the screens make no call for.
    ''' </summary>
    Public Function Scalare(ByVal sql As String) As Object
        ' Each call opens its own connection and closes it when the Using block ends.
        ' ExecuteScalar gives the first column of the first row. Callers use it for DROP, INSERT
        ' and UPDATE statements too and ignore the result then.
        Using conn As New OleDbConnection(BaseProjectSettings.ConnectionString)
            conn.Open()
            Return New OleDbCommand(sql, conn).ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' NuovoProgettoWindow.btnOK_Click: a new project with the template's structure, saved in one Update.
    ''' </summary>
    Public Function NuovoProgetto(ByVal nome As String) As Integer
        ' The template set supplies the macro-activities, activities and phases to copy. The
        ' second Fill gives an empty set with the same tables, in which the new rows are built.
        Dim baseBS As New ProgettoBusiness(New ProgettoLoadModelloBaseDatasetParameter())
        Assert.True(baseBS.Fill())
        Dim nuovoBS As New ProgettoBusiness(New ProgettoLoadNuovoDatasetParameter())
        Assert.True(nuovoBS.Fill())
        ' The project row is added before its children so that its key, read below, is the key the
        ' set gave it. After Update that key becomes the database's id, and the parent-key change
        ' reaches the child rows, as FrameworkDataTests shows.
        Dim nuovoRow As ProgettoTypedRow = nuovoBS.Data.TypedTables.Progetto.NewRow
        nuovoRow.TypedItems.Progetto = nome
        nuovoRow.TypedItems.ModelloBase = False
        nuovoRow.TypedItems.ModificaMacroAttivita = False
        nuovoRow.TypedItems.KCalcoloOreStandard = 0.0
        nuovoRow.TypedItems.ModCalcoloOreStandard = 0.0
        nuovoRow.TypedItems.CUModCalcoloOreStandard = 0.0
        nuovoBS.Data.TypedTables.Progetto.Rows.Add(nuovoRow)
        ' The template's tree is walked level by level. Each copy takes its parent key from the
        ' copy just made, not from the template row, so the new rows hang under the new project.
        For Each macroRow As ItemTypedRow In baseBS.Data.TypedTables.Item.Rows
            Dim macroNuovoRow As ItemTypedRow = nuovoBS.Data.TypedTables.Item.NewRow
            macroNuovoRow.TypedItems.IDProgetto = nuovoRow.TypedItems.IDProgetto
            macroNuovoRow.TypedItems.Codice = macroRow.TypedItems.Codice
            macroNuovoRow.TypedItems.Descrizione = macroRow.TypedItems.Descrizione
            macroNuovoRow.TypedItems.Ordine = macroRow.TypedItems.Ordine
            nuovoBS.Data.TypedTables.Item.Rows.Add(macroNuovoRow)
            ' Only the template activities of the current macro-activity are copied under its
            ' copy. Ids are integers, so joining them into the filter text needs no quoting.
            For Each attRow As Subitem1TypedRow In baseBS.Data.TypedTables.Subitem1.Select("IDItem = " & macroRow.TypedItems.IDItem)
                Dim attNuovoRow As Subitem1TypedRow = nuovoBS.Data.TypedTables.Subitem1.NewRow
                attNuovoRow.TypedItems.IDItem = macroNuovoRow.TypedItems.IDItem
                attNuovoRow.TypedItems.Codice = attRow.TypedItems.Codice
                attNuovoRow.TypedItems.Descrizione = attRow.TypedItems.Descrizione
                attNuovoRow.TypedItems.Ordine = attRow.TypedItems.Ordine
                ' Only the code, description and order come from the template. The cost columns
                ' start at zero, the note is empty and OrdiniEsauriti is False, the same as for
                ' phases below.
                attNuovoRow.TypedItems.CostoImprevisto = 0.0
                attNuovoRow.TypedItems.CostoPrevisto = 0.0
                attNuovoRow.TypedItems.NonOrdinato = 0.0
                attNuovoRow.TypedItems.NoteImprevisto = ""
                attNuovoRow.TypedItems.OrdiniEsauriti = False
                nuovoBS.Data.TypedTables.Subitem1.Rows.Add(attNuovoRow)
                For Each faseRow As Subitem2TypedRow In baseBS.Data.TypedTables.Subitem2.Select("IDSubitem1 = " & attRow.TypedItems.IDSubitem1)
                    Dim faseNuovoRow As Subitem2TypedRow = nuovoBS.Data.TypedTables.Subitem2.NewRow
                    faseNuovoRow.TypedItems.IDSubitem1 = attNuovoRow.TypedItems.IDSubitem1
                    faseNuovoRow.TypedItems.Codice = faseRow.TypedItems.Codice
                    faseNuovoRow.TypedItems.Descrizione = faseRow.TypedItems.Descrizione
                    faseNuovoRow.TypedItems.Ordine = faseRow.TypedItems.Ordine
                    faseNuovoRow.TypedItems.CostoImprevisto = 0.0
                    faseNuovoRow.TypedItems.CostoPrevisto = 0.0
                    faseNuovoRow.TypedItems.NonOrdinato = 0.0
                    faseNuovoRow.TypedItems.NoteImprevisto = ""
                    faseNuovoRow.TypedItems.OrdiniEsauriti = False
                    nuovoBS.Data.TypedTables.Subitem2.Rows.Add(faseNuovoRow)
                Next
            Next
        Next
        ' A single Update saves the project and all three levels. On failure the DBException
        ' message becomes the assertion's text, so the test report shows the database's reason.
        Assert.True(nuovoBS.Update(), If(nuovoBS.DBException Is Nothing, "", nuovoBS.DBException.Message))
        ' The row now holds the database's id. The test on new projects checks that this id is
        ' greater than zero.
        Return nuovoBS.Data.TypedTables.Progetto.TypedRows(0).TypedItems.IDProgetto
    End Function

    Public Function CaricaProgetto(ByVal IDProgetto As Integer) As ProgettoBusiness
        ' The Fill is asserted, so a load that fails stops the test here instead of leaving an
        ' empty set for later asserts.
        Dim aProgettoBusiness As New ProgettoBusiness(New ProgettoLoadByIDProgettoDatasetParameter(IDProgetto))
        Assert.True(aProgettoBusiness.Fill())
        Return aProgettoBusiness
    End Function

End Module
