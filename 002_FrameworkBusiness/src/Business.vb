' Moves a typed dataset between a database and the ASP.NET Cache, Session or Application stores,
' runs single non-query commands, and groups saves into one transaction. A Business subclass
' supplies Init to create its dataset and GetDataSetDA to build a new data-access object on each
' Fill or Update. That object is held in F_DA only for the length of the call. Its exception is
' copied into F_DBException, and its events are forwarded while it is held. BusinessCommand
' follows the same pattern for commands. BusinessConnection owns one ConnectionDataAccess: call
' BeginTransaction, pass it to Update or Execute, then call Commit (which runs AcceptChanges on
' the registered Business objects if it succeeds) or Rollback.
Imports Framework.Parameters
Imports Framework.Data
Imports Framework.DataAccess
Imports System.Web


Public MustInherit Class Business

    ''' <summary>
    ''' Dataset the object works on; created by the subclass Init and replaced by Fill when a stored
    ''' copy is found in Cache, Session or Application.
    ''' </summary>
    Protected F_Data As BaseDataSet
    Protected F_Parameter As DataSetParameter
    ''' <summary>
    ''' Assigned only for the duration of one Fill, Update or Execute call, so Error and RowUpdated
    ''' events are forwarded only while that call runs.
    ''' </summary>
    Protected WithEvents F_DA As DataSetDataAccess
    ''' <summary>
    ''' Exception reported by the last data-access call; Nothing means it succeeded, and Update to a
    ''' memory store checks it before saving.
    ''' </summary>
    Protected F_DBException As System.Exception
    ''' <summary>
    ''' Timeout used when Fill gets 0 for its own CommandTimeout argument.
    ''' </summary>
    Private _CommandTimeout As Integer = 0

    'Metodi da implementare in tutte le classi derivate
    Protected MustOverride Sub Init()
    'Metodi da implementare in tutte le classi derivate
    Protected MustOverride Function GetDataSetDA() As DataSetDataAccess


    ''' <summary>
    ''' Leaves F_Parameter unset and does not call Init, so F_Data stays Nothing until a subclass
    ''' sets it.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New(ByVal dpdtParametri As DataSetParameter)

        MyBase.New()

        ' F_Parameter is assigned before Init runs, so the subclass Init can already read it.
        F_Parameter = dpdtParametri
        Init()
    End Sub

    Public Delegate Sub ErrorEventHandler(ByVal sender As Object)
    Public Delegate Sub RowUpdatedEventHandler(ByVal sender As Object, ByVal e As System.Data.Common.RowUpdatedEventArgs)


    ''' <summary>
    ''' Returns True when F_Data was taken from the named memory store or the database load
    ''' succeeded. For Cache, Session or Application it looks up MemoryName first and falls back to
    ''' the database only if nothing is stored and LoadFromDBIfEmpty is True. A database load does
    ''' not write back to memory; that needs Update with the same store and name. Example:
    ''' Fill(Session, "X") on an empty session loads from the DB, Update(Session, "X") stores it,
    ''' and the next Fill(Session, "X") finds it and skips the DB.
    ''' </summary>
    Public Overridable Function Fill(Optional ByVal BusinessLoad As BusinessLoadEnum = BusinessLoadEnum.DB, Optional ByVal MemoryName As String = "", Optional ByVal LoadFromDBIfEmpty As Boolean = True, Optional ByVal CommandTimeout As Integer = 0) As Boolean

        Dim fill_Renamed As Boolean = False
        Dim _CommandTimeout_Fill As Integer

        Select Case BusinessLoad
            Case BusinessLoadEnum.Cache
                If Not System.Web.HttpContext.Current.Cache(MemoryName) Is Nothing Then
                    fill_Renamed = True
                    F_Data = CType(System.Web.HttpContext.Current.Cache(MemoryName), BaseDataSet)
                End If
            Case BusinessLoadEnum.Session
                If Not System.Web.HttpContext.Current.Session(MemoryName) Is Nothing Then
                    fill_Renamed = True
                    F_Data = CType(System.Web.HttpContext.Current.Session(MemoryName), BaseDataSet)
                End If
            Case BusinessLoadEnum.Application
                If Not System.Web.HttpContext.Current.Application(MemoryName) Is Nothing Then
                    fill_Renamed = True
                    F_Data = CType(System.Web.HttpContext.Current.Application(MemoryName), BaseDataSet)
                End If
        End Select

        ' DB is 0, like Standard, Normal, Default and None, so each of these always goes to the
        ' database.
        If BusinessLoad = BusinessLoadEnum.DB Or (fill_Renamed = False And LoadFromDBIfEmpty = True) Then

            ' A nonzero argument overrides the CommandTimeout property: property 30 with argument
            ' 0 gives 30, and argument 60 gives 60.
            _CommandTimeout_Fill = Me._CommandTimeout
            If CommandTimeout <> 0 Then
                _CommandTimeout_Fill = CommandTimeout
            End If

            F_DA = GetDataSetDA()
            F_DA.CommandTimeout = _CommandTimeout_Fill


            ' Result and exception are read from the data-access object before F_DA is released.
            fill_Renamed = F_DA.Fill()
            F_DBException = F_DA.DBException
            F_DA = Nothing
        End If

        Return fill_Renamed
    End Function

    ''' <summary>
    ''' For memory stores, stores F_Data under MemoryName and returns True only when the last
    ''' data-access call left no exception; no database write happens. For DB and its aliases, a new
    ''' data-access object saves F_Data without a shared connection, and its exception replaces
    ''' F_DBException.
    ''' </summary>
    Public Overridable Function Update(Optional ByVal BusinessLoad As BusinessLoadEnum = BusinessLoadEnum.DB, Optional ByVal MemoryName As String = "") As Boolean

        Dim Update_Renamed As Boolean = False

        Select Case BusinessLoad
            Case BusinessLoadEnum.Cache
                If F_DBException Is Nothing Then
                    Update_Renamed = True
                    System.Web.HttpContext.Current.Cache(MemoryName) = F_Data
                End If
            Case BusinessLoadEnum.Session
                If F_DBException Is Nothing Then
                    Update_Renamed = True
                    System.Web.HttpContext.Current.Session(MemoryName) = F_Data
                End If
            Case BusinessLoadEnum.Application
                If F_DBException Is Nothing Then
                    Update_Renamed = True
                    System.Web.HttpContext.Current.Application(MemoryName) = F_Data
                End If
            Case BusinessLoadEnum.DB
                F_DA = GetDataSetDA()
                Update_Renamed = F_DA.Update(Nothing)
                F_DBException = F_DA.DBException
                F_DA = Nothing
        End Select

        Return Update_Renamed
    End Function
    ''' <summary>
    ''' Registers this object with SharedConnection before saving, so it is registered even if the
    ''' save fails. A successful Commit then calls AcceptChanges here, while Rollback leaves the
    ''' pending row changes in F_Data.
    ''' </summary>
    Public Overridable Function Update(ByVal SharedConnection As BusinessConnection) As Boolean

        Dim Update_Renamed As Boolean = False

        F_DA = GetDataSetDA()
        SharedConnection.AddBusinessObject(Me)
        Update_Renamed = F_DA.Update(SharedConnection.ConnectionDA)
        F_DBException = F_DA.DBException
        F_DA = Nothing

        Return Update_Renamed
    End Function

    Public ReadOnly Property DBException() As System.Exception
        Get
            Return F_DBException
        End Get
    End Property

    Public Property CommandTimeout() As Integer
        Get
            Return _CommandTimeout
        End Get
        Set(ByVal Value As Integer)
            _CommandTimeout = Value
        End Set
    End Property

    Public Event [Error] As ErrorEventHandler
    ''' <summary>
    ''' Re-raises with this business object as sender, so listeners see the object they subscribed
    ''' to rather than the data-access object.
    ''' </summary>
    Private Sub _DA_Error(ByVal sender As Object) Handles F_DA.Error

        RaiseEvent [Error](Me)
    End Sub

    Public Event RowUpdated As RowUpdatedEventHandler

    ''' <summary>
    ''' Unlike Error, this passes the data-access sender and row arguments through unchanged.
    ''' </summary>
    Private Sub _DA_RowUpdated(ByVal sender As Object, ByVal e As System.Data.Common.RowUpdatedEventArgs) Handles F_DA.RowUpdated

        RaiseEvent RowUpdated(sender, e)
    End Sub

    ''' <summary>
    ''' Called by BusinessConnection.Commit after a successful commit to mark the saved rows
    ''' unchanged.
    ''' </summary>
    Friend Sub AcceptChanges()
        F_Data.AcceptChanges()
    End Sub

End Class

''' <summary>
''' Same lifecycle as Business, but for commands without a dataset: the subclass supplies
''' GetCommandDA, and each Execute runs ExecuteNoQuery once and copies its exception into
''' F_DBException.
''' </summary>
Public MustInherit Class BusinessCommand

    Protected F_Parameter As CommandParameter
    Protected WithEvents F_DA As CommandDataAccess
    Protected F_DBException As System.Exception
    Private _CommandTimeout As Integer = 0

    'Metodi da implementare in tutte le classi derivate
    Protected MustOverride Sub Init()
    'Metodi da implementare in tutte le classi derivate
    Protected MustOverride Function GetCommandDA() As CommandDataAccess


    Public Sub New()

    End Sub

    Public Sub New(ByVal dpdtParametri As CommandParameter)

        MyBase.New()

        F_Parameter = dpdtParametri
        Init()
    End Sub

    Public Delegate Sub ErrorEventHandler(ByVal sender As Object)

    ''' <summary>
    ''' Runs without a shared connection; as in Fill, a nonzero argument takes precedence over the
    ''' CommandTimeout property.
    ''' </summary>
    Public Overridable Function Execute(Optional ByVal CommandTimeout As Integer = 0) As Boolean

        Dim commandTimeoutValue As Integer

        commandTimeoutValue = _CommandTimeout
        If CommandTimeout <> 0 Then
            commandTimeoutValue = CommandTimeout
        End If

        Dim esito As Boolean = False

        F_DA = GetCommandDA()
        F_DA.CommandTimeout = commandTimeoutValue
        esito = F_DA.ExecuteNoQuery(Nothing)
        F_DBException = F_DA.DBException
        F_DA = Nothing

        Return esito
    End Function
    ''' <summary>
    ''' Runs on the connection's transaction; unlike Business.Update it registers nothing with the
    ''' connection, because there is no dataset to accept.
    ''' </summary>
    Public Overridable Function Execute(ByVal SharedConnection As BusinessConnection, Optional ByVal CommandTimeout As Integer = 0) As Boolean

        Dim commandTimeoutValue As Integer

        commandTimeoutValue = _CommandTimeout
        If CommandTimeout <> 0 Then
            commandTimeoutValue = CommandTimeout
        End If

        Dim esito As Boolean = False

        F_DA = GetCommandDA()
        F_DA.CommandTimeout = commandTimeoutValue
        esito = F_DA.ExecuteNoQuery(SharedConnection.ConnectionDA)
        F_DBException = F_DA.DBException
        F_DA = Nothing

        Return esito
    End Function

    Public ReadOnly Property DBException() As System.Exception
        Get
            Return F_DBException
        End Get
    End Property

    Public Property CommandTimeout() As Integer
        Get
            Return _CommandTimeout
        End Get
        Set(ByVal Value As Integer)
            _CommandTimeout = Value
        End Set
    End Property

    Public Event [Error] As ErrorEventHandler
    Private Sub _DA_Error(ByVal sender As Object) Handles F_DA.Error

        RaiseEvent [Error](Me)
    End Sub
End Class

''' <summary>
''' Shares one ConnectionDataAccess among several business objects so their saves and commands run
''' in one transaction, and tracks whether that transaction ended in a clean commit.
''' </summary>
Public Class BusinessConnection

    ''' <summary>
    ''' True until BeginTransaction, so a connection that never started a transaction reports
    ''' success as long as no exception is stored.
    ''' </summary>
    Private _IsTransactionCommitted As Boolean = True
    Private WithEvents _Connection As ConnectionDataAccess
    Protected F_DBException As System.Exception
    Public Delegate Sub ErrorEventHandler(ByVal sender As Object)
    ''' <summary>
    ''' Business objects saved through Update(SharedConnection) since the last Commit or Rollback
    ''' that are waiting for AcceptChanges.
    ''' </summary>
    Private _BusinessObjects As New ArrayList
    Public Sub New()

        MyBase.New()
        Init()
    End Sub

    Protected Sub Init()

        _Connection = New ConnectionDataAccess
    End Sub

    Public Function BeginTransaction() As Boolean

        Dim esito As Boolean = False

        ' Clears the commit flag and any earlier exception, so IsTransactionSuccess reflects only
        ' this transaction.
        _IsTransactionCommitted = False
        esito = False
        F_DBException = Nothing
        esito = _Connection.BeginTransaction()
        F_DBException = _Connection.DBException

        Return esito
    End Function
    Public Function Commit() As Boolean

        Dim esito As Boolean = False

        esito = _Connection.Commit()
        ' Keeps an exception already recorded by BeginTransaction instead of replacing it with the
        ' commit's own.
        If F_DBException Is Nothing Then
            F_DBException = _Connection.DBException
        End If

        _IsTransactionCommitted = esito

        ' AcceptChanges runs only after a successful commit; if the commit fails, the objects keep
        ' their pending changes and stay registered.
        If esito Then
            Dim i As Integer
            For i = 0 To _BusinessObjects.Count - 1
                CType(_BusinessObjects(i), Business).AcceptChanges()
            Next
            _BusinessObjects.Clear()
        End If

        Return esito
    End Function
    Public Function Rollback() As Boolean

        Dim esito As Boolean = False

        ' Clears the stored exception first, so DBException afterwards shows only the rollback
        ' outcome; the commit flag stays False, so IsTransactionSuccess is False.
        F_DBException = Nothing
        esito = False
        esito = _Connection.Rollback()
        _BusinessObjects.Clear()
        If F_DBException Is Nothing Then
            F_DBException = _Connection.DBException
        End If

        Return esito
    End Function
    ''' <summary>
    ''' Exceptions from business objects stay in their own DBException and do not affect this value.
    ''' </summary>
    Public ReadOnly Property IsTransactionSuccess() As Boolean
        Get
            'Se la connessione ha effettuato il COMMIT e non è stato popolato lo stack delle eccezioni di dataaccess
            'è stato effettuato correttamente il commit, altrimenti la transazione deve essere consierata non effettuata
            IsTransactionSuccess = _IsTransactionCommitted And F_DBException Is Nothing
        End Get

    End Property

    Public ReadOnly Property DBException() As System.Exception
        Get
            Return F_DBException
        End Get
    End Property
    Public Event [Error] As ErrorEventHandler
    Private Sub _DA_Error(ByVal sender As Object) Handles _Connection.Error

        RaiseEvent [Error](Me)
    End Sub

    ''' <summary>
    ''' Passed to the data-access Update and ExecuteNoQuery calls so that they run on this
    ''' connection.
    ''' </summary>
    Friend ReadOnly Property ConnectionDA() As ConnectionDataAccess
        Get
            Return _Connection
        End Get
    End Property
    Friend Sub AddBusinessObject(ByVal BusinessObject As Business)
        _BusinessObjects.Add(BusinessObject)
    End Sub
End Class

''' <summary>
''' DB, Standard, Normal, Default and None share the value 0, so each of them selects the database.
''' </summary>
Public Enum BusinessLoadEnum
    DB = 0
    Cache = 1
    Session = 2
    Application = 3
    Standard = 0
    Normal = 0
    [Default] = 0
    None = 0
End Enum
