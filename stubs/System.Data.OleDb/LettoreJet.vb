' Stand-in for the Access (Jet) engine's OLE DB provider (System.Data.OleDb) over SQLite:
' the reader behind Fill, ExecuteScalar and the command builder's schema query.
Imports System.Data.Common
Imports Microsoft.Data.Sqlite

Namespace System.Data.OleDb

    ''' <summary>
    ''' Reads SQLite rows as Jet would return them: each value has the .NET type of its Jet
    ''' column (Int32, Int16, Byte, Boolean, DateTime, Double, String, Byte()) rather than SQLite's
    ''' Int64, Double, String or Byte(). When Fill loads a table that already has the column, the
    ''' value takes that column's type.
    ''' </summary>
    Friend NotInheritable Class LettoreJet
        Inherits DbDataReader

        Private ReadOnly _interno As SqliteDataReader
        Private ReadOnly _comando As SqliteCommand
        Private _schema As DataTable
        Private _tipi As Type()
        Private _espressioni As Boolean()

        Public Sub New(ByVal Interno As SqliteDataReader, ByVal Comando As SqliteCommand)
            _interno = Interno
            _comando = Comando
        End Sub

#Region "Tipi"
        ''' <summary>
        ''' Called by Fill: the columns of Tabella fix the type of the fields of the same name.
        ''' </summary>
        Public Sub ImpostaTipiDestinazione(ByVal Tabella As DataTable)
            Dim Tipi As Type() = TipiColonne()
            For i As Integer = 0 To FieldCount - 1
                Dim Nome As String = GetName(i)
                If Tabella.Columns.Contains(Nome) Then Tipi(i) = Tabella.Columns(Nome).DataType
            Next
        End Sub

        ''' <summary>
        ''' Per field, the .NET type its values are given as, Nothing to keep SQLite's: a stored
        ''' column gives the type of its declared Jet type, an expression keeps SQLite's.
        ''' </summary>
        Private Function TipiColonne() As Type()
            If _tipi Is Nothing Then
                Dim Tipi(FieldCount - 1) As Type
                Dim Espressioni(FieldCount - 1) As Boolean
                Dim Schema As DataTable = SchemaSqlite()
                For Each Riga As DataRow In Schema.Rows
                    Dim i As Integer = CInt(Riga("ColumnOrdinal"))
                    Espressioni(i) = Riga("IsExpression") Is DBNull.Value OrElse CBool(Riga("IsExpression"))
                    If Not Espressioni(i) Then Tipi(i) = TraduttoreJet.TipoNet(TryCast(Riga("DataTypeName"), String))
                Next
                _espressioni = Espressioni
                _tipi = Tipi
            End If
            Return _tipi
        End Function

        Private Function SchemaSqlite() As DataTable
            If _schema Is Nothing Then
                Try
                    _schema = _interno.GetSchemaTable()
                Catch ex As SqliteException
                    Throw OleDbException.Da(ex)
                End Try
            End If
            Return _schema
        End Function

        ''' <summary>
        ''' What the command builder reads: SQLite's key, autoincrement, base table and base column
        ''' information, with the .NET types of the Jet columns, memo and binary columns marked
        ''' long, and no catalog (Jet has none).
        ''' </summary>
        Public Overrides Function GetSchemaTable() As DataTable
            Dim Schema As DataTable = SchemaSqlite().Copy()
            Dim Tipi As Type() = TipiColonne()
            For Each Riga As DataRow In Schema.Rows
                Dim i As Integer = CInt(Riga("ColumnOrdinal"))
                If Tipi(i) IsNot Nothing Then Riga("DataType") = Tipi(i)
                Riga("IsLong") = TraduttoreJet.TipoLungo(TryCast(Riga("DataTypeName"), String))
                Riga("BaseCatalogName") = DBNull.Value
                Riga("BaseServerName") = DBNull.Value
            Next
            Return Schema
        End Function

        ''' <summary>
        ''' An expression's SQLite type changes from row to row (NULL, Int64 or Double), so a new
        ''' column made for it holds Object unless the table being filled says otherwise.
        ''' </summary>
        Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
            Dim Tipo As Type = TipiColonne()(ordinal)
            If Tipo IsNot Nothing Then Return Tipo
            If _espressioni IsNot Nothing AndAlso _espressioni(ordinal) Then Return GetType(Object)
            Return _interno.GetFieldType(ordinal)
        End Function

        Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
            Dim Valore As Object = _interno.GetValue(ordinal)
            If Valore Is DBNull.Value Then Return Valore
            Return ConversioneValori.DaSqlite(Valore, TipiColonne()(ordinal))
        End Function

        Public Overrides Function GetValues(ByVal values() As Object) As Integer
            Dim Quanti As Integer = Math.Min(values.Length, FieldCount)
            For i As Integer = 0 To Quanti - 1
                values(i) = GetValue(i)
            Next
            Return Quanti
        End Function
#End Region

#Region "Lettura"
        Public Overrides Function Read() As Boolean
            Try
                Return _interno.Read()
            Catch ex As SqliteException
                Throw OleDbException.Da(ex)
            End Try
        End Function

        Public Overrides Function NextResult() As Boolean
            _schema = Nothing
            _tipi = Nothing
            _espressioni = Nothing
            Try
                Return _interno.NextResult()
            Catch ex As SqliteException
                Throw OleDbException.Da(ex)
            End Try
        End Function

        ''' <summary>
        ''' Closing the reader also disposes the SQLite command that produced it, so the reader owns
        ''' that command; an OleDb provider reader leaves its command for the caller to dispose.
        ''' </summary>
        Public Overrides Sub Close()
            _interno.Close()
            _comando.Dispose()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return _interno.FieldCount
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return _interno.HasRows
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return _interno.IsClosed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return _interno.RecordsAffected
            End Get
        End Property

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return 0
            End Get
        End Property

        Public Overrides Function GetName(ByVal ordinal As Integer) As String
            Return _interno.GetName(ordinal)
        End Function

        Public Overrides Function GetOrdinal(ByVal name As String) As Integer
            Return _interno.GetOrdinal(name)
        End Function

        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            Return _interno.GetDataTypeName(ordinal)
        End Function

        Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return _interno.IsDBNull(ordinal)
        End Function

        Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function
#End Region

#Region "Valori tipizzati"
        Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
            Return CBool(ConversioneValori.DaSqlite(_interno.GetValue(ordinal), GetType(Boolean)))
        End Function

        Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
            Return CByte(ConversioneValori.DaSqlite(_interno.GetValue(ordinal), GetType(Byte)))
        End Function

        Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
            Return CShort(ConversioneValori.DaSqlite(_interno.GetValue(ordinal), GetType(Short)))
        End Function

        Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
            Return CInt(ConversioneValori.DaSqlite(_interno.GetValue(ordinal), GetType(Integer)))
        End Function

        Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
            Return CLng(ConversioneValori.DaSqlite(_interno.GetValue(ordinal), GetType(Long)))
        End Function

        Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
            Return CDbl(ConversioneValori.DaSqlite(_interno.GetValue(ordinal), GetType(Double)))
        End Function

        Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
            Return CSng(ConversioneValori.DaSqlite(_interno.GetValue(ordinal), GetType(Single)))
        End Function

        Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return CDec(ConversioneValori.DaSqlite(_interno.GetValue(ordinal), GetType(Decimal)))
        End Function

        Public Overrides Function GetDateTime(ByVal ordinal As Integer) As DateTime
            Return CDate(ConversioneValori.DaSqlite(_interno.GetValue(ordinal), GetType(DateTime)))
        End Function

        Public Overrides Function GetString(ByVal ordinal As Integer) As String
            Return CStr(ConversioneValori.DaSqlite(_interno.GetValue(ordinal), GetType(String)))
        End Function

        Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
            Return GetString(ordinal)(0)
        End Function

        Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
            Return _interno.GetGuid(ordinal)
        End Function

        Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Byte, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return _interno.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function

        Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Char, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return _interno.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
#End Region

    End Class

End Namespace
