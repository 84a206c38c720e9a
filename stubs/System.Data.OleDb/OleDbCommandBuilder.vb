' Stand-in for the Access (Jet) engine's OLE DB provider (System.Data.OleDb) over SQLite:
' the command builder that writes INSERT, UPDATE and DELETE from SELECT * FROM <table>.
Imports System.Data.Common

Namespace System.Data.OleDb

    ''' <summary>
    ''' Builds a table's INSERT, UPDATE and DELETE from the adapter's SelectCommand, with ?
    ''' markers and, as ADO.NET builders do, a WHERE over every searchable original value. The key
    ''' and autoincrement columns come from the schema the reader reports.
    ''' </summary>
    Public NotInheritable Class OleDbCommandBuilder
        Inherits DbCommandBuilder

        Public Sub New(ByVal adapter As OleDbDataAdapter)
            QuotePrefix = "["
            QuoteSuffix = "]"
            DataAdapter = adapter
        End Sub

#Region "Membri usati dal codice"
        Public Shadows Function GetInsertCommand() As OleDbCommand
            Return DirectCast(MyBase.GetInsertCommand(), OleDbCommand)
        End Function

        Public Shadows Function GetUpdateCommand() As OleDbCommand
            Return DirectCast(MyBase.GetUpdateCommand(), OleDbCommand)
        End Function

        Public Shadows Function GetDeleteCommand() As OleDbCommand
            Return DirectCast(MyBase.GetDeleteCommand(), OleDbCommand)
        End Function
#End Region

#Region "DbCommandBuilder"
        ''' <summary>
        ''' Nothing to set: values are bound by their own .NET type.
        ''' </summary>
        Protected Overrides Sub ApplyParameterInfo(ByVal parameter As DbParameter, ByVal datarow As DataRow, ByVal statementType As StatementType, ByVal whereClause As Boolean)
        End Sub

        Protected Overrides Function GetParameterName(ByVal parameterOrdinal As Integer) As String
            Return "p" & parameterOrdinal
        End Function

        Protected Overrides Function GetParameterName(ByVal parameterName As String) As String
            Return parameterName
        End Function

        Protected Overrides Function GetParameterPlaceholder(ByVal parameterOrdinal As Integer) As String
            Return "?"
        End Function

        ''' <summary>
        ''' Called by the base class when the adapter is attached (subscribe) or detached
        ''' (unsubscribe), so the builder can refresh its commands row by row.
        ''' </summary>
        Protected Overrides Sub SetRowUpdatingHandler(ByVal adapter As DbDataAdapter)
            If adapter Is DataAdapter Then
                RemoveHandler DirectCast(adapter, OleDbDataAdapter).RowUpdating, AddressOf GestoreRowUpdating
            Else
                AddHandler DirectCast(adapter, OleDbDataAdapter).RowUpdating, AddressOf GestoreRowUpdating
            End If
        End Sub

        Private Sub GestoreRowUpdating(ByVal sender As Object, ByVal e As OleDbRowUpdatingEventArgs)
            RowUpdatingHandler(e)
        End Sub
#End Region

    End Class

End Namespace
