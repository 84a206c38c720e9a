' Stand-in for the Access (Jet) engine's OLE DB provider (System.Data.OleDb) over SQLite:
' the OLE DB data types the code names, with .NET's values.
Namespace System.Data.OleDb

    ''' <summary>
    ''' OLE DB parameter types. Values are bound by their own .NET type, so the declared type is
    ''' only kept.
    ''' </summary>
    Public Enum OleDbType
        [Integer] = 3
        [Single] = 4
        [Date] = 7
        BSTR = 8
        [Variant] = 12
        TinyInt = 16
        BigInt = 20
        VarChar = 200
        VarWChar = 202
    End Enum

End Namespace
