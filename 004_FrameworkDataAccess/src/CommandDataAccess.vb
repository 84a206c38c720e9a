' Runs one OleDb command, supplied by a derived class, inside a transaction and records any
' failure. The transaction is either its own or one borrowed from a ConnectionDataAccess. The
' constructor stores the parameter object, creates a connection and then calls the derived Init.
' ExecuteNoQuery asks GetCommand for the command, runs it, and calls CopyOutputParameters before
' committing. On failure it logs the error, keeps it in DBException, rolls back or hands it to the
' shared connection, and raises Error; logging inserts a row into an error table and, if that
' insert fails, appends a tab-separated line to a text file.
Imports System.Data.OleDb
Imports Framework.Data

Public MustInherit Class CommandDataAccess
    ''' <summary>
    ''' Connection used when no shared transaction is supplied; ExecuteNoQuery opens and closes it
    ''' on each such call, and the constructor creates it without a connection string.
    ''' </summary>
    Protected F_DatabaseConnection As OleDbConnection
    ''' <summary>
    ''' Zero means the command keeps its own default timeout.
    ''' </summary>
    Protected F_CommandTimeout As Integer
    ''' <summary>
    ''' Exception from the latest ExecuteNoQuery, or Nothing after a successful one.
    ''' </summary>
    Protected F_DBException As Exception
    Protected F_Parameter As Framework.Parameters.CommandParameter
    ''' <summary>
    ''' Holds the command built by the latest GetCommand call so that CopyOutputParameters can read
    ''' its output values after execution.
    ''' </summary>
    Protected F_Command As OleDbCommand

    ''' <summary>
    ''' Init runs only after F_Parameter and the connection exist, so overrides can use both.
    ''' </summary>
    Sub New(ByVal Parameter As Framework.Parameters.CommandParameter)
        F_Parameter = Parameter
        F_DatabaseConnection = New OleDbConnection
        Init()
    End Sub
    ''' <summary>
    ''' Called once per ExecuteNoQuery; the caller assigns connection, transaction and timeout
    ''' afterwards, so implementations need not set them.
    ''' </summary>
    Protected MustOverride Function GetCommand() As OleDbCommand
    ''' <summary>
    ''' Runs after execution but before commit, so an exception thrown here rolls back a local
    ''' transaction.
    ''' </summary>
    Protected MustOverride Sub CopyOutputParameters()
    ''' <summary>
    ''' Helper for GetCommand implementations; the result has no connection, transaction or
    ''' parameters yet.
    ''' </summary>
    Protected Function CreateCommand(ByVal CommandText As String, ByVal CreatedCommandType As System.Data.CommandType) As OleDbCommand
        Dim R As New OleDbCommand
        With R
            .CommandText = CommandText
            .CommandType = CreatedCommandType
        End With
        Return R
    End Function
    Protected MustOverride Sub Init()

    ''' <summary>
    ''' Failures are reported through the False return, DBException and the Error event rather than
    ''' rethrown from the command code.
    ''' </summary>
    Public Overridable Function ExecuteNoQuery(Optional ByVal SharedConnection As ConnectionDataAccess = Nothing) As Boolean
        Dim CurrentConnection As OleDbConnection
        Dim RetVal As Boolean
        Dim Transaction As OleDbTransaction = Nothing
        Dim SharedTransaction As Boolean = False
        ' A shared connection whose Transaction is Nothing is treated exactly like no argument, so
        ' the local connection and a new local transaction are used.
        If SharedConnection Is Nothing OrElse SharedConnection.Transaction Is Nothing Then
            'apre una connection locale
            CurrentConnection = F_DatabaseConnection
            SharedTransaction = False
        Else
            'usa la shared connection
            Transaction = SharedConnection.Transaction
            ' The command joins the borrowed transaction through its connection; this method never
            ' opens, commits or closes it, which is left to the owner of SharedConnection.
            CurrentConnection = SharedConnection.Transaction.Connection
            SharedTransaction = True
        End If

        Try
            If Not SharedTransaction Then
                CurrentConnection.Open()
                Transaction = CurrentConnection.BeginTransaction
            End If
            F_Command = GetCommand()
            If F_CommandTimeout <> 0 Then F_Command.CommandTimeout = F_CommandTimeout
            F_Command.Connection = CurrentConnection
            F_Command.Transaction = Transaction
            F_Command.ExecuteNonQuery()
            ' Output values are copied before the commit so that a failure while copying still
            ' triggers the rollback below.
            CopyOutputParameters()
            If Not SharedTransaction Then
                Transaction.Commit()
            End If
            ' Cleared so DBException only ever reflects the most recent call.
            F_DBException = Nothing
            RetVal = True
        Catch ex As Exception
            LogErrori(ex)
            F_DBException = ex
            If Not SharedTransaction Then
                ' Transaction is still Nothing when Open or BeginTransaction failed, in which case
                ' there is nothing to roll back.
                If Not Transaction Is Nothing Then Transaction.Rollback()
            Else
                ' In shared mode no rollback happens here; the exception is passed to the shared
                ' connection so its owner can decide.
                SharedConnection.SetDBException(ex)
            End If
            RaiseEvent [Error](Me)
            RetVal = False
        Finally
            ' Only a connection opened by this method is closed; a shared one stays open for
            ' further commands in the same transaction.
            If Not SharedTransaction AndAlso CurrentConnection.State = ConnectionState.Open Then
                CurrentConnection.Close()
            End If
        End Try
        Return RetVal
    End Function

    Public Property CommandTimeout() As Integer
        Get
            Return F_CommandTimeout
        End Get
        Set(ByVal value As Integer)
            F_CommandTimeout = value
        End Set
    End Property

#Region "Error Handling"
    ReadOnly Property DBException() As Exception
        Get
            Return F_DBException
        End Get
    End Property
    ''' <summary>
    ''' Does nothing unless logging is enabled; request details are added only when running inside a
    ''' web request.
    ''' </summary>
    Private Sub LogErrori(ByVal ex As Exception)
        If BaseProjectSettings.LogEnabled And Not ex Is Nothing Then
            Dim FrameworkErrorLogTable As New FrameworkErrorLogTable
            Dim aRow As FrameworkErrorLogTypedRow = FrameworkErrorLogTable.NewRow
            aRow.TypedItems.DateTime = Now
            If Not System.Web.HttpContext.Current Is Nothing Then
                ' Starting from empty builds one "key = value " line per entry, e.g. the query
                ' ?id=5&x=a gives "id = 5 " and "x = a " on separate lines.
                aRow.TypedItems.QueryString = ""
                aRow.TypedItems.RequestForm = ""
                For Each item As String In System.Web.HttpContext.Current.Request.QueryString.AllKeys
                    aRow.TypedItems.QueryString = aRow.TypedItems.QueryString & item & " = " & System.Web.HttpContext.Current.Request.QueryString(item) & " " & vbCrLf
                Next
                For Each item As String In System.Web.HttpContext.Current.Request.Form.AllKeys
                    aRow.TypedItems.RequestForm = aRow.TypedItems.RequestForm & item & " = " & System.Web.HttpContext.Current.Request.Form(item) & " " & vbCrLf
                Next
                aRow.TypedItems.IP = System.Web.HttpContext.Current.Request.UserHostAddress
                aRow.TypedItems.UserName = System.Web.HttpContext.Current.User.Identity.Name
                aRow.TypedItems.UserAgent = System.Web.HttpContext.Current.Request.UserAgent
                If Not System.Web.HttpContext.Current.Request.UrlReferrer Is Nothing Then
                    aRow.TypedItems.Referrer = System.Web.HttpContext.Current.Request.UrlReferrer.ToString
                End If
                aRow.TypedItems.Source = System.Web.HttpContext.Current.Request.Url.ToString
            End If
            aRow.TypedItems.Message = ex.Message
            aRow.TypedItems.StackTrace = ex.StackTrace
            If TypeOf ex Is OleDbException Then
                aRow.TypedItems.SQLErrorNumber = CType(ex, OleDbException).ErrorCode
            End If

            If Not F_Parameter Is Nothing Then
                aRow.TypedItems.SQLParameters = F_Parameter.ToString
            End If
            ' Adding the row marks it as new, so the adapter's Update runs InsertCommand for it.
            FrameworkErrorLogTable.Rows.Add(aRow)
            Dim DA As New OleDbDataAdapter
            DA.InsertCommand = New OleDbCommand
            With DA.InsertCommand
                ' A separate connection from BaseProjectSettings keeps the log insert outside the
                ' failed command's transaction, so the row is written even when that transaction
                ' is rolled back.
                .Connection = New OleDbConnection(BaseProjectSettings.ConnectionString)
                .CommandText = "INSERT INTO FrameworkErrorLog([DateTime], UserName, IP, RequestForm, QueryString, Message, Source, StackTrace, DataSetXML, SQLLineNumber, SQLErrorNumber, SQLProcedure, SQLState, SQLServer, SQLErrors, SQLParameters, UserAgent, Referrer) VALUES (@DateTime, @UserName, @IP, @RequestForm, @QueryString, @Message, @Source, @StackTrace, @DataSetXML, @SQLLineNumber, @SQLErrorNumber, @SQLProcedure, @SQLState, @SQLServer, @SQLErrors, @SQLParameters, @UserAgent, @Referrer)"
                ' OleDb binds parameters by position, so this order must match the VALUES list;
                ' the last argument names the row column each value is read from.
                .Parameters.Add(New OleDbParameter("@DateTime", OleDbType.Date, 8, "DateTime"))
                .Parameters.Add(New OleDbParameter("@UserName", OleDbType.Variant, 255, "UserName"))
                .Parameters.Add(New OleDbParameter("@IP", CType(22, OleDbType), 45, "IP"))
                .Parameters.Add(New OleDbParameter("@RequestForm", OleDbType.Variant, 1073741823, "RequestForm"))
                .Parameters.Add(New OleDbParameter("@QueryString", OleDbType.Variant, 1073741823, "QueryString"))
                .Parameters.Add(New OleDbParameter("@Message", OleDbType.Variant, 1073741823, "Message"))
                .Parameters.Add(New OleDbParameter("@Source", OleDbType.Variant, 1073741823, "Source"))
                .Parameters.Add(New OleDbParameter("@StackTrace", OleDbType.Variant, 1073741823, "StackTrace"))
                .Parameters.Add(New OleDbParameter("@DataSetXML", OleDbType.Variant, 1073741823, "DataSetXML"))
                .Parameters.Add(New OleDbParameter("@SQLLineNumber", OleDbType.BSTR, 4, "SQLLineNumber"))
                .Parameters.Add(New OleDbParameter("@SQLErrorNumber", OleDbType.Integer, 4, "SQLErrorNumber"))
                .Parameters.Add(New OleDbParameter("@SQLProcedure", OleDbType.Variant, 1073741823, "SQLProcedure"))
                .Parameters.Add(New OleDbParameter("@SQLState", OleDbType.BigInt, 1, "SQLState"))
                .Parameters.Add(New OleDbParameter("@SQLServer", OleDbType.Variant, 1073741823, "SQLServer"))
                .Parameters.Add(New OleDbParameter("@SQLErrors", OleDbType.Variant, 1073741823, "SQLErrors"))
                .Parameters.Add(New OleDbParameter("@SQLParameters", OleDbType.Variant, 1073741823, "SQLParameters"))
                .Parameters.Add(New OleDbParameter("@UserAgent", OleDbType.Variant, 1073741823, "UserAgent"))
                .Parameters.Add(New OleDbParameter("@Referrer", OleDbType.Variant, 1073741823, "Referrer"))
            End With
            Try
                ' If the table insert fails, the original exception is written to the text log
                ' instead.
                DA.Update(FrameworkErrorLogTable)
            Catch ex2 As Exception
                'impossibile loggare 
                Me.LogTestuale(ex)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Every error is swallowed so that logging can never raise a second exception.
    ''' </summary>
    Private Sub LogTestuale(ByVal ex As Exception)
        Try
            If BaseProjectSettings.TextLogPath <> "" Then
                Dim fullpath As String
                If Not System.Web.HttpContext.Current Is Nothing Then
                    ' Inside a web request the configured path is resolved relative to the
                    ' application root.
                    fullpath = System.Web.HttpContext.Current.Server.MapPath(System.Web.HttpContext.Current.Request.ApplicationPath & Framework.Data.BaseProjectSettings.TextLogPath)
                Else
                    fullpath = Framework.Data.BaseProjectSettings.TextLogPath
                End If
                If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(fullpath)) Then
                    System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(fullpath))
                End If

                Dim AddHeader As Boolean = False
                If Not System.IO.File.Exists(fullpath) Then
                    AddHeader = True
                End If
                Dim sw As System.IO.StreamWriter = System.IO.File.AppendText(fullpath)
                ' The header is written only when the file did not exist before this call.
                If AddHeader Then sw.WriteLine("Date" & vbTab & "Message" & vbTab & "Source" & vbTab & "StackTrace")
                ' Line breaks in the stack trace are replaced with spaces so each exception
                ' occupies exactly one line.
                sw.WriteLine(Now.ToString & vbTab & ex.Message & vbTab & ex.Source & vbTab & ex.StackTrace.Replace(vbCrLf, " "))
                sw.Flush()
                sw.Close()
            End If
        Catch ex2 As Exception
            'qui non posso far nulla
        End Try
    End Sub
#End Region


    ''' <summary>
    ''' Raised after failure handling is done, with this instance as sender so handlers can read
    ''' DBException.
    ''' </summary>
    Public Event [Error](ByVal sender As Object)


End Class
