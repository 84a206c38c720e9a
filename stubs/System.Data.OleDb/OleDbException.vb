' Stand-in for the Access (Jet) engine's OLE DB provider (System.Data.OleDb) over SQLite:
' the provider's exception, which wraps SQLite's errors.
Imports System.Data.Common
Imports Microsoft.Data.Sqlite

Namespace System.Data.OleDb

    ''' <summary>
    ''' Raised for every error the archive reports. ErrorCode is the HRESULT Jet gives for that
    ''' kind of error.
    ''' </summary>
    Public NotInheritable Class OleDbException
        Inherits DbException

        ''' <summary>DB_E_ERRORSINCOMMAND: the statement is wrong (syntax, unknown name).</summary>
        Friend Const ErroriNelComando As Integer = &H80040E14
        ''' <summary>DB_E_INTEGRITYVIOLATION: a key or constraint was broken.</summary>
        Friend Const ViolazioneIntegrita As Integer = &H80040E2F
        ''' <summary>DB_E_PARAMNOTOPTIONAL: a parameter marker has no value.</summary>
        Friend Const ParametroMancante As Integer = &H80040E10
        ''' <summary>E_FAIL: any other failure, a locked archive included.</summary>
        Friend Const ErroreGenerico As Integer = &H80004005

        Friend Sub New(ByVal Messaggio As String, ByVal Codice As Integer, Optional ByVal Interna As Exception = Nothing)
            MyBase.New(Messaggio, Interna)
            HResult = Codice
        End Sub

        ''' <summary>
        ''' Wraps a SQLite error.
        ''' </summary>
        Friend Shared Function Da(ByVal ex As SqliteException) As OleDbException
            Dim Codice As Integer
            Select Case ex.SqliteErrorCode
                Case 1 : Codice = ErroriNelComando      ' SQLITE_ERROR
                Case 19 : Codice = ViolazioneIntegrita   ' SQLITE_CONSTRAINT
                Case Else : Codice = ErroreGenerico
            End Select
            Return New OleDbException(ex.Message, Codice, ex)
        End Function
    End Class

End Namespace
