' Stand-in for the Access (Jet) engine's OLE DB provider (System.Data.OleDb) over SQLite:
' a connection to the archive.
Imports System.Data.Common
Imports Microsoft.Data.Sqlite

Namespace System.Data.OleDb

    ''' <summary>
    ''' A connection to the archive named by a Jet connection string. The archive is a SQLite
    ''' file, made from its schema script on first use.
    ''' </summary>
    Public NotInheritable Class OleDbConnection
        Inherits DbConnection

        Private _stringaConnessione As String = ""
        Private _interna As SqliteConnection
        Private _transazione As OleDbTransaction

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            _stringaConnessione = connectionString
        End Sub

#Region "Membri usati dal codice"
        Public Overrides Property ConnectionString As String
            Get
                Return _stringaConnessione
            End Get
            Set(ByVal value As String)
                _stringaConnessione = If(value, "")
            End Set
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return If(_interna Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        Public Overrides Sub Open()
            If _interna IsNot Nothing Then Throw New InvalidOperationException("The connection is already open.")
            Dim File As String = ArchivioJet.Percorso(_stringaConnessione)
            ArchivioJet.CreaSeManca(File)
            _interna = ArchivioJet.Apri(File, False)
        End Sub

        Public Overrides Sub Close()
            If _interna Is Nothing Then Exit Sub
            ' An open transaction is rolled back, as OLE DB does on close.
            If _transazione IsNot Nothing Then _transazione.Concludi()
            _transazione = Nothing
            _interna.Dispose()
            _interna = Nothing
        End Sub

        Public Shadows Function BeginTransaction() As OleDbTransaction
            Return DirectCast(BeginDbTransaction(IsolationLevel.Unspecified), OleDbTransaction)
        End Function
#End Region

#Region "Supporto"
        ''' <summary>
        ''' The open SQLite connection.
        ''' </summary>
        Friend ReadOnly Property Interna As SqliteConnection
            Get
                Return _interna
            End Get
        End Property

        ''' <summary>
        ''' The requested isolation level is ignored and SQLite's default transaction is begun,
        ''' whereas the real OleDbConnection passes the level on to the provider.
        ''' </summary>
        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            If _interna Is Nothing Then Throw New InvalidOperationException("BeginTransaction requires an open and available Connection.")
            Try
                _transazione = New OleDbTransaction(Me, _interna.BeginTransaction())
            Catch ex As SqliteException
                Throw OleDbException.Da(ex)
            End Try
            Return _transazione
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return New OleDbCommand() With {.Connection = Me}
        End Function

        Public Overrides ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource As String
            Get
                Return ArchivioJet.Percorso(_stringaConnessione)
            End Get
        End Property

        ''' <summary>
        ''' While closed, this stub gives an empty string, whereas the real OleDbConnection throws
        ''' InvalidOperationException for a closed connection.
        ''' </summary>
        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return If(_interna Is Nothing, "", _interna.ServerVersion)
            End Get
        End Property

        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            Throw New NotSupportedException()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub
#End Region

    End Class

End Namespace
