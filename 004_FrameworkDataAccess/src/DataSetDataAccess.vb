' Loads a typed dataset from an OLE DB database and writes its pending changes back, logging
' failures to a database table or, if that fails, to a text file. A derived class supplies Init
' and TableDA, where TableDA hands back each table's select, insert, update and delete commands.
' GetSelectCommand can be overridden so that a single command loads every table. Fill turns
' constraints off, fills the tables, drops rows that carry errors and turns constraints back on.
' Update sends deletes from the last table to the first, then inserts and updates from the first
' table to the last, in one transaction; the RowUpdated handler copies database identity values
' into inserted rows.
Imports Framework.Parameters

Public MustInherit Class DataSetDataAccess
    ''' <summary>
    ''' Created empty by the constructor; its connection string must be set before Fill or Update
    ''' uses it. Update uses it only when it owns the transaction.
    ''' </summary>
    Protected F_DatabaseConnection As OleDb.OleDbConnection
    ''' <summary>
    ''' One adapter is shared by Fill and Update; its Select, Insert, Update and Delete commands are
    ''' swapped for each table. WithEvents lets the RowUpdated handler below fix identity keys.
    ''' </summary>
    Protected WithEvents F_DataAdapter As OleDb.OleDbDataAdapter
    Protected F_CommandTimeout As Integer
    Protected F_Data As Framework.Data.BaseDataSet
    Protected F_DBException As System.Exception
    ''' <summary>
    ''' Its name and ToString text go into error log messages and the SQLParameters log column.
    ''' </summary>
    Protected F_Parameter As Framework.Parameters.DataSetParameter
    Protected F_SelectCommand As OleDb.OleDbCommand

    Public Sub New(ByVal Data As Framework.Data.BaseDataSet, ByVal Parameter As Framework.Parameters.DataSetParameter)
        F_Data = Data
        F_Parameter = Parameter
        F_DataAdapter = New OleDb.OleDbDataAdapter()
        ' Rows keep their Added, Modified or Deleted state after each adapter Update.
        ' AcceptChanges then runs once, after the commit. After a rollback the dataset still holds
        ' every pending change, so it can be sent again.
        F_DataAdapter.AcceptChangesDuringUpdate = False
        F_DatabaseConnection = New OleDb.OleDbConnection()
        ' GetSelectCommand runs before Init and before a derived class's own field initializers
        ' and constructor body. An override must not rely on derived fields set there.
        F_SelectCommand = GetSelectCommand()
        Init()
    End Sub

    Protected MustOverride Sub Init()
    ''' <summary>
    ''' Must return the command holder for the given table; Fill and Update read its commands,
    ''' Parameter and SqlPerGenerareUpdate.
    ''' </summary>
    Protected MustOverride Function TableDA(ByVal Table As Framework.Data.BaseDataTable) As Framework.DataAccess.TableDataAccess

    ''' <summary>
    ''' Returns True on success, even if some rows were dropped for errors. On failure it logs the
    ''' error, stores it in DBException and returns False, without raising the Error event.
    ''' </summary>
    Public Overridable Function Fill() As Boolean
        Dim NomeTabella As String = ""
        Dim NomeParametro As String = ""
        Dim SQL As String = ""
        Dim strErrori As String

        Try
            ' Turning constraints off lets tables load in any order, so child rows can arrive
            ' before their parents without foreign key failures.
            F_Data.EnforceConstraints = False
            ' With no dataset-wide command, each BaseDataTable is filled on its own; a table whose
            ' select command is Nothing is skipped.
            If SelectCommand Is Nothing Then
                For Each Table As System.Data.DataTable In F_Data.Tables
                    If TypeOf Table Is Framework.Data.BaseDataTable Then
                        Dim tmpTableDataAccess As Framework.DataAccess.TableDataAccess = TableDA(Table)
                        F_DataAdapter.SelectCommand = TableDA(Table).SelectCommand
                        If Not F_DataAdapter.SelectCommand Is Nothing Then
                            ' The table name, parameter name and SQL text are recorded before the
                            ' fill, so the catch block can name where a failure happened.
                            NomeTabella = Table.TableName
                            If Not tmpTableDataAccess.Parameter Is Nothing Then NomeParametro = tmpTableDataAccess.Parameter.GetParameterName
                            SQL = F_DataAdapter.SelectCommand.CommandText
                            ' A CommandTimeout of 0 leaves the command's own timeout unchanged.
                            If _CommandTimeout <> 0 Then F_DataAdapter.SelectCommand.CommandTimeout = _CommandTimeout
                            F_DataAdapter.SelectCommand.Connection = F_DatabaseConnection
                            F_DataAdapter.Fill(Table)
                        End If
                    End If
                Next
            Else
                F_DataAdapter.SelectCommand = SelectCommand
                SQL = F_DataAdapter.SelectCommand.CommandText
                If _CommandTimeout <> 0 Then F_DataAdapter.SelectCommand.CommandTimeout = _CommandTimeout
                F_DataAdapter.SelectCommand.Connection = F_DatabaseConnection
                Dim i As Integer = 0
                ' One command may return several result sets, which the adapter names Table,
                ' Table1, Table2 and so on. With three dataset tables A, B and C, the loop maps
                ' Table to A, Table1 to B and Table2 to C. Result sets are therefore matched to
                ' tables by position.
                F_DataAdapter.TableMappings.Clear()
                For Each Table As System.Data.DataTable In F_Data.Tables
                    F_DataAdapter.TableMappings.Add("Table" & IIf(i = 0, "", CStr(i)), Table.TableName)
                    i += 1
                Next
                F_DataAdapter.Fill(F_Data)
            End If
            F_DBException = Nothing

            Dim erroreReferenzialeViolata As Boolean = False
            Dim eccezione As System.Exception = Nothing
            strErrori = ""

            ' Each pass removes the rows that carry a RowError, then tries to turn constraints on
            ' again. A ConstraintException marks the offending rows with errors, so the next pass
            ' removes those too. The loop ends once no row has an error.
            Do
                If F_Data.HasErrors Then
                    For Each t As System.Data.DataTable In F_Data.Tables
                        ' Runs from the last index down, so removing a row does not shift the rows
                        ' still to be checked.
                        For i As Integer = t.Rows.Count - 1 To 0 Step -1
                            If t.Rows(i).RowError <> "" Then
                                System.Diagnostics.Debug.WriteLine("Dataset: " & F_Data.DataSetName & " - Tabella: " & t.TableName & " - Errore: " & t.Rows(i).RowError & " - Id: " & t.Rows(i).Item(0))
                                ' Only the first error text is kept for the log; every error goes
                                ' to the debug output.
                                If strErrori = "" Then strErrori = " - Dataset: " & F_Data.DataSetName & " - Tabella: " & t.TableName & " - Errore: " & t.Rows(i).RowError & " - Id: " & t.Rows(i).Item(0)
                                t.Rows.RemoveAt(i)
                            End If
                        Next

                    Next
                End If

                Try
                    F_Data.EnforceConstraints = True
                Catch exIntegritaReferenziale As System.Data.ConstraintException
                    ' Only the first constraint failure is kept and logged, however many passes
                    ' the loop takes.
                    If Not erroreReferenzialeViolata Then
                        System.Diagnostics.Debug.WriteLine("Dataset: " & F_Data.DataSetName & " - Integrità referenziale violata")
                        erroreReferenzialeViolata = True
                        eccezione = exIntegritaReferenziale
                    End If
                End Try

            Loop While F_Data.HasErrors


            If erroreReferenzialeViolata Then
                LogErrori(eccezione, strErrori)
            End If

            Return True

        Catch ex As System.Exception
            Dim MessaggioAggiuntivo As String = ""
            ' The message names the dataset and its parameter, plus the last table and table
            ' parameter reached before the failure.
            MessaggioAggiuntivo = " - Dataset: " & F_Data.DataSetName & " - Dataset Parametro: " & F_Parameter.GetParameterName
            If NomeTabella <> "" Then MessaggioAggiuntivo += " - Tabella: " & NomeTabella
            If NomeParametro <> "" Then MessaggioAggiuntivo += " - Tabella Parametro: " & NomeParametro

            LogErrori(ex, MessaggioAggiuntivo, SQL)
            F_DBException = ex
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True on success and False on failure, after logging, rolling back an owned
    ''' transaction and raising Error. With no SharedConnection, or one with no transaction, the
    ''' method opens its own connection and transaction.
    ''' </summary>
    Public Overridable Function Update(Optional ByVal SharedConnection As ConnectionDataAccess = Nothing) As Boolean
        Dim con As OleDb.OleDbConnection
        Dim NomeTabella As String = ""
        Dim NomeParametro As String = ""
        Dim SQL As String = ""
        Dim objTransaction As OleDb.OleDbTransaction = Nothing
        Dim boolSharedTransaction As Boolean = False

        ' With a shared transaction, boolSharedTransaction is True. Then this method does not
        ' open, commit, roll back or close the connection, and does not call AcceptChanges.
        ' All of that is left to the caller.
        If SharedConnection Is Nothing OrElse SharedConnection.Transaction Is Nothing Then
            con = F_DatabaseConnection
            boolSharedTransaction = False
        Else
            objTransaction = SharedConnection.Transaction
            con = SharedConnection.Transaction.Connection
            boolSharedTransaction = True
        End If

        Try
            If Not boolSharedTransaction Then
                ' The connection is opened here because the transaction needs an open connection.
                ' The Finally block closes it.
                con.Open()
                objTransaction = con.BeginTransaction()
            End If

            Dim i As Integer
            ' Deletes run from the last table to the first. If tables are added parent before
            ' child, child rows are then removed before the parent rows they refer to.
            For i = F_Data.Tables.Count - 1 To 0 Step -1

                If TypeOf F_Data.Tables(i) Is Framework.Data.BaseDataTable Then
                    ' Only rows in the Deleted state are chosen. Passing this array to the adapter
                    ' sends deletes alone for this table.
                    Dim aDeletedRows() As DataRow = F_Data.Tables(i).Select("", "", System.Data.DataViewRowState.Deleted)

                    If aDeletedRows.Length > 0 Then
                        Dim tmpTableDataAccess As Framework.DataAccess.TableDataAccess = TableDA(F_Data.Tables(i))
                        F_DataAdapter.DeleteCommand = tmpTableDataAccess.DeleteCommand

                        If F_DataAdapter.DeleteCommand Is Nothing Then
                            ' The command builder reads the table layout by running a new
                            ' SelectCommand, so the one a Fill used keeps its text. That command
                            ' must use the same connection and be enlisted in the open
                            ' transaction, or OLE DB refuses to run it.
                            F_DataAdapter.SelectCommand = New OleDb.OleDbCommand
                            F_DataAdapter.SelectCommand.Connection = con
                            F_DataAdapter.SelectCommand.Transaction = objTransaction
                            F_DataAdapter.SelectCommand.CommandText = tmpTableDataAccess.SqlPerGenerareUpdate

                            Dim createCommand As New OleDb.OleDbCommandBuilder(F_DataAdapter)
                            F_DataAdapter.DeleteCommand = createCommand.GetDeleteCommand

                            createCommand = Nothing
                        Else
                            ' A supplied command is moved onto this pass's connection and
                            ' transaction, whether that transaction is owned here or shared.
                            F_DataAdapter.DeleteCommand.Connection = con
                            F_DataAdapter.DeleteCommand.Transaction = objTransaction
                        End If

                        NomeTabella = F_Data.Tables(i).TableName
                        If Not tmpTableDataAccess.Parameter Is Nothing Then NomeParametro = tmpTableDataAccess.Parameter.GetParameterName
                        ' The recorded SQL is the text last placed in SelectCommand, which is the
                        ' command-builder query when one was built. It can be Nothing if no select
                        ' command was ever set.
                        SQL = F_DataAdapter.SelectCommand?.CommandText
                        ' An error in the RowUpdated handler, or a database error, throws here and
                        ' goes to the catch block.
                        F_DataAdapter.Update(aDeletedRows)
                    End If
                End If

            Next

            Dim nCur As Integer
            ' Inserts and updates run from the first table to the last, so parent rows are written
            ' before their children when tables are ordered that way.
            For nCur = 0 To F_Data.Tables.Count - 1

                If TypeOf F_Data.Tables(nCur) Is Framework.Data.BaseDataTable Then

                    Dim aAddedRows() As DataRow = F_Data.Tables(nCur).Select("", "", System.Data.DataViewRowState.Added)

                    If aAddedRows.Length > 0 Then
                        Dim tmpTableDataAccess As Framework.DataAccess.TableDataAccess = TableDA(F_Data.Tables(nCur))
                        F_DataAdapter.InsertCommand = tmpTableDataAccess.InsertCommand

                        ' Same as the delete case: the builder reads the layout through a new
                        ' SelectCommand bound to this connection and transaction.
                        If F_DataAdapter.InsertCommand Is Nothing Then
                            F_DataAdapter.SelectCommand = New OleDb.OleDbCommand
                            F_DataAdapter.SelectCommand.Connection = con
                            F_DataAdapter.SelectCommand.Transaction = objTransaction
                            F_DataAdapter.SelectCommand.CommandText = tmpTableDataAccess.SqlPerGenerareUpdate

                            Dim createCommand As New OleDb.OleDbCommandBuilder(F_DataAdapter)
                            F_DataAdapter.InsertCommand = createCommand.GetInsertCommand

                            createCommand = Nothing
                        Else
                            F_DataAdapter.InsertCommand.Connection = con
                            F_DataAdapter.InsertCommand.Transaction = objTransaction
                        End If

                        NomeTabella = F_Data.Tables(nCur).TableName
                        If Not tmpTableDataAccess.Parameter Is Nothing Then NomeParametro = tmpTableDataAccess.Parameter.GetParameterName
                        SQL = F_DataAdapter.SelectCommand?.CommandText
                        ' For each inserted row, the RowUpdated handler puts the database identity
                        ' value into the row's auto-increment key before the next row is sent.
                        F_DataAdapter.Update(aAddedRows)
                    End If

                    ' ModifiedCurrent picks rows edited since the last AcceptChanges. Rows just
                    ' inserted are still Added, so they are not sent a second time.
                    Dim aModifiedRows() As DataRow = F_Data.Tables(nCur).Select("", "", System.Data.DataViewRowState.ModifiedCurrent)

                    If aModifiedRows.Length > 0 Then
                        Dim tmpTableDataAccess As Framework.DataAccess.TableDataAccess = TableDA(F_Data.Tables(nCur))
                        F_DataAdapter.UpdateCommand = tmpTableDataAccess.UpdateCommand

                        If F_DataAdapter.UpdateCommand Is Nothing Then
                            F_DataAdapter.SelectCommand = New OleDb.OleDbCommand
                            F_DataAdapter.SelectCommand.Connection = con
                            F_DataAdapter.SelectCommand.Transaction = objTransaction
                            F_DataAdapter.SelectCommand.CommandText = tmpTableDataAccess.SqlPerGenerareUpdate

                            Dim createCommand As New OleDb.OleDbCommandBuilder(F_DataAdapter)
                            F_DataAdapter.UpdateCommand = createCommand.GetUpdateCommand

                            createCommand = Nothing
                        Else
                            F_DataAdapter.UpdateCommand.Connection = con
                            F_DataAdapter.UpdateCommand.Transaction = objTransaction
                        End If

                        NomeTabella = F_Data.Tables(nCur).TableName
                        If Not tmpTableDataAccess.Parameter Is Nothing Then NomeParametro = tmpTableDataAccess.Parameter.GetParameterName
                        SQL = F_DataAdapter.SelectCommand?.CommandText
                        F_DataAdapter.Update(aModifiedRows)
                    End If
                End If

            Next nCur

            ' The dataset's changes are accepted only after the commit succeeds. With a shared
            ' transaction the caller commits and accepts.
            If Not boolSharedTransaction Then
                objTransaction.Commit()
                F_Data.AcceptChanges()
            End If

            F_DBException = Nothing
            Return True

        Catch ex As System.Exception
            ' The exception is stored before logging, so DBException is set even if logging is
            ' slow.
            F_DBException = ex

            Dim MessaggioAggiuntivo As String = ""
            MessaggioAggiuntivo = " - Dataset: " & F_Data.DataSetName & " - Dataset Parametro: " & F_Parameter.GetParameterName
            If NomeTabella <> "" Then MessaggioAggiuntivo += " - Tabella: " & NomeTabella
            If NomeParametro <> "" Then MessaggioAggiuntivo += " - Tabella Parametro: " & NomeParametro

            LogErrori(ex, MessaggioAggiuntivo, SQL)
            ' A shared transaction is not rolled back here; its owner receives the exception
            ' through SetDBException and decides.
            If Not boolSharedTransaction Then
                If Not objTransaction Is Nothing Then objTransaction.Rollback()
            Else
                SharedConnection.SetDBException(ex)
            End If

            ' Raised after the rollback and after DBException is set, so handlers see the final
            ' state.
            RaiseEvent [Error](Me)
            Return False
        Finally
            ' A shared connection stays open for its owner. An owned one is closed even after a
            ' failure.
            If Not boolSharedTransaction Then
                If F_DatabaseConnection.State = ConnectionState.Open Then
                    F_DatabaseConnection.Close()
                End If
            End If

        End Try
    End Function

    ''' <summary>
    ''' Runs after each row is sent. LogErrori does nothing when e.Errors is Nothing. For a clean
    ''' insert, the key column is made writable, given the identity value and made read-only again;
    ''' the event is then passed on, so handlers see the final key.
    ''' </summary>
    Private Sub _DataAdapter_RowUpdated(ByVal sender As Object, ByVal e As System.Data.OleDb.OleDbRowUpdatedEventArgs) Handles F_DataAdapter.RowUpdated
        LogErrori(e.Errors)

        If e.StatementType = StatementType.Insert And e.Errors Is Nothing Then
            ScansionaChiaviPrimarieEDelega(AddressOf RendiModificabileChiavePrimaria, e)
            ScansionaChiaviPrimarieEDelega(AddressOf AggiornaValoreChiavePrimariaDopoInsert, e)
            ScansionaChiaviPrimarieEDelega(AddressOf RendiNonModificabileChiavePrimaria, e)
        End If

        RaiseEvent RowUpdated(Me, e)
    End Sub

    Private Sub _DataAdapter_RowUpdating(ByVal sender As Object, ByVal e As System.Data.OleDb.OleDbRowUpdatingEventArgs) Handles F_DataAdapter.RowUpdating

    End Sub

    Private Sub _DataAdapter_FillError(ByVal sender As Object, ByVal e As System.Data.FillErrorEventArgs) Handles F_DataAdapter.FillError

    End Sub

    ''' <summary>
    ''' Raised by Update after a failure, with this object as sender.
    ''' </summary>
    Public Event [Error](ByVal sender As Object)

    ''' <summary>
    ''' Forwards the adapter's RowUpdated after the identity key has been set on inserted rows.
    ''' </summary>
    Public Event RowUpdated(ByVal sender As Object, ByVal e As System.Data.Common.RowUpdatedEventArgs)

    ''' <summary>
    ''' Holds the exception from the last failed Fill or Update, and Nothing after a success.
    ''' </summary>
    Public ReadOnly Property DBException() As Exception
        Get
            Return F_DBException
        End Get
    End Property

    ''' <summary>
    ''' Set once in the constructor from GetSelectCommand. When it is not Nothing, Fill uses it for
    ''' the whole dataset.
    ''' </summary>
    Public ReadOnly Property SelectCommand() As System.Data.OleDb.OleDbCommand
        Get
            Return F_SelectCommand
        End Get
    End Property

    Private _CommandTimeout As Integer = 0
    ''' <summary>
    ''' Applied to select commands in Fill only when it is not 0.
    ''' </summary>
    Public Property CommandTimeout() As Integer
        Get
            Return _CommandTimeout
        End Get
        Set(ByVal value As Integer)
            _CommandTimeout = value
        End Set
    End Property

    Private Delegate Sub tpdlgtDelegaSuChiavePrimaria(ByVal dttbColonna As System.Data.DataColumn, ByVal e As System.Data.OleDb.OleDbRowUpdatedEventArgs)

    ''' <summary>
    ''' Acts only on the first auto-increment column of the row's primary key, then stops. A key
    ''' with no such column is left alone.
    ''' </summary>
    Private Sub ScansionaChiaviPrimarieEDelega(ByVal dlgtAzione As tpdlgtDelegaSuChiavePrimaria, ByVal e As System.Data.OleDb.OleDbRowUpdatedEventArgs)
        Dim dttbColonna As DataColumn
        For Each dttbColonna In e.Row.Table.PrimaryKey
            If dttbColonna.AutoIncrement Then
                dlgtAzione(dttbColonna, e) 'porta l'ultimo indice assegnato dalla tabella come chiave primaria
                Exit Sub
            End If
        Next dttbColonna
    End Sub

    ''' <summary>
    ''' Does nothing unless logging is enabled and an exception is given. It builds one log row,
    ''' adding request data when there is a current HTTP context, and inserts it through its own
    ''' adapter. That adapter uses a new connection made from the settings connection string, so the
    ''' log row is outside any transaction being rolled back.
    ''' </summary>
    Private Sub LogErrori(ByVal ex As Exception, Optional ByVal MessaggioAggiuntivo As String = "", Optional ByVal SQL As String = "")
        If Framework.Data.BaseProjectSettings.LogEnabled And Not ex Is Nothing Then
            Dim dtLog As New Framework.Data.FrameworkErrorLogTable
            Dim rLog As Framework.Data.FrameworkErrorLogTypedRow = dtLog.NewRow
            rLog.TypedItems.DateTime = Now()

            If Not System.Web.HttpContext.Current Is Nothing Then

                rLog.TypedItems.QueryString = ""
                rLog.TypedItems.RequestForm = ""
                For Each str As String In System.Web.HttpContext.Current.Request.QueryString.AllKeys
                    If rLog.IsNull.QueryString Then rLog.TypedItems.QueryString = ""
                    rLog.TypedItems.QueryString &= str & " = '" & System.Web.HttpContext.Current.Request.QueryString.Item(str) & "'" & vbCrLf
                Next

                ' View state and event validation fields are left out of the form dump. So is any
                ' key that contains _TSM after its first character.
                Dim aExcludedKeys() As String = {"__VIEWSTATE", "__EVENTVALIDATION"}
                For Each Key As String In System.Web.HttpContext.Current.Request.Form.AllKeys
                    If Not Key Is Nothing Then
                        If Not (aExcludedKeys.Contains(Key) Or Key.IndexOf("_TSM") > 0) Then
                            If rLog.IsNull.RequestForm Then rLog.TypedItems.RequestForm = ""
                            rLog.TypedItems.RequestForm &= Key & " = '" & System.Web.HttpContext.Current.Request.Form(Key) & "'" & vbCrLf
                        End If
                    End If
                Next

                rLog.TypedItems.IP = System.Web.HttpContext.Current.Request.UserHostAddress
                rLog.TypedItems.UserName = System.Web.HttpContext.Current.User.Identity.Name
                rLog.TypedItems.UserAgent = System.Web.HttpContext.Current.Request.UserAgent

                If Not System.Web.HttpContext.Current.Request.UrlReferrer() Is Nothing Then
                    rLog.TypedItems.Referrer = System.Web.HttpContext.Current.Request.UrlReferrer.ToString()
                End If

                rLog.TypedItems.Source = System.Web.HttpContext.Current.Request.Url.ToString()
            End If


            rLog.TypedItems.Message = ex.Message & MessaggioAggiuntivo
            rLog.TypedItems.StackTrace = ex.StackTrace

            If TypeOf ex Is System.Data.OleDb.OleDbException Then rLog.TypedItems.SQLErrorNumber = DirectCast(ex, System.Data.OleDb.OleDbException).ErrorCode
            ' A new row has no procedure text, so a non-empty SQL argument is always stored.
            If rLog.IsNull.SQLProcedure OrElse rLog.TypedItems.SQLProcedure = "" Then
                If SQL <> "" Then rLog.TypedItems.SQLProcedure = SQL
            End If
            If Not F_Parameter Is Nothing Then rLog.TypedItems.SQLParameters = F_Parameter.ToString

            dtLog.Rows.Add(rLog)

            Dim daLog As New System.Data.OleDb.OleDbDataAdapter
            daLog.InsertCommand = New System.Data.OleDb.OleDbCommand

            With daLog.InsertCommand
                .Connection = New System.Data.OleDb.OleDbConnection(Framework.Data.BaseProjectSettings.ConnectionString)
                ' OleDb binds parameters by their position. The parameters added below must stay
                ' in the same order as the VALUES list.
                .CommandText = "INSERT INTO FrameworkErrorLog([DateTime], UserName, IP, RequestForm, QueryString, Message, Source, StackTrace, DataSetXML, SQLLineNumber, SQLErrorNumber, SQLProcedure, SQLState, SQLServer, SQLErrors, SQLParameters, UserAgent, Referrer) VALUES (@DateTime, @UserName, @IP, @RequestForm, @QueryString, @Message, @Source, @StackTrace, @DataSetXML, @SQLLineNumber, @SQLErrorNumber, @SQLProcedure, @SQLState, @SQLServer, @SQLErrors, @SQLParameters, @UserAgent, @Referrer)"
                .Parameters.Add(New System.Data.OleDb.OleDbParameter("@DateTime", System.Data.OleDb.OleDbType.Date, 8, "DateTime"))
                .Parameters.Add(New System.Data.OleDb.OleDbParameter("@UserName", System.Data.OleDb.OleDbType.VarChar, 255, "UserName"))
                ' 45 characters holds the longest IPv6 text, ffff:ffff:ffff:ffff:ffff:ffff:255.255.255.255.
                .Parameters.Add(New System.Data.OleDb.OleDbParameter("@IP", System.Data.OleDb.OleDbType.VarChar, 45, "IP"))
                .Parameters.Add(New System.Data.OleDb.OleDbParameter("@RequestForm", System.Data.OleDb.OleDbType.VarChar, 1073741823, "RequestForm"))
                .Parameters.Add(New System.Data.OleDb.OleDbParameter("@QueryString", System.Data.OleDb.OleDbType.VarChar, 1073741823, "QueryString"))
                .Parameters.Add(New System.Data.OleDb.OleDbParameter("@Message", System.Data.OleDb.OleDbType.VarChar, 1073741823, "Message"))
                .Parameters.Add(New System.Data.OleDb.OleDbParameter("@Source", System.Data.OleDb.OleDbType.VarChar, 1073741823, "Source"))
                .Parameters.Add(New System.Data.OleDb.OleDbParameter("@StackTrace", System.Data.OleDb.OleDbType.VarChar, 1073741823, "StackTrace"))
                .Parameters.Add(New System.Data.OleDb.OleDbParameter("@DataSetXML", System.Data.OleDb.OleDbType.VarChar, 1073741823, "DataSetXML"))
                .Parameters.Add(New System.Data.OleDb.OleDbParameter("@SQLLineNumber", System.Data.OleDb.OleDbType.Integer, 4, "SQLLineNumber"))
                .Parameters.Add(New System.Data.OleDb.OleDbParameter("@SQLErrorNumber", System.Data.OleDb.OleDbType.Integer, 4, "SQLErrorNumber"))
                .Parameters.Add(New System.Data.OleDb.OleDbParameter("@SQLProcedure", System.Data.OleDb.OleDbType.VarChar, 1073741823, "SQLProcedure"))
                .Parameters.Add(New System.Data.OleDb.OleDbParameter("@SQLState", System.Data.OleDb.OleDbType.TinyInt, 1, "SQLState"))
                .Parameters.Add(New System.Data.OleDb.OleDbParameter("@SQLServer", System.Data.OleDb.OleDbType.VarChar, 1073741823, "SQLServer"))
                .Parameters.Add(New System.Data.OleDb.OleDbParameter("@SQLErrors", System.Data.OleDb.OleDbType.VarChar, 1073741823, "SQLErrors"))
                .Parameters.Add(New System.Data.OleDb.OleDbParameter("@SQLParameters", System.Data.OleDb.OleDbType.VarChar, 1073741823, "SQLParameters"))
                .Parameters.Add(New System.Data.OleDb.OleDbParameter("@UserAgent", System.Data.OleDb.OleDbType.VarChar, 1073741823, "UserAgent"))
                .Parameters.Add(New System.Data.OleDb.OleDbParameter("@Referrer", System.Data.OleDb.OleDbType.VarChar, 1073741823, "Referrer"))
            End With

            Try
                ' The adapter opens and closes the log connection itself around the insert.
                daLog.Update(dtLog)
            Catch exi As Exception
                ' The text file gets the original exception, not the one from the failed log
                ' insert.
                LogTestuale(ex) 'Non e' andato a buon fine il log nelle tabelle. Scrivo su file.
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Appends one tab-separated line per exception; line breaks in the stack trace become spaces,
    ''' so each record stays on one line. Under a web context, the path is mapped relative to the
    ''' application root. Any exception inside is swallowed, so logging never throws.
    ''' </summary>
    Private Sub LogTestuale(ByVal ex As Exception)
        Try
            If Framework.Data.BaseProjectSettings.TextLogPath <> "" Then

                Dim Percorso As String
                If Not System.Web.HttpContext.Current Is Nothing Then
                    Percorso = System.Web.HttpContext.Current.Server.MapPath(System.Web.HttpContext.Current.Request.ApplicationPath & Framework.Data.BaseProjectSettings.TextLogPath)
                Else
                    Percorso = Framework.Data.BaseProjectSettings.TextLogPath
                End If

                If Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(Percorso)) Then System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(Percorso))

                Dim NewFile As Boolean = False
                ' Checked before AppendText creates the file, so the header line is written only
                ' to a new file.
                If Not System.IO.File.Exists(Percorso) Then NewFile = True

                Dim tw As System.IO.StreamWriter = System.IO.File.AppendText(Percorso)
                If NewFile Then tw.WriteLine("Date" & vbTab & "Message" & vbTab & "Source" & vbTab & "StackTrace")
                tw.WriteLine(Now.ToString() & vbTab & ex.Message & vbTab & ex.Source & vbTab & ex.StackTrace?.Replace(vbCrLf, " "))

                tw.Flush()
                tw.Close()

            End If
        Catch exECM As Exception
            'Non facciamo nulla
        End Try
    End Sub

    'la select command di default e' quella prevista nella datatable
    Protected Overridable Function GetSelectCommand() As OleDb.OleDbCommand
        ' Returning Nothing makes Fill load table by table through TableDA.
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns a command with text and type only. Fill or Update attach the connection and
    ''' transaction before it runs.
    ''' </summary>
    Protected Function cmdGeneraCommand(ByVal strCommandText As String, ByVal enumCommandType As CommandType) As OleDb.OleDbCommand

        cmdGeneraCommand = New OleDb.OleDbCommand

        With cmdGeneraCommand
            .CommandText = strCommandText
            .CommandType = enumCommandType
        End With

    End Function

    'procedura per l'aggiornamento: primo record inserito viene assegnata la chiave del database
    '                               e successivamente rimarcata non modifiabile
    Private Sub RendiModificabileChiavePrimaria(ByVal dttbColonna As System.Data.DataColumn, ByVal e As System.Data.OleDb.OleDbRowUpdatedEventArgs)
        dttbColonna.ReadOnly() = False
    End Sub

    Private Sub RendiNonModificabileChiavePrimaria(ByVal dttbColonna As System.Data.DataColumn, ByVal e As System.Data.OleDb.OleDbRowUpdatedEventArgs)
        dttbColonna.ReadOnly() = True
    End Sub

    Private Sub AggiornaValoreChiavePrimariaDopoInsert(ByVal dttbColonna As System.Data.DataColumn, ByVal e As System.Data.OleDb.OleDbRowUpdatedEventArgs)
        ' The query runs on the insert's own connection and transaction, so @@IDENTITY gives the
        ' value just generated in that session.
        Dim cmdGetIdentity As New System.Data.OleDb.OleDbCommand("SELECT @@IDENTITY", e.Command.Connection, e.Command.Transaction)

        Dim objIdentity As Object
        Try
            objIdentity = cmdGetIdentity.ExecuteScalar()

            ' With no identity value, the row keeps its local key.
            If IsDBNull(objIdentity) Then
                Return
            End If

            ' If another local row already holds the returned value, that row first gets max plus
            ' one. For example, with local keys 1 and 2, if the row with key 1 receives identity
            ' 2, the other row moves to 3, and this row then takes 2, keeping the key unique.
            If e.Row.Table.Select(dttbColonna.ColumnName & " = " & objIdentity).Length > 0 Then
                e.Row.Table.Select(dttbColonna.ColumnName & " = " & objIdentity)(0).Item(dttbColonna) = e.Row.Table.Compute("max(" & dttbColonna.ColumnName & ")", "") + 1
            End If

            e.Row.Item(dttbColonna) = objIdentity
        Catch exIdentity As Exception
            LogErrori(exIdentity)
            ' Rethrown after logging, so the adapter Update fails and Update rolls back its own
            ' transaction.
            Throw
        End Try

    End Sub
End Class
