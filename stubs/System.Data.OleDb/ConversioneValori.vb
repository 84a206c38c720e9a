' Stand-in for the Access (Jet) engine's OLE DB provider (System.Data.OleDb) over SQLite:
' how values are written to SQLite and read back as the types of the Jet columns.
Imports System.Globalization

Namespace System.Data.OleDb

    ''' <summary>
    ''' Converts values between .NET and SQLite. Booleans are stored as 1/0 and dates as text in
    ''' one invariant form, so that a value read and written back compares equal, in a filter and
    ''' in the command builder's concurrency checks alike.
    ''' </summary>
    Friend Module ConversioneValori

        ''' <summary>
        ''' The one form every date is written in.
        ''' </summary>
        Public Const FormatoData As String = "yyyy-MM-dd HH:mm:ss"

        Private ReadOnly _formatiData As String() = {FormatoData, "yyyy-MM-dd", "yyyy-MM-dd HH:mm", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:ss.FFFFFFF"}

        ''' <summary>
        ''' The value bound to a SQLite parameter. Nothing and DBNull bind NULL.
        ''' </summary>
        Public Function PerSqlite(ByVal Valore As Object) As Object
            If Valore Is Nothing OrElse TypeOf Valore Is DBNull Then Return DBNull.Value
            If TypeOf Valore Is Boolean Then Return If(CBool(Valore), 1L, 0L)
            If TypeOf Valore Is DateTime Then Return CDate(Valore).ToString(FormatoData, CultureInfo.InvariantCulture)
            If TypeOf Valore Is [Enum] Then Return Convert.ToInt64(Valore, CultureInfo.InvariantCulture)
            Select Case Type.GetTypeCode(Valore.GetType())
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32, TypeCode.Int64
                    Return Convert.ToInt64(Valore, CultureInfo.InvariantCulture)
                Case TypeCode.Single, TypeCode.Decimal
                    Return Convert.ToDouble(Valore, CultureInfo.InvariantCulture)
                Case TypeCode.Char
                    Return Valore.ToString()
            End Select
            Return Valore
        End Function

        ''' <summary>
        ''' A value read from SQLite (Int64, Double, String or Byte()) as the given .NET type.
        ''' </summary>
        Public Function DaSqlite(ByVal Valore As Object, ByVal Tipo As Type) As Object
            If Valore Is Nothing OrElse TypeOf Valore Is DBNull Then Return DBNull.Value
            If Tipo Is Nothing OrElse Tipo Is GetType(Object) OrElse Valore.GetType() Is Tipo Then Return Valore

            If Tipo Is GetType(DateTime) Then
                If TypeOf Valore Is String Then
                    Dim Testo As String = CStr(Valore).Trim()
                    Dim Data As DateTime
                    If DateTime.TryParseExact(Testo, _formatiData, CultureInfo.InvariantCulture, DateTimeStyles.None, Data) Then Return Data
                    Return DateTime.Parse(Testo, CultureInfo.InvariantCulture)
                End If
                ' A number in a date column is a date as Jet stores it, days since 30/12/1899.
                Return DateTime.FromOADate(Convert.ToDouble(Valore, CultureInfo.InvariantCulture))
            End If
            If Tipo Is GetType(Boolean) Then
                If TypeOf Valore Is String Then
                    Dim Testo As String = CStr(Valore).Trim()
                    Dim Vero As Boolean
                    If Boolean.TryParse(Testo, Vero) Then Return Vero
                    Return Double.Parse(Testo, CultureInfo.InvariantCulture) <> 0
                End If
                Return Convert.ToDouble(Valore, CultureInfo.InvariantCulture) <> 0
            End If
            If Tipo Is GetType(Byte()) Then
                If TypeOf Valore Is String Then Return Text.Encoding.UTF8.GetBytes(CStr(Valore))
                Return Valore
            End If
            If Tipo Is GetType(String) Then
                If TypeOf Valore Is Byte() Then Return Text.Encoding.UTF8.GetString(CType(Valore, Byte()))
                Return Convert.ToString(Valore, CultureInfo.InvariantCulture)
            End If
            If TypeOf Valore Is Byte() Then Return Valore
            Return Convert.ChangeType(Valore, Tipo, CultureInfo.InvariantCulture)
        End Function

    End Module

End Namespace
