' Wraps one OleDb connection and its transaction with begin, commit, rollback and close steps, and
' keeps the first database error seen. A caller runs BeginTransaction, which opens the connection
' and starts the transaction, then ends with Commit or Rollback, each of which clears the
' transaction and closes the connection. Once an exception is recorded in DBException, whether
' caught here or passed in through SetDBException, Commit rolls back instead of committing. Each
' logged error becomes a row in the FrameworkErrorLog table, written over a separate connection;
' if that insert fails, the error is appended to a tab-separated text file.
Imports System.Data
Imports System.Data.OleDb
Imports Framework.Data

''' <summary>
''' ConnectionDataAccess
''' </summary>
''' <remarks>
''' Questa classe contiene le singole operazioni di Begin, Rollback, Commit e Close
''' della connessione OleDb, l'evento Error e i dati pubblici accessibili durante
''' l'utilizzo della connessione.
''' </remarks>
Public Class ConnectionDataAccess

    ''' <summary>
    ''' Raised in this class only when BeginTransaction fails, after the exception has been stored
    ''' and logged.
    ''' </summary>
    Public Event [Error](ByVal sender As Object)

    Protected F_DatabaseConnection As OleDbConnection
    Protected F_Transaction As OleDbTransaction
    ''' <summary>
    ''' Holds the first error only, because every assignment in this class checks for Nothing first,
    ''' and nothing here resets it, so it stays set for the rest of this object's life.
    ''' </summary>
    Protected F_DBException As Exception

    Public ReadOnly Property DBException() As Exception
        Get
            Return F_DBException
        End Get
    End Property


    Public Sub New()

        ' The connection must exist before Init runs, because Init and its overrides set its
        ' connection string.
        Me.F_DatabaseConnection = New OleDbConnection

        Me.Init()

    End Sub

    ''' <summary>
    ''' Runs from the base constructor, so an override runs before any derived constructor body.
    ''' </summary>
    Protected Overridable Sub Init()

        Me.F_DatabaseConnection.ConnectionString = BaseProjectSettings.ConnectionString

    End Sub

    ''' <summary>
    ''' A second call while a transaction is active returns True and reuses that transaction.
    ''' </summary>
    Public Function BeginTransaction() As Boolean

        BeginTransaction = False

        If Me.F_Transaction Is Nothing Then

            Try
                Me.F_DatabaseConnection.Open()
                Me.F_Transaction = Me.F_DatabaseConnection.BeginTransaction
                Return True
            Catch ex As Exception
                Me.F_DBException = ex
                Me.LogErrori(ex)
                ' If Open failed, F_Transaction is still Nothing, so there is nothing to roll
                ' back.
                If Me.F_Transaction IsNot Nothing Then
                    Me.F_Transaction.Rollback()
                End If
                RaiseEvent [Error](Me)
                Return False
            End Try

        Else

            Return True

        End If

    End Function

    ''' <summary>
    ''' Returns True only when the commit succeeds. When an error was recorded earlier, it rolls
    ''' back and returns False, and the Finally block closes the connection on every path.
    ''' </summary>
    Public Function Commit() As Boolean

        Commit = False

        Try
            If Me.F_DBException Is Nothing Then
                Me.F_Transaction.Commit()
                Me.F_Transaction = Nothing
                Return True
            Else
                Me.Rollback()
            End If
        Catch ex As Exception
            ' Keeps an earlier error in place, so DBException reports the first failure and not
            ' the one from the commit.
            If Me.F_DBException Is Nothing Then
                Me.F_DBException = ex
            End If
            Me.LogErrori(ex)
            Me.Rollback()
        Finally
            ' Checks the state first, because Rollback may already have closed the connection.
            If Me.F_DatabaseConnection.State = ConnectionState.Open Then
                Me.F_DatabaseConnection.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Returns True when the rollback succeeds. On failure, it records the exception only if none
    ''' is stored yet, logs it, and returns False.
    ''' </summary>
    Public Function Rollback() As Boolean

        Rollback = False

        Try
            Me.F_Transaction.Rollback()
            Me.F_Transaction = Nothing
            Return True
        Catch ex As Exception
            If Me.F_DBException Is Nothing Then
                Me.F_DBException = ex
            End If
            Me.LogErrori(ex)
        Finally
            If Me.F_DatabaseConnection.State = ConnectionState.Open Then
                Me.F_DatabaseConnection.Close()
            End If
        End Try

    End Function

    ''' <summary>
    ''' Closes the connection without touching F_Transaction.
    ''' </summary>
    Public Sub Close()

        Me.F_DatabaseConnection.Close()

    End Sub

    Private Sub LogErrori(ByVal ex As Exception)

        ' Does nothing unless logging is enabled in the settings and an exception is given.
        If BaseProjectSettings.LogEnabled And Not (ex Is Nothing) Then
            Dim FrameworkErrorLogTable As New FrameworkErrorLogTable
            Dim FrameworkErrorLogRow As FrameworkErrorLogTypedRow
            Dim Key As String
            Dim adapter As OleDbDataAdapter

            FrameworkErrorLogRow = DirectCast(FrameworkErrorLogTable.NewRow, FrameworkErrorLogTypedRow)
            With FrameworkErrorLogRow.TypedItems
                .DateTime = Now
                ' Request details are filled in only when running inside a web request.
                If Not (System.Web.HttpContext.Current Is Nothing) Then
                    .QueryString = ""
                    .RequestForm = ""
                    For Each Key In System.Web.HttpContext.Current.Request.QueryString.AllKeys
                        ' Each key is written as "key = value", then a space and CRLF, so the
                        ' field holds one line per parameter.
                        .QueryString &= Key & " = " & System.Web.HttpContext.Current.Request.QueryString(Key) & " " & vbCrLf

                    Next


                    For Each Key In System.Web.HttpContext.Current.Request.Form.AllKeys
                        .RequestForm &= Key & " = " & System.Web.HttpContext.Current.Request.Form(Key) & " " & vbCrLf
                    Next


                    .IP = System.Web.HttpContext.Current.Request.UserHostAddress
                    .UserName = System.Web.HttpContext.Current.User.Identity.Name
                    .UserAgent = System.Web.HttpContext.Current.Request.UserAgent
                    If Not (System.Web.HttpContext.Current.Request.UrlReferrer Is Nothing) Then
                        .Referrer = System.Web.HttpContext.Current.Request.UrlReferrer.ToString()
                    End If
                    .Source = System.Web.HttpContext.Current.Request.Url.ToString()
                End If
                .Message = ex.Message
                .StackTrace = ex.StackTrace
                ' For OleDb errors, the provider error code is stored as SQLErrorNumber.
                If TypeOf (ex) Is OleDbException Then
                    .SQLErrorNumber = DirectCast(ex, OleDbException).ErrorCode
                End If
            End With

            ' Adding the row marks it as Added, so adapter.Update runs InsertCommand for it.
            FrameworkErrorLogTable.Rows.Add(FrameworkErrorLogRow)

            adapter = New OleDbDataAdapter
            adapter.InsertCommand = New OleDbCommand()
            With adapter.InsertCommand
                ' Uses its own connection built from the settings, so the log insert is kept apart
                ' from F_DatabaseConnection and its transaction.
                .Connection = New OleDbConnection(BaseProjectSettings.ConnectionString)
                .CommandText = "INSERT INTO FrameworkErrorLog([DateTime], UserName, IP, RequestForm, QueryString, Message, Source, StackTrace, DataSetXML, SQLLineNumber, SQLErrorNumber, SQLProcedure, SQLState, SQLServer, SQLErrors, UserAgent, Referrer) VALUES (@DateTime, @UserName, @IP, @RequestForm, @QueryString, @Message, @Source, @StackTrace, @DataSetXML, @SQLLineNumber, @SQLErrorNumber, @SQLProcedure, @SQLState, @SQLServer, @SQLErrors, @UserAgent, @Referrer)"

                ' OleDb binds these parameters by position, so their order must match the VALUES
                ' list. The last argument names the row column each value is taken from.
                .Parameters.Add(New OleDbParameter("@DateTime", System.Data.OleDb.OleDbType.Date, 8, "DateTime"))
                .Parameters.Add(New OleDbParameter("@UserName", System.Data.OleDb.OleDbType.Variant, 255, "UserName"))
                .Parameters.Add(New OleDbParameter("@IP", System.Data.OleDb.OleDbType.VarChar, 45, "IP"))
                .Parameters.Add(New OleDbParameter("@RequestForm", System.Data.OleDb.OleDbType.Variant, 1073741823, "RequestForm"))
                .Parameters.Add(New OleDbParameter("@QueryString", System.Data.OleDb.OleDbType.Variant, 1073741823, "QueryString"))
                .Parameters.Add(New OleDbParameter("@Message", System.Data.OleDb.OleDbType.Variant, 1073741823, "Message"))
                .Parameters.Add(New OleDbParameter("@Source", System.Data.OleDb.OleDbType.Variant, 1073741823, "Source"))
                .Parameters.Add(New OleDbParameter("@StackTrace", System.Data.OleDb.OleDbType.Variant, 1073741823, "StackTrace"))
                .Parameters.Add(New OleDbParameter("@DataSetXML", System.Data.OleDb.OleDbType.Variant, 1073741823, "DataSetXML"))
                .Parameters.Add(New OleDbParameter("@SQLLineNumber", System.Data.OleDb.OleDbType.BSTR, 4, "SQLLineNumber"))
                .Parameters.Add(New OleDbParameter("@SQLErrorNumber", System.Data.OleDb.OleDbType.Integer, 4, "SQLErrorNumber"))
                .Parameters.Add(New OleDbParameter("@SQLProcedure", System.Data.OleDb.OleDbType.Variant, 1073741823, "SQLProcedure"))
                .Parameters.Add(New OleDbParameter("@SQLState", System.Data.OleDb.OleDbType.BigInt, 1, "SQLState"))
                .Parameters.Add(New OleDbParameter("@SQLServer", System.Data.OleDb.OleDbType.Variant, 1073741823, "SQLServer"))
                .Parameters.Add(New OleDbParameter("@SQLErrors", System.Data.OleDb.OleDbType.Variant, 1073741823, "SQLErrors"))
                .Parameters.Add(New OleDbParameter("@UserAgent", System.Data.OleDb.OleDbType.Variant, 1073741823, "UserAgent"))
                .Parameters.Add(New OleDbParameter("@Referrer", System.Data.OleDb.OleDbType.Variant, 1073741823, "Referrer"))

            End With

            Try
                adapter.Update(FrameworkErrorLogTable)
            Catch ex2 As Exception
                ' If the database insert fails, the original exception is written to the text log
                ' instead.
                Me.LogTestuale(ex)
            End Try
        End If

    End Sub

    Private Sub LogTestuale(ByVal ex As Exception)

        ' Any failure in here is swallowed by the empty Catch, so text logging never raises an
        ' error to its caller.
        Try
            ' An empty TextLogPath turns text logging off.
            If Not BaseProjectSettings.TextLogPath = "" Then


                Dim fullpath As String
                Dim FirstTime As Boolean
                Dim sw As IO.StreamWriter

                If Not (System.Web.HttpContext.Current Is Nothing) Then
                    ' In a web context, the setting is treated as a path under the application
                    ' root and mapped to a physical path.
                    fullpath = System.Web.HttpContext.Current.Server.MapPath(System.Web.HttpContext.Current.Request.ApplicationPath & BaseProjectSettings.TextLogPath)
                Else
                    fullpath = BaseProjectSettings.TextLogPath
                End If
                If Not (IO.Directory.Exists(IO.Path.GetDirectoryName(fullpath))) Then
                    IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(fullpath))
                End If
                FirstTime = False


                ' The header line is written only when the file is first created.
                If Not (IO.File.Exists(fullpath)) Then
                    FirstTime = True
                End If

                sw = IO.File.AppendText(fullpath)
                If FirstTime Then
                    sw.WriteLine("Date" & vbTab & "Message" & vbTab & "Source" & vbTab & "StackTrace")
                End If
                ' One tab-separated line per error. Line breaks in the stack trace are replaced
                ' with spaces to keep the entry on one line.
                sw.WriteLine(Now.ToString & vbTab & ex.Message & vbTab & ex.Source & vbTab & ex.StackTrace.Replace(vbCrLf, " "))
                sw.Flush()
                sw.Close()

            End If
        Catch ex2 As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Lets code in the same assembly join commands to the current transaction. The value is
    ''' Nothing before BeginTransaction and after Commit or Rollback.
    ''' </summary>
    Friend ReadOnly Property Transaction() As OleDbTransaction
        Get
            Return Me.F_Transaction
        End Get
    End Property

    ''' <summary>
    ''' Lets code in the same assembly report a failure. Only the first one is kept, and it makes a
    ''' later Commit roll back.
    ''' </summary>
    Friend Sub SetDBException(ByVal ex As Exception)

        If Me.F_DBException Is Nothing Then
            Me.F_DBException = ex
        End If

    End Sub

End Class
