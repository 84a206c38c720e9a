' Stand-in for the Access (Jet) engine's OLE DB provider (System.Data.OleDb) over SQLite:
' a transaction on the archive.
Imports System.Data.Common
Imports Microsoft.Data.Sqlite

Namespace System.Data.OleDb

    ''' <summary>
    ''' A SQLite transaction. Commands carrying it run inside it, DDL included.
    ''' </summary>
    Public NotInheritable Class OleDbTransaction
        Inherits DbTransaction

        Private ReadOnly _connessione As OleDbConnection
        Private ReadOnly _interna As SqliteTransaction
        Private _conclusa As Boolean

        Friend Sub New(ByVal Connessione As OleDbConnection, ByVal Interna As SqliteTransaction)
            _connessione = Connessione
            _interna = Interna
        End Sub

        Public Shadows ReadOnly Property Connection As OleDbConnection
            Get
                Return _connessione
            End Get
        End Property

        Public Overrides Sub Commit()
            Try
                _interna.Commit()
            Catch ex As SqliteException
                Throw OleDbException.Da(ex)
            End Try
            _conclusa = True
        End Sub

        Public Overrides Sub Rollback()
            Try
                _interna.Rollback()
            Catch ex As SqliteException
                Throw OleDbException.Da(ex)
            End Try
            _conclusa = True
        End Sub

        ''' <summary>
        ''' Marks the transaction as ended when its connection closes.
        ''' </summary>
        Friend Sub Concludi()
            _conclusa = True
        End Sub

        ''' <summary>
        ''' The SQLite transaction, or Nothing once committed or rolled back (a command still
        ''' holding this object then runs outside any transaction).
        ''' </summary>
        Friend ReadOnly Property Interna As SqliteTransaction
            Get
                Return If(_conclusa, Nothing, _interna)
            End Get
        End Property

        Protected Overrides ReadOnly Property DbConnection As DbConnection
            Get
                Return _connessione
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                Return _interna.IsolationLevel
            End Get
        End Property
    End Class

End Namespace
