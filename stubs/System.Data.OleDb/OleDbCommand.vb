' Stand-in for the Access (Jet) engine's OLE DB provider (System.Data.OleDb) over SQLite:
' a command, whose Jet SQL is translated and run by SQLite.
Imports System.Data.Common
Imports Microsoft.Data.Sqlite

Namespace System.Data.OleDb

    ''' <summary>
    ''' A Jet SQL statement on a connection, optionally inside a transaction. The text is
    ''' translated to SQLite (see TraduttoreJet) and its parameters are bound by position.
    ''' </summary>
    Public NotInheritable Class OleDbCommand
        Inherits DbCommand

        Private _testo As String = ""
        Private _connessione As OleDbConnection
        Private _transazione As OleDbTransaction
        Private ReadOnly _parametri As New OleDbParameterCollection()

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            _testo = cmdText
            _connessione = connection
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction)
            Me.New(cmdText, connection)
            _transazione = transaction
        End Sub

#Region "Membri usati dal codice"
        Public Overrides Property CommandText As String
            Get
                Return _testo
            End Get
            Set(ByVal value As String)
                _testo = If(value, "")
            End Set
        End Property

        ''' <summary>
        ''' Kept only. A statement waits for another connection's lock for a short fixed time
        ''' (ArchivioJet) and then fails, as Jet does, whatever this says.
        ''' </summary>
        Public Overrides Property CommandTimeout As Integer = 30

        ''' <summary>
        ''' Only kept: the text is always translated and run as a SQL statement. StoredProcedure and
        ''' TableDirect therefore act as Text here, whereas the OleDb provider runs a TableDirect
        ''' command as a select of the whole named table.
        ''' </summary>
        Public Overrides Property CommandType As CommandType = CommandType.Text

        Public Shadows Property Connection As OleDbConnection
            Get
                Return _connessione
            End Get
            Set(ByVal value As OleDbConnection)
                _connessione = value
            End Set
        End Property

        Public Shadows Property Transaction As OleDbTransaction
            Get
                Return _transazione
            End Get
            Set(ByVal value As OleDbTransaction)
                _transazione = value
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return _parametri
            End Get
        End Property

        Public Overrides Function ExecuteNonQuery() As Integer
            Using Comando As SqliteCommand = ComandoSqlite()
                Try
                    If TraduttoreJet.Traduci(_testo).EliminaColonna Then Return ArchivioJet.EliminaColonna(Comando)
                    Return Comando.ExecuteNonQuery()
                Catch ex As SqliteException
                    Throw OleDbException.Da(ex)
                End Try
            End Using
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Using Lettore As DbDataReader = ExecuteDbDataReader(CommandBehavior.Default)
                If Lettore.Read() AndAlso Lettore.FieldCount > 0 Then Return Lettore.GetValue(0)
                Return Nothing
            End Using
        End Function
#End Region

#Region "Esecuzione"
        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
            Dim Comando As SqliteCommand = ComandoSqlite()
            Try
                Return New LettoreJet(Comando.ExecuteReader(behavior), Comando)
            Catch ex As SqliteException
                Comando.Dispose()
                Throw OleDbException.Da(ex)
            End Try
        End Function

        ''' <summary>
        ''' The SQLite command for this one execution: translated text, the transaction, and the
        ''' i-th parameter's value bound to the i-th distinct marker.
        ''' </summary>
        Private Function ComandoSqlite() As SqliteCommand
            If _connessione Is Nothing Then Throw New InvalidOperationException("The Connection property has not been initialized.")
            If _connessione.Interna Is Nothing Then Throw New InvalidOperationException("The command requires an open and available Connection. The connection's current state is Closed.")

            Dim Traduzione As Traduzione = TraduttoreJet.Traduci(_testo)
            If Traduzione.NumeroParametri > _parametri.Count Then
                Throw New OleDbException("No value given for one or more required parameters.", OleDbException.ParametroMancante)
            End If

            Dim Comando As SqliteCommand = _connessione.Interna.CreateCommand()
            Comando.CommandText = Traduzione.Testo
            If _transazione IsNot Nothing Then Comando.Transaction = _transazione.Interna
            For i As Integer = 0 To Traduzione.NumeroParametri - 1
                Comando.Parameters.AddWithValue("@p" & i, ConversioneValori.PerSqlite(_parametri.Elemento(i).Value))
            Next
            Return Comando
        End Function
#End Region

#Region "DbCommand"
        Protected Overrides Property DbConnection As DbConnection
            Get
                Return _connessione
            End Get
            Set(ByVal value As DbConnection)
                _connessione = DirectCast(value, OleDbConnection)
            End Set
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return _transazione
            End Get
            Set(ByVal value As DbTransaction)
                _transazione = DirectCast(value, OleDbTransaction)
            End Set
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return _parametri
            End Get
        End Property

        Public Overrides Property DesignTimeVisible As Boolean

        Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.Both

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OleDbParameter()
        End Function

        ''' <summary>
        ''' This stub does nothing here; the OleDb provider's Cancel tries to stop the command while
        ''' it runs.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        ''' <summary>
        ''' This stub does nothing here, whereas the OleDb provider prepares the command on the data
        ''' source.
        ''' </summary>
        Public Overrides Sub Prepare()
        End Sub
#End Region

    End Class

End Namespace
