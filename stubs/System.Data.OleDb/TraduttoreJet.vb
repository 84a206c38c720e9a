' Stand-in for the Access (Jet) engine's OLE DB provider (System.Data.OleDb) over SQLite:
' translation of the Jet SQL that 001, 004 and the schema script hold into SQLite SQL.
Imports System.Collections.Concurrent
Imports System.Text

Namespace System.Data.OleDb

    ''' <summary>
    ''' Kinds of token the Jet SQL text is split into.
    ''' </summary>
    Friend Enum TipoToken
        Spazio
        Commento
        Stringa
        Identificatore
        Parola
        Numero
        Parametro
        Posizionale
        Sistema
        Simbolo
    End Enum

    ''' <summary>
    ''' One token of the SQL text, kept with its original spelling.
    ''' </summary>
    Friend Class Token
        Public Tipo As TipoToken
        Public Testo As String

        Public Sub New(ByVal Tipo As TipoToken, ByVal Testo As String)
            Me.Tipo = Tipo
            Me.Testo = Testo
        End Sub

        ''' <summary>
        ''' True for a bare word equal, ignoring case, to Parola.
        ''' </summary>
        Public Function E(ByVal Parola As String) As Boolean
            Return Tipo = TipoToken.Parola AndAlso String.Equals(Testo, Parola, StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>
        ''' True for the punctuation or operator Simbolo.
        ''' </summary>
        Public Function S(ByVal Simbolo As String) As Boolean
            Return Tipo = TipoToken.Simbolo AndAlso Testo = Simbolo
        End Function
    End Class

    ''' <summary>
    ''' A translated statement: the SQLite text, whose parameter markers are @p0, @p1, ..., how
    ''' many distinct markers it holds, and whether it is ALTER TABLE ... DROP COLUMN.
    ''' </summary>
    Friend Class Traduzione
        Public ReadOnly Testo As String
        Public ReadOnly NumeroParametri As Integer
        Public ReadOnly EliminaColonna As Boolean

        Public Sub New(ByVal Testo As String, ByVal NumeroParametri As Integer, ByVal EliminaColonna As Boolean)
            Me.Testo = Testo
            Me.NumeroParametri = NumeroParametri
            Me.EliminaColonna = EliminaColonna
        End Sub
    End Class

    ''' <summary>
    ''' Rewrites the Jet dialect into SQLite: TOP n, the one-argument IsNull(x), string +,
    ''' UNION (SELECT ...), True/False, SELECT @@IDENTITY, the Jet column types of CREATE TABLE
    ''' and ALTER TABLE ADD COLUMN (AutoIncrement/COUNTER included), the names of Table.Column
    ''' result columns, and the parameter markers.
    ''' Everything else (IIf, joins, brackets, views) SQLite runs as it is; ALTER TABLE ... DROP
    ''' COLUMN is flagged, and run by ArchivioJet.EliminaColonna.
    ''' </summary>
    Friend NotInheritable Class TraduttoreJet

        Private Shared ReadOnly _cache As New ConcurrentDictionary(Of String, Traduzione)

        ''' <summary>
        ''' Jet type names and their synonyms, and the column type written in SQLite. The SQLite
        ''' names keep the column affinity right (TEXT for text, REAL for doubles) and are read back
        ''' into the .NET type of the Jet column by TipoNet.
        ''' </summary>
        Private Shared ReadOnly _tipiJet As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"LONG", "INTEGER"}, {"INTEGER", "INTEGER"}, {"INT", "INTEGER"}, {"INTEGER4", "INTEGER"},
            {"SHORT", "SMALLINT"}, {"SMALLINT", "SMALLINT"}, {"INTEGER2", "SMALLINT"},
            {"BYTE", "TINYINT"}, {"TINYINT", "TINYINT"}, {"INTEGER1", "TINYINT"},
            {"DOUBLE", "DOUBLE"}, {"FLOAT", "DOUBLE"}, {"FLOAT8", "DOUBLE"}, {"NUMBER", "DOUBLE"},
            {"CURRENCY", "DOUBLE"}, {"MONEY", "DOUBLE"}, {"DECIMAL", "DOUBLE"}, {"NUMERIC", "DOUBLE"},
            {"SINGLE", "REAL"}, {"REAL", "REAL"}, {"FLOAT4", "REAL"},
            {"DATETIME", "DATETIME"}, {"DATE", "DATETIME"}, {"TIME", "DATETIME"}, {"TIMESTAMP", "DATETIME"},
            {"YESNO", "BOOLEAN"}, {"BIT", "BOOLEAN"}, {"LOGICAL", "BOOLEAN"}, {"LOGICAL1", "BOOLEAN"}, {"BOOLEAN", "BOOLEAN"},
            {"TEXT", "TEXT"}, {"VARCHAR", "TEXT"}, {"CHAR", "TEXT"}, {"CHARACTER", "TEXT"}, {"STRING", "TEXT"},
            {"ALPHANUMERIC", "TEXT"}, {"NVARCHAR", "TEXT"}, {"NCHAR", "TEXT"},
            {"MEMO", "LONGTEXT"}, {"LONGTEXT", "LONGTEXT"}, {"LONGCHAR", "LONGTEXT"}, {"NOTE", "LONGTEXT"}, {"NTEXT", "LONGTEXT"},
            {"LONGBINARY", "BLOB"}, {"OLEOBJECT", "BLOB"}, {"GENERAL", "BLOB"}, {"IMAGE", "BLOB"},
            {"BINARY", "BLOB"}, {"VARBINARY", "BLOB"}, {"BLOB", "BLOB"}
        }

        ''' <summary>
        ''' Jet's counter types: the column becomes INTEGER PRIMARY KEY AUTOINCREMENT.
        ''' </summary>
        Private Shared ReadOnly _tipiContatore As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {"COUNTER", "AUTOINCREMENT", "IDENTITY"}

#Region "Tipi"
        ''' <summary>
        ''' The .NET type a column of the given declared type holds (Jet or SQLite spelling, any
        ''' size in brackets ignored), or Nothing when the type is not one of the Jet types.
        ''' </summary>
        Public Shared Function TipoNet(ByVal TipoDichiarato As String) As Type
            Dim Canonico As String = TipoSqlite(TipoDichiarato)
            Select Case Canonico
                Case "INTEGER" : Return GetType(Integer)
                Case "SMALLINT" : Return GetType(Short)
                Case "TINYINT" : Return GetType(Byte)
                Case "DOUBLE", "REAL" : Return GetType(Double)
                Case "DATETIME" : Return GetType(DateTime)
                Case "BOOLEAN" : Return GetType(Boolean)
                Case "TEXT", "LONGTEXT" : Return GetType(String)
                Case "BLOB" : Return GetType(Byte())
                Case Else : Return Nothing
            End Select
        End Function

        ''' <summary>
        ''' True for the types Jet treats as long data (memo and binary), which are left out of
        ''' the command builder's concurrency checks.
        ''' </summary>
        Public Shared Function TipoLungo(ByVal TipoDichiarato As String) As Boolean
            Dim Canonico As String = TipoSqlite(TipoDichiarato)
            Return Canonico = "LONGTEXT" OrElse Canonico = "BLOB"
        End Function

        Private Shared Function TipoSqlite(ByVal TipoDichiarato As String) As String
            If String.IsNullOrEmpty(TipoDichiarato) Then Return ""
            Dim Nome As String = TipoDichiarato
            Dim Parentesi As Integer = Nome.IndexOf("("c)
            If Parentesi >= 0 Then Nome = Nome.Substring(0, Parentesi)
            Nome = Nome.Trim()
            Dim Canonico As String = Nothing
            If _tipiJet.TryGetValue(Nome, Canonico) Then Return Canonico
            Return ""
        End Function
#End Region

#Region "Traduzione"
        ''' <summary>
        ''' Translates one Jet statement. The result is cached by text.
        ''' </summary>
        Public Shared Function Traduci(ByVal Sql As String) As Traduzione
            If Sql Is Nothing Then Sql = ""
            Return _cache.GetOrAdd(Sql, AddressOf TraduciSenzaCache)
        End Function

        Private Shared Function TraduciSenzaCache(ByVal Sql As String) As Traduzione
            Dim t As List(Of Token) = Tokenizza(Sql)
            TraduciDdl(t)
            TogliParentesiUnion(t)
            TraduciIsNull(t)
            TraduciTop(t)
            NominaColonne(t)
            TraduciConcatenazione(t)
            TraduciParole(t)
            Dim NumeroParametri As Integer = NumeraParametri(t)

            Dim sb As New StringBuilder(Sql.Length + 16)
            For Each tk As Token In t
                sb.Append(tk.Testo)
            Next
            Return New Traduzione(sb.ToString(), NumeroParametri, EEliminaColonna(t))
        End Function

        ''' <summary>
        ''' Splits the text into tokens. Strings, bracketed or quoted names and comments are
        ''' single tokens, so nothing inside them is ever rewritten.
        ''' </summary>
        Private Shared Function Tokenizza(ByVal Sql As String) As List(Of Token)
            Dim t As New List(Of Token)
            Dim n As Integer = Sql.Length
            Dim i As Integer = 0
            While i < n
                Dim c As Char = Sql(i)
                Dim Inizio As Integer = i
                If Char.IsWhiteSpace(c) Then
                    While i < n AndAlso Char.IsWhiteSpace(Sql(i))
                        i += 1
                    End While
                    t.Add(New Token(TipoToken.Spazio, Sql.Substring(Inizio, i - Inizio)))
                ElseIf c = "-"c AndAlso i + 1 < n AndAlso Sql(i + 1) = "-"c Then
                    While i < n AndAlso Sql(i) <> ControlChars.Lf AndAlso Sql(i) <> ControlChars.Cr
                        i += 1
                    End While
                    t.Add(New Token(TipoToken.Commento, Sql.Substring(Inizio, i - Inizio)))
                ElseIf c = "'"c OrElse c = "["c OrElse c = """"c OrElse c = "`"c Then
                    Dim Chiusura As Char = If(c = "["c, "]"c, c)
                    i += 1
                    While i < n
                        If Sql(i) = Chiusura Then
                            ' A doubled quote inside a string or quoted name stands for one.
                            If Chiusura <> "]"c AndAlso i + 1 < n AndAlso Sql(i + 1) = Chiusura Then
                                i += 2
                                Continue While
                            End If
                            i += 1
                            Exit While
                        End If
                        i += 1
                    End While
                    t.Add(New Token(If(c = "'"c, TipoToken.Stringa, TipoToken.Identificatore), Sql.Substring(Inizio, i - Inizio)))
                ElseIf c = "@"c Then
                    Dim Tipo As TipoToken = TipoToken.Parametro
                    i += 1
                    If i < n AndAlso Sql(i) = "@"c Then
                        Tipo = TipoToken.Sistema
                        i += 1
                    End If
                    While i < n AndAlso (Char.IsLetterOrDigit(Sql(i)) OrElse Sql(i) = "_"c)
                        i += 1
                    End While
                    t.Add(New Token(Tipo, Sql.Substring(Inizio, i - Inizio)))
                ElseIf c = "?"c Then
                    i += 1
                    t.Add(New Token(TipoToken.Posizionale, "?"))
                ElseIf Char.IsLetter(c) OrElse c = "_"c Then
                    While i < n AndAlso (Char.IsLetterOrDigit(Sql(i)) OrElse Sql(i) = "_"c)
                        i += 1
                    End While
                    t.Add(New Token(TipoToken.Parola, Sql.Substring(Inizio, i - Inizio)))
                ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < n AndAlso Char.IsDigit(Sql(i + 1))) Then
                    While i < n AndAlso (Char.IsDigit(Sql(i)) OrElse Sql(i) = "."c)
                        i += 1
                    End While
                    If i < n AndAlso (Sql(i) = "e"c OrElse Sql(i) = "E"c) Then
                        Dim j As Integer = i + 1
                        If j < n AndAlso (Sql(j) = "+"c OrElse Sql(j) = "-"c) Then j += 1
                        If j < n AndAlso Char.IsDigit(Sql(j)) Then
                            i = j
                            While i < n AndAlso Char.IsDigit(Sql(i))
                                i += 1
                            End While
                        End If
                    End If
                    t.Add(New Token(TipoToken.Numero, Sql.Substring(Inizio, i - Inizio)))
                Else
                    Dim Doppio As String = If(i + 1 < n, Sql.Substring(i, 2), "")
                    If Doppio = "<=" OrElse Doppio = ">=" OrElse Doppio = "<>" OrElse Doppio = "!=" OrElse Doppio = "||" Then
                        i += 2
                        t.Add(New Token(TipoToken.Simbolo, Doppio))
                    Else
                        i += 1
                        t.Add(New Token(TipoToken.Simbolo, c.ToString()))
                    End If
                End If
            End While
            Return t
        End Function
#End Region

#Region "Navigazione"
        Private Shared Function Significativo(ByVal tk As Token) As Boolean
            Return tk.Tipo <> TipoToken.Spazio AndAlso tk.Tipo <> TipoToken.Commento
        End Function

        Private Shared Function Successivo(ByVal t As List(Of Token), ByVal i As Integer) As Integer
            For j As Integer = i + 1 To t.Count - 1
                If Significativo(t(j)) Then Return j
            Next
            Return -1
        End Function

        Private Shared Function Precedente(ByVal t As List(Of Token), ByVal i As Integer) As Integer
            For j As Integer = i - 1 To 0 Step -1
                If Significativo(t(j)) Then Return j
            Next
            Return -1
        End Function

        ''' <summary>
        ''' Index of the ")" that closes the "(" at Apertura, or -1.
        ''' </summary>
        Private Shared Function Chiusura(ByVal t As List(Of Token), ByVal Apertura As Integer) As Integer
            Dim Livello As Integer = 0
            For j As Integer = Apertura To t.Count - 1
                If t(j).S("(") Then
                    Livello += 1
                ElseIf t(j).S(")") Then
                    Livello -= 1
                    If Livello = 0 Then Return j
                End If
            Next
            Return -1
        End Function

        ''' <summary>
        ''' Index of the last token of the operand that starts after the operator at i: a
        ''' literal, a (qualified) name, a function call or a bracketed expression.
        ''' </summary>
        Private Shared Function FineOperando(ByVal t As List(Of Token), ByVal i As Integer) As Integer
            Dim j As Integer = Successivo(t, i)
            If j < 0 Then Return -1
            If t(j).S("(") Then Return Chiusura(t, j)
            If t(j).Tipo = TipoToken.Parola OrElse t(j).Tipo = TipoToken.Identificatore Then
                Dim k As Integer = Successivo(t, j)
                While k >= 0 AndAlso t(k).S(".")
                    Dim Nome As Integer = Successivo(t, k)
                    If Nome < 0 Then Exit While
                    j = Nome
                    k = Successivo(t, j)
                End While
                If k >= 0 AndAlso t(k).S("(") AndAlso t(j).Tipo = TipoToken.Parola Then Return Chiusura(t, k)
            End If
            Return j
        End Function
#End Region

#Region "Regole"
        ''' <summary>
        ''' CREATE TABLE and ALTER TABLE ... ADD [COLUMN]: Jet column types become SQLite types, and
        ''' a COUNTER/AutoIncrement column becomes INTEGER PRIMARY KEY AUTOINCREMENT (its own
        ''' PRIMARY KEY clause, or a table constraint naming only that column, is dropped).
        ''' </summary>
        Private Shared Sub TraduciDdl(ByVal t As List(Of Token))
            Dim i0 As Integer = Successivo(t, -1)
            If i0 < 0 Then Exit Sub
            Dim i1 As Integer = Successivo(t, i0)
            If i1 < 0 OrElse Not t(i1).E("TABLE") Then Exit Sub

            If t(i0).E("CREATE") Then
                Dim Apertura As Integer = i1
                Do
                    Apertura = Successivo(t, Apertura)
                Loop While Apertura >= 0 AndAlso Not t(Apertura).S("(")
                If Apertura < 0 Then Exit Sub
                Dim Fine As Integer = Chiusura(t, Apertura)
                If Fine < 0 Then Exit Sub

                ' The definitions between the brackets, split at the top-level commas.
                Dim Voci As New List(Of List(Of Token))
                Dim Corrente As New List(Of Token)
                Dim Livello As Integer = 0
                For j As Integer = Apertura + 1 To Fine - 1
                    If t(j).S("(") Then Livello += 1
                    If t(j).S(")") Then Livello -= 1
                    If Livello = 0 AndAlso t(j).S(",") Then
                        Voci.Add(Corrente)
                        Corrente = New List(Of Token)
                    Else
                        Corrente.Add(t(j))
                    End If
                Next
                Voci.Add(Corrente)

                Dim Contatore As String = Nothing
                For Each Voce As List(Of Token) In Voci
                    If Not EVincoloTabella(Voce) Then
                        Dim Nome As String = TraduciColonna(Voce)
                        If Nome IsNot Nothing Then Contatore = Nome
                    End If
                Next
                If Contatore IsNot Nothing Then
                    Voci.RemoveAll(Function(v) EChiavePrimariaDi(v, Contatore))
                End If

                Dim Nuovi As New List(Of Token)
                For v As Integer = 0 To Voci.Count - 1
                    If v > 0 Then Nuovi.Add(New Token(TipoToken.Simbolo, ","))
                    Nuovi.AddRange(Voci(v))
                Next
                t.RemoveRange(Apertura + 1, Fine - Apertura - 1)
                t.InsertRange(Apertura + 1, Nuovi)

            ElseIf t(i0).E("ALTER") Then
                Dim iNome As Integer = Successivo(t, i1)
                Dim iAdd As Integer = If(iNome < 0, -1, Successivo(t, iNome))
                If iAdd < 0 OrElse Not t(iAdd).E("ADD") Then Exit Sub
                Dim iColonna As Integer = Successivo(t, iAdd)
                If iColonna >= 0 AndAlso t(iColonna).E("COLUMN") Then iColonna = Successivo(t, iColonna)
                If iColonna < 0 Then Exit Sub
                Dim Voce As List(Of Token) = t.GetRange(iColonna, t.Count - iColonna)
                TraduciColonna(Voce)
                t.RemoveRange(iColonna, t.Count - iColonna)
                t.AddRange(Voce)
            End If
        End Sub

        ''' <summary>
        ''' True for ALTER TABLE name DROP [COLUMN] name.
        ''' </summary>
        Private Shared Function EEliminaColonna(ByVal t As List(Of Token)) As Boolean
            Dim i As Integer = Successivo(t, -1)
            If i < 0 OrElse Not t(i).E("ALTER") Then Return False
            i = Successivo(t, i)
            If i < 0 OrElse Not t(i).E("TABLE") Then Return False
            i = Successivo(t, i)
            If i >= 0 Then i = Successivo(t, i)
            Return i >= 0 AndAlso t(i).E("DROP")
        End Function

        Private Shared Function EVincoloTabella(ByVal Voce As List(Of Token)) As Boolean
            Dim i As Integer = Successivo(Voce, -1)
            If i < 0 Then Return True
            Return Voce(i).E("CONSTRAINT") OrElse Voce(i).E("PRIMARY") OrElse Voce(i).E("FOREIGN") OrElse Voce(i).E("UNIQUE") OrElse Voce(i).E("CHECK")
        End Function

        ''' <summary>
        ''' Rewrites the type of one column definition in place. Returns the column's name when its
        ''' type is a Jet counter, otherwise Nothing.
        ''' </summary>
        Private Shared Function TraduciColonna(ByVal Voce As List(Of Token)) As String
            Dim iNome As Integer = Successivo(Voce, -1)
            If iNome < 0 Then Return Nothing
            Dim iTipo As Integer = Successivo(Voce, iNome)
            If iTipo < 0 OrElse Voce(iTipo).Tipo <> TipoToken.Parola Then Return Nothing

            ' A size or seed in brackets right after the type.
            Dim iFineTipo As Integer = iTipo
            Dim iArgomenti As Integer = Successivo(Voce, iTipo)
            If iArgomenti >= 0 AndAlso Voce(iArgomenti).S("(") Then iFineTipo = Chiusura(Voce, iArgomenti)
            If iFineTipo < 0 Then Return Nothing

            Dim NomeTipo As String = Voce(iTipo).Testo
            If _tipiContatore.Contains(NomeTipo) Then
                Dim Resto As List(Of Token) = Voce.GetRange(iFineTipo + 1, Voce.Count - iFineTipo - 1)
                TogliChiavePrimaria(Resto)
                Voce.RemoveRange(iTipo, Voce.Count - iTipo)
                Voce.Add(New Token(TipoToken.Parola, "INTEGER PRIMARY KEY AUTOINCREMENT"))
                Voce.AddRange(Resto)
                Return NomeSenzaParentesi(Voce(iNome).Testo)
            End If

            Dim TipoNuovo As String = Nothing
            If _tipiJet.TryGetValue(NomeTipo, TipoNuovo) Then
                ' Only text types keep their size.
                If iFineTipo > iTipo AndAlso TipoNuovo <> "TEXT" Then Voce.RemoveRange(iTipo + 1, iFineTipo - iTipo)
                Voce(iTipo) = New Token(TipoToken.Parola, TipoNuovo)
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Removes "[CONSTRAINT name] PRIMARY KEY" from the rest of a counter column's definition.
        ''' </summary>
        Private Shared Sub TogliChiavePrimaria(ByVal Resto As List(Of Token))
            Dim i As Integer = Successivo(Resto, -1)
            While i >= 0
                Dim Inizio As Integer = i
                Dim j As Integer = i
                If Resto(j).E("CONSTRAINT") Then
                    j = Successivo(Resto, j)
                    If j >= 0 Then j = Successivo(Resto, j)
                End If
                If j >= 0 AndAlso Resto(j).E("PRIMARY") Then
                    Dim k As Integer = Successivo(Resto, j)
                    If k >= 0 AndAlso Resto(k).E("KEY") Then
                        Resto.RemoveRange(Inizio, k - Inizio + 1)
                        i = Successivo(Resto, Inizio - 1)
                        Continue While
                    End If
                End If
                i = Successivo(Resto, i)
            End While
        End Sub

        ''' <summary>
        ''' True for a table constraint "[CONSTRAINT name] PRIMARY KEY (Colonna)" on that column only.
        ''' </summary>
        Private Shared Function EChiavePrimariaDi(ByVal Voce As List(Of Token), ByVal Colonna As String) As Boolean
            Dim i As Integer = Successivo(Voce, -1)
            If i < 0 Then Return False
            If Voce(i).E("CONSTRAINT") Then
                i = Successivo(Voce, i)
                If i >= 0 Then i = Successivo(Voce, i)
            End If
            If i < 0 OrElse Not Voce(i).E("PRIMARY") Then Return False
            i = Successivo(Voce, i)
            If i < 0 OrElse Not Voce(i).E("KEY") Then Return False
            i = Successivo(Voce, i)
            If i < 0 OrElse Not Voce(i).S("(") Then Return False
            Dim iNome As Integer = Successivo(Voce, i)
            Dim iFine As Integer = If(iNome < 0, -1, Successivo(Voce, iNome))
            Return iFine >= 0 AndAlso Voce(iFine).S(")") AndAlso String.Equals(NomeSenzaParentesi(Voce(iNome).Testo), Colonna, StringComparison.OrdinalIgnoreCase)
        End Function

        Private Shared Function NomeSenzaParentesi(ByVal Nome As String) As String
            If Nome.Length >= 2 AndAlso (Nome(0) = "["c OrElse Nome(0) = """"c OrElse Nome(0) = "`"c) Then Return Nome.Substring(1, Nome.Length - 2)
            Return Nome
        End Function

        ''' <summary>
        ''' "UNION (SELECT ...)" becomes "UNION SELECT ...": SQLite does not accept a bracketed
        ''' branch of a compound select.
        ''' </summary>
        Private Shared Sub TogliParentesiUnion(ByVal t As List(Of Token))
            For i As Integer = 0 To t.Count - 1
                If t(i).E("UNION") Then
                    Dim j As Integer = Successivo(t, i)
                    If j >= 0 AndAlso t(j).E("ALL") Then j = Successivo(t, j)
                    If j >= 0 AndAlso t(j).S("(") Then
                        Dim k As Integer = Successivo(t, j)
                        Dim Fine As Integer = Chiusura(t, j)
                        If k >= 0 AndAlso t(k).E("SELECT") AndAlso Fine > 0 Then
                            t(Fine) = New Token(TipoToken.Spazio, " ")
                            t(j) = New Token(TipoToken.Spazio, " ")
                        End If
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' VBA's one-argument IsNull(x) becomes ((x) IS NULL).
        ''' </summary>
        Private Shared Sub TraduciIsNull(ByVal t As List(Of Token))
            Dim i As Integer = 0
            While i < t.Count
                If t(i).E("IsNull") Then
                    Dim Apertura As Integer = Successivo(t, i)
                    If Apertura >= 0 AndAlso t(Apertura).S("(") Then
                        Dim Fine As Integer = Chiusura(t, Apertura)
                        If Fine > 0 AndAlso Not HaVirgolaEsterna(t, Apertura, Fine) Then
                            t.InsertRange(Fine + 1, {New Token(TipoToken.Spazio, " "), New Token(TipoToken.Parola, "IS"), New Token(TipoToken.Spazio, " "), New Token(TipoToken.Parola, "NULL"), New Token(TipoToken.Simbolo, ")")})
                            t(i) = New Token(TipoToken.Simbolo, "(")
                        End If
                    End If
                End If
                i += 1
            End While
        End Sub

        Private Shared Function HaVirgolaEsterna(ByVal t As List(Of Token), ByVal Apertura As Integer, ByVal Fine As Integer) As Boolean
            Dim Livello As Integer = 0
            For j As Integer = Apertura + 1 To Fine - 1
                If t(j).S("(") Then Livello += 1
                If t(j).S(")") Then Livello -= 1
                If Livello = 0 AndAlso t(j).S(",") Then Return True
            Next
            Return False
        End Function

        ''' <summary>
        ''' "SELECT [DISTINCT] TOP n ..." loses TOP n and gets "LIMIT n" at the end of that select:
        ''' before the bracket that closes its subquery, or at the end of the statement.
        ''' </summary>
        Private Shared Sub TraduciTop(ByVal t As List(Of Token))
            Dim i As Integer = 0
            While i < t.Count
                If t(i).E("TOP") Then
                    Dim p As Integer = Precedente(t, i)
                    Dim n As Integer = Successivo(t, i)
                    If p >= 0 AndAlso (t(p).E("SELECT") OrElse t(p).E("DISTINCT")) AndAlso n >= 0 AndAlso t(n).Tipo = TipoToken.Numero Then
                        Dim Quanti As String = t(n).Testo
                        t.RemoveRange(i, n - i + 1)

                        Dim Livello As Integer = 0
                        Dim Fine As Integer = t.Count
                        For j As Integer = i To t.Count - 1
                            If t(j).S("(") Then
                                Livello += 1
                            ElseIf t(j).S(")") Then
                                If Livello = 0 Then
                                    Fine = j
                                    Exit For
                                End If
                                Livello -= 1
                            ElseIf Livello = 0 AndAlso (t(j).S(";") OrElse t(j).E("UNION")) Then
                                Fine = j
                                Exit For
                            End If
                        Next
                        t.InsertRange(Fine, {New Token(TipoToken.Spazio, " "), New Token(TipoToken.Parola, "LIMIT"), New Token(TipoToken.Spazio, " "), New Token(TipoToken.Numero, Quanti), New Token(TipoToken.Spazio, " ")})
                    End If
                End If
                i += 1
            End While
        End Sub

        ''' <summary>
        ''' A select-list item that is just Table.Column gets "AS Column". Jet names such a result
        ''' column after the column; SQLite does too, except through a bracketed join
        ''' (A INNER JOIN (B INNER JOIN C ON ...) ON ...), where a name B and C share comes out as
        ''' "Column:1" (ViewListSubItem2 of upgrade step 2).
        ''' </summary>
        Private Shared Sub NominaColonne(ByVal t As List(Of Token))
            Dim i As Integer = 0
            While i < t.Count
                If t(i).E("SELECT") Then
                    Dim Livello As Integer = 0
                    Dim InizioVoce As Integer = i + 1
                    Dim j As Integer = i + 1
                    While j <= t.Count
                        Dim FineLista As Boolean = j = t.Count
                        If Not FineLista Then
                            If t(j).S("(") Then
                                Livello += 1
                            ElseIf t(j).S(")") Then
                                If Livello = 0 Then FineLista = True Else Livello -= 1
                            ElseIf Livello = 0 AndAlso (t(j).E("FROM") OrElse t(j).E("UNION") OrElse t(j).S(";")) Then
                                FineLista = True
                            End If
                        End If
                        If FineLista OrElse (Livello = 0 AndAlso t(j).S(",")) Then
                            Dim Aggiunti As Integer = NominaVoce(t, InizioVoce, j)
                            j += Aggiunti
                            If FineLista Then Exit While
                            InizioVoce = j + 1
                        End If
                        j += 1
                    End While
                End If
                i += 1
            End While
        End Sub

        ''' <summary>
        ''' Adds " AS Column" after the item between Inizio and Fine (excluded) when it is exactly
        ''' Table.Column; returns how many tokens were added.
        ''' </summary>
        Private Shared Function NominaVoce(ByVal t As List(Of Token), ByVal Inizio As Integer, ByVal Fine As Integer) As Integer
            Dim Voce As New List(Of Integer)
            For k As Integer = Inizio To Fine - 1
                If Significativo(t(k)) Then Voce.Add(k)
            Next
            If Voce.Count > 0 AndAlso (t(Voce(0)).E("DISTINCT") OrElse t(Voce(0)).E("ALL")) Then Voce.RemoveAt(0)
            If Voce.Count <> 3 OrElse Not t(Voce(1)).S(".") Then Return 0
            For Each k As Integer In {Voce(0), Voce(2)}
                If t(k).Tipo <> TipoToken.Parola AndAlso t(k).Tipo <> TipoToken.Identificatore Then Return 0
            Next
            t.InsertRange(Voce(2) + 1, {New Token(TipoToken.Spazio, " "), New Token(TipoToken.Parola, "AS"), New Token(TipoToken.Spazio, " "), New Token(t(Voce(2)).Tipo, t(Voce(2)).Testo)})
            Return 4
        End Function

        ''' <summary>
        ''' Jet's + joins strings (NULL if any part is NULL). A chain a + b + c in which any operand
        ''' is a string literal is a concatenation, and becomes a || b || c, which propagates NULL
        ''' the same way. Chains without a literal stay numeric additions.
        ''' </summary>
        Private Shared Sub TraduciConcatenazione(ByVal t As List(Of Token))
            Dim Visti As New HashSet(Of Integer)
            For i As Integer = 0 To t.Count - 1
                If t(i).S("+") AndAlso Not Visti.Contains(i) Then
                    Dim Catena As New List(Of Integer) From {i}
                    Dim p As Integer = Precedente(t, i)
                    Dim Letterale As Boolean = p >= 0 AndAlso t(p).Tipo = TipoToken.Stringa
                    Dim Piu As Integer = i
                    Do
                        Dim Destro As Integer = Successivo(t, Piu)
                        If Destro >= 0 AndAlso t(Destro).Tipo = TipoToken.Stringa Then Letterale = True
                        Dim Fine As Integer = FineOperando(t, Piu)
                        If Fine < 0 Then Exit Do
                        Dim k As Integer = Successivo(t, Fine)
                        If k < 0 OrElse Not t(k).S("+") Then Exit Do
                        Catena.Add(k)
                        Piu = k
                    Loop
                    For Each c As Integer In Catena
                        Visti.Add(c)
                        If Letterale Then t(c) = New Token(TipoToken.Simbolo, "||")
                    Next
                End If
            Next
        End Sub

        ''' <summary>
        ''' True/False become 1/0 (booleans are stored as 1/0) and SELECT @@IDENTITY reads the last
        ''' id inserted on this connection.
        ''' </summary>
        Private Shared Sub TraduciParole(ByVal t As List(Of Token))
            For i As Integer = 0 To t.Count - 1
                If t(i).Tipo = TipoToken.Sistema AndAlso String.Equals(t(i).Testo, "@@IDENTITY", StringComparison.OrdinalIgnoreCase) Then
                    t(i) = New Token(TipoToken.Parola, "last_insert_rowid()")
                ElseIf t(i).E("True") OrElse t(i).E("False") Then
                    Dim p As Integer = Precedente(t, i)
                    If p < 0 OrElse Not t(p).S(".") Then t(i) = New Token(TipoToken.Numero, If(t(i).E("True"), "1", "0"))
                End If
            Next
        End Sub

        ''' <summary>
        ''' OLE DB binds parameters by position. Each distinct @name (ignoring case) takes the next
        ''' position at its first appearance and keeps it at every repeat; each ? takes the next
        ''' position. The markers become @p0, @p1, ... in that order.
        ''' </summary>
        Private Shared Function NumeraParametri(ByVal t As List(Of Token)) As Integer
            Dim Nomi As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
            Dim Conta As Integer = 0
            For i As Integer = 0 To t.Count - 1
                Dim Posizione As Integer
                If t(i).Tipo = TipoToken.Parametro Then
                    If Not Nomi.TryGetValue(t(i).Testo, Posizione) Then
                        Posizione = Conta
                        Nomi.Add(t(i).Testo, Posizione)
                        Conta += 1
                    End If
                ElseIf t(i).Tipo = TipoToken.Posizionale Then
                    Posizione = Conta
                    Conta += 1
                Else
                    Continue For
                End If
                t(i) = New Token(TipoToken.Parametro, "@p" & Posizione)
            Next
            Return Conta
        End Function
#End Region

    End Class

End Namespace
