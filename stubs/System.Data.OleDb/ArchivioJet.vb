' Stand-in for the Access (Jet) engine's OLE DB provider (System.Data.OleDb) over SQLite:
' where the archive is, and how a missing archive is made from the schema script.
Imports System.Data.Common
Imports System.IO
Imports System.Text
Imports Microsoft.Data.Sqlite

Namespace System.Data.OleDb

    ''' <summary>
    ''' The archive named by a Jet connection string's Data Source is a SQLite file. When it does
    ''' not exist yet, it is made by running the schema script &lt;name&gt;.sql, as the installer's
    ''' empty archive would be.
    ''' </summary>
    Friend Module ArchivioJet

        ''' <summary>
        ''' Seconds a statement waits for a lock held by another connection before failing.
        ''' </summary>
        Private Const AttesaBlocco As Integer = 1

        Private ReadOnly _bloccoCreazione As New Object

        ''' <summary>
        ''' The full path of the archive in a connection string such as
        ''' "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=C:\x\TorreNex.mdb". |DataDirectory| stands
        ''' for the program's folder, and a relative path is taken from the current folder.
        ''' </summary>
        Public Function Percorso(ByVal StringaConnessione As String) As String
            Dim Parti As New DbConnectionStringBuilder()
            Parti.ConnectionString = If(StringaConnessione, "")
            Dim Valore As Object = Nothing
            If Not Parti.TryGetValue("Data Source", Valore) OrElse String.IsNullOrWhiteSpace(CStr(Valore)) Then
                Throw New OleDbException("The connection string names no Data Source.", OleDbException.ErroreGenerico)
            End If
            Dim Nome As String = CStr(Valore).Trim()
            Const Segnaposto As String = "|DataDirectory|"
            If Nome.StartsWith(Segnaposto, StringComparison.OrdinalIgnoreCase) Then
                Nome = Path.Combine(AppContext.BaseDirectory, Nome.Substring(Segnaposto.Length).TrimStart("\"c, "/"c))
            End If
            If Path.DirectorySeparatorChar <> "\"c Then Nome = Nome.Replace("\"c, Path.DirectorySeparatorChar)
            Return Path.GetFullPath(Nome)
        End Function

        ''' <summary>
        ''' The SQLite connection string for the archive file. Connections are not pooled, so
        ''' closing one closes the file, and an archive deleted and made again is never reached
        ''' through an old connection.
        ''' </summary>
        Public Function StringaSqlite(ByVal File As String, ByVal Crea As Boolean) As String
            Dim Sb As New SqliteConnectionStringBuilder() With {
                .DataSource = File,
                .Mode = If(Crea, SqliteOpenMode.ReadWriteCreate, SqliteOpenMode.ReadWrite),
                .Pooling = False,
                .DefaultTimeout = AttesaBlocco
            }
            Return Sb.ToString()
        End Function

        ''' <summary>
        ''' Opens a SQLite connection on the archive with foreign keys enforced (deletes cascade).
        ''' </summary>
        Public Function Apri(ByVal File As String, ByVal Crea As Boolean) As SqliteConnection
            Dim Connessione As New SqliteConnection(StringaSqlite(File, Crea))
            Try
                Connessione.Open()
                Using Comando As SqliteCommand = Connessione.CreateCommand()
                    Comando.CommandText = "PRAGMA foreign_keys=ON;"
                    Comando.ExecuteNonQuery()
                End Using
            Catch ex As SqliteException
                Connessione.Dispose()
                Throw OleDbException.Da(ex)
            End Try
            Return Connessione
        End Function

        ''' <summary>
        ''' Makes the archive from its schema script when the file does not exist yet. The script
        ''' is &lt;archive name&gt;.sql, looked up in the archive's folder and then in the program's
        ''' folder. Its statements end with ";" at the end of a line; lines starting with "--" are
        ''' comments. If any statement fails, no file is left behind.
        ''' </summary>
        Public Sub CreaSeManca(ByVal File As String)
            SyncLock _bloccoCreazione
                If IO.File.Exists(File) Then Exit Sub

                Dim NomeScript As String = Path.GetFileNameWithoutExtension(File) & ".sql"
                Dim Script As String = Path.Combine(Path.GetDirectoryName(File), NomeScript)
                If Not IO.File.Exists(Script) Then Script = Path.Combine(AppContext.BaseDirectory, NomeScript)
                If Not IO.File.Exists(Script) Then
                    Throw New OleDbException("Could not find file '" & File & "', and no schema script " & NomeScript & " was found beside it or in " & AppContext.BaseDirectory & " to create it.", OleDbException.ErroreGenerico)
                End If

                Dim Istruzioni As List(Of String) = DividiScript(IO.File.ReadAllText(Script))
                Dim Numero As Integer = 0
                Try
                    Using Connessione As SqliteConnection = Apri(File, True)
                        Using Transazione As SqliteTransaction = Connessione.BeginTransaction()
                            For Each Istruzione As String In Istruzioni
                                Numero += 1
                                Using Comando As SqliteCommand = Connessione.CreateCommand()
                                    Comando.Transaction = Transazione
                                    Comando.CommandText = TraduttoreJet.Traduci(Istruzione).Testo
                                    Comando.ExecuteNonQuery()
                                End Using
                            Next
                            Transazione.Commit()
                        End Using
                    End Using
                Catch ex As Exception
                    If IO.File.Exists(File) Then IO.File.Delete(File)
                    Throw New OleDbException("The schema script " & Script & " failed at statement " & Numero & ": " & ex.Message, OleDbException.ErroreGenerico, ex)
                End Try
            End SyncLock
        End Sub

        ''' <summary>
        ''' Runs ALTER TABLE ... DROP COLUMN as Jet does, leaving the views as they are. SQLite
        ''' re-checks every view after dropping a column and refuses when a view names the column
        ''' or uses a join it cannot re-check (A INNER JOIN (B INNER JOIN C ON ...) ON A.x = B.y,
        ''' as ViewListSubItem2 does), even with PRAGMA legacy_alter_table=ON. So the views are set
        ''' aside, the column is dropped, and the views are written back unchanged, all in one
        ''' savepoint: a failure leaves everything as it was.
        ''' </summary>
        Public Function EliminaColonna(ByVal Comando As SqliteCommand) As Integer
            Dim Istruzione As String = Comando.CommandText
            Dim Viste As New List(Of String())
            Comando.CommandText = "SELECT name, sql FROM sqlite_master WHERE type = 'view' ORDER BY rowid"
            Using Lettore As SqliteDataReader = Comando.ExecuteReader()
                While Lettore.Read()
                    Viste.Add({Lettore.GetString(0), Lettore.GetString(1)})
                End While
            End Using

            Esegui(Comando, "SAVEPOINT EliminaColonna")
            Try
                For Each Vista As String() In Viste
                    Esegui(Comando, "DROP VIEW """ & Vista(0).Replace("""", """""") & """")
                Next
                Esegui(Comando, Istruzione)
                For Each Vista As String() In Viste
                    Esegui(Comando, Vista(1))
                Next
                Esegui(Comando, "RELEASE EliminaColonna")
            Catch
                Esegui(Comando, "ROLLBACK TO EliminaColonna")
                Esegui(Comando, "RELEASE EliminaColonna")
                Throw
            End Try
            Return 0
        End Function

        Private Sub Esegui(ByVal Comando As SqliteCommand, ByVal Testo As String)
            Comando.CommandText = Testo
            Comando.ExecuteNonQuery()
        End Sub

        Private Function DividiScript(ByVal Testo As String) As List(Of String)
            Dim Istruzioni As New List(Of String)
            Dim Corrente As New StringBuilder()
            For Each Riga As String In Testo.Split({vbCrLf, vbLf, vbCr}, StringSplitOptions.None)
                If Riga.TrimStart().StartsWith("--") Then Continue For
                Corrente.AppendLine(Riga)
                If Riga.TrimEnd().EndsWith(";") Then
                    Istruzioni.Add(Corrente.ToString())
                    Corrente.Clear()
                End If
            Next
            If Corrente.ToString().Trim() <> "" Then Istruzioni.Add(Corrente.ToString())
            Return Istruzioni
        End Function

    End Module

End Namespace
