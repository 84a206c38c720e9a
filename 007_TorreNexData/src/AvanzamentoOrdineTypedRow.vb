Imports Framework.Data

''' <summary>
''' Typed row for AvanzamentoOrdineTable. Four helper objects, created in InizializzaOggetti,
''' read, write, test and clear the fields of this same row.
''' </summary>
Public Class AvanzamentoOrdineTypedRow
    Inherits clsDataRow

    Friend Sub New(ByVal builder As System.Data.DataRowBuilder)
        MyBase.New(builder)
    End Sub


    ''' <summary>
    ''' DirectCast throws InvalidCastException if F_TypedRow holds another type. An override of
    ''' InizializzaOggetti must store an AvanzamentoOrdineTypedRowItems here, and the matching
    ''' types for the three properties below.
    ''' </summary>
    Public Overridable ReadOnly Property TypedItems() As AvanzamentoOrdineTypedRowItems
        Get
            Return DirectCast(F_TypedRow, AvanzamentoOrdineTypedRowItems)
        End Get
    End Property

    Public Overridable ReadOnly Property NoTypedItems() As AvanzamentoOrdineNoTypedRowItems
        Get
            Return DirectCast(F_NoTypedRow, AvanzamentoOrdineNoTypedRowItems)
        End Get
    End Property

    Public Overridable ReadOnly Property IsNull() As AvanzamentoOrdineIsNull
        Get
            Return DirectCast(F_IsNullItem, AvanzamentoOrdineIsNull)
        End Get
    End Property

    Public Overridable ReadOnly Property SetNull() As AvanzamentoOrdineSetNull
        Get
            Return DirectCast(F_SetNullItem, AvanzamentoOrdineSetNull)
        End Get
    End Property

    ''' <summary>
    ''' Each helper receives Me, so its F_Record is this row. The four casts above depend on
    ''' exactly these types being stored.
    ''' </summary>
    Protected Overrides Sub InizializzaOggetti()
        F_TypedRow = New AvanzamentoOrdineTypedRowItems(Me)
        F_NoTypedRow = New AvanzamentoOrdineNoTypedRowItems(Me)
        F_IsNullItem = New AvanzamentoOrdineIsNull(Me)
        F_SetNullItem = New AvanzamentoOrdineSetNull(Me)
    End Sub

    '/// <summary>
    '/// Gestisce il check degli elementi null.
    '/// </summary>
    Public Class AvanzamentoOrdineIsNull
        Inherits DataRowIsNullItem

        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.New(dtrwRecord)
        End Sub
        '/// <summary>
        '/// Inzializza la classe
        '/// </summary>
        Friend Sub New()
            MyBase.New()
        End Sub

        '/// <summary>
        '/// Campo Null IDOrdine
        '/// </summary>
        Public Overridable Function IDOrdine() As Boolean
            ' These column names are string literals, while the typed and untyped items go
            ' through TypedColumns. Renaming a column means changing these strings too, or
            ' DataRow.Item throws ArgumentException for the unknown name.
            Return IsDBNull(F_Record.Item("IDOrdine"))
        End Function
        '/// <summary>
        '/// Campo Null Data
        '/// </summary>
        Public Overridable Function Data() As Boolean
            Return IsDBNull(F_Record.Item("Data"))
        End Function
        '/// <summary>
        '/// Campo Null Descrizione
        '/// </summary>
        Public Overridable Function Descrizione() As Boolean
            Return IsDBNull(F_Record.Item("Descrizione"))
        End Function
        '/// <summary>
        '/// Campo Null Valore
        '/// </summary>
        Public Overridable Function Valore() As Boolean
            Return IsDBNull(F_Record.Item("Valore"))
        End Function
    End Class

    '/// <summary>
    '/// Gestisce il set dei valori a null
    '/// </summary>
    Public Class AvanzamentoOrdineSetNull
        Inherits DataRowSetNullItem

        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.New()
        End Sub

        '/// <summary>
        '/// Assegna la costante DBNull.value al campo IDOrdine.
        '/// </summary>
        Public Overridable Sub IDOrdine()
            ' Only these methods and the untyped items can clear a field, because the typed
            ' setters take value types. If the column does not allow DBNull, ADO.NET throws
            ' NoNullAllowedException.
            F_Record.Item("IDOrdine") = System.DBNull.Value
        End Sub

        '/// <summary>
        '/// Assegna la costante DBNull.value al campo Data.
        '/// </summary>
        Public Overridable Sub Data()
            F_Record.Item("Data") = System.DBNull.Value
        End Sub

        '/// <summary>
        '/// Assegna la costante DBNull.value al campo Descrizione.
        '/// </summary>
        Public Overridable Sub Descrizione()
            F_Record.Item("Descrizione") = System.DBNull.Value
        End Sub

        '/// <summary>
        '/// Assegna la costante DBNull.value al campo Valore.
        '/// </summary>
        Public Overridable Sub Valore()
            F_Record.Item("Valore") = System.DBNull.Value
        End Sub

    End Class

    '/// <summary>
    '/// Gestisce il recupero e l'assegnazione dei valori, il formateo automatico e la validazione dei campi. [Valori Tipizzati]
    '/// </summary>
    Public Class AvanzamentoOrdineTypedRowItems
        Inherits clsDataRowTypedItems

        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.New()
        End Sub

        '/// <summary>
        '/// [Tipizzato] Gestisce i valori del campo IDAvanzamentoOrdine.
        '/// </summary>
        Public Overridable Property IDAvanzamentoOrdine() As Integer
            Get
                ' F_Record.Table must be an AvanzamentoOrdineTable, or CType throws. If
                ' RestituisciValoreCampo yields Nothing, CType gives 0 here, #1/1/0001# for
                ' Data, 0.0 for Valore and Nothing for Descrizione. Such a field then reads
                ' like a stored value, so test IsNull first where the difference matters.
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, AvanzamentoOrdineTable).TypedColumns.IDAvanzamentoOrdine, Nothing), Integer)
            End Get
            Set(ByVal Value As Integer)
                ' The value is boxed and stored as is. DBNull can never be written through
                ' this setter; use SetNull instead.
                F_Record.Item(CType(F_Record.Table, AvanzamentoOrdineTable).TypedColumns.IDAvanzamentoOrdine) = Value
            End Set
        End Property

        '/// <summary>
        '/// [Tipizzato] Gestisce i valori del campo IDOrdine.
        '/// </summary>
        Public Overridable Property IDOrdine() As Integer
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, AvanzamentoOrdineTable).TypedColumns.IDOrdine, Nothing), Integer)
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, AvanzamentoOrdineTable).TypedColumns.IDOrdine) = Value
            End Set
        End Property

        '/// <summary>
        '/// [Tipizzato] Gestisce i valori del campo Data.
        '/// </summary>
        Public Overridable Property Data() As Date
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, AvanzamentoOrdineTable).TypedColumns.Data, Nothing), Date)
            End Get
            Set(ByVal Value As Date)
                F_Record.Item(CType(F_Record.Table, AvanzamentoOrdineTable).TypedColumns.Data) = Value
            End Set
        End Property

        '/// <summary>
        '/// [Tipizzato] Gestisce i valori del campo Descrizione.
        '/// </summary>
        Public Overridable Property Descrizione() As String
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, AvanzamentoOrdineTable).TypedColumns.Descrizione, Nothing), String)
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, AvanzamentoOrdineTable).TypedColumns.Descrizione) = Value
            End Set
        End Property

        '/// <summary>
        '/// [Tipizzato] Gestisce i valori del campo Valore.
        '/// </summary>
        Public Overridable Property Valore() As Double
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, AvanzamentoOrdineTable).TypedColumns.Valore, Nothing), Double)
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, AvanzamentoOrdineTable).TypedColumns.Valore) = Value
            End Set
        End Property
    End Class

    '/// <summary>
    '/// Gestisce il recupero e l'assegnazione dei valori, il formateo automatico e la validazione dei campi. [Valori Non Tipizzati]
    '/// </summary>
    Public Class AvanzamentoOrdineNoTypedRowItems
        Inherits clsDataRowItems

        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.New()
        End Sub

        '/// <summary>
        '/// [Non Tipizzato] Gestisce i valori del campo IDAvanzamentoOrdine.
        '/// </summary>
        Public Overridable Property IDAvanzamentoOrdine() As Object
            Get
                ' Returns the stored object unchanged, which is DBNull.Value for a null field
                ' rather than Nothing. Test it with IsDBNull, not with Is Nothing.
                Return F_Record.Item(CType(F_Record.Table, AvanzamentoOrdineTable).TypedColumns.IDAvanzamentoOrdine)
            End Get
            Set(ByVal Value As Object)
                ' DBNull.Value clears the field. ADO.NET converts other values to the column's
                ' DataType and throws if it cannot.
                F_Record.Item(CType(F_Record.Table, AvanzamentoOrdineTable).TypedColumns.IDAvanzamentoOrdine) = Value
            End Set
        End Property

        '/// <summary>
        '/// [Non Tipizzato] Gestisce i valori del campo IDOrdine.
        '/// </summary>
        Public Overridable Property IDOrdine() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, AvanzamentoOrdineTable).TypedColumns.IDOrdine)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, AvanzamentoOrdineTable).TypedColumns.IDOrdine) = Value
            End Set
        End Property

        '/// <summary>
        '/// [Non Tipizzato] Gestisce i valori del campo Data.
        '/// </summary>
        Public Overridable Property Data() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, AvanzamentoOrdineTable).TypedColumns.Data)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, AvanzamentoOrdineTable).TypedColumns.Data) = Value
            End Set
        End Property

        '/// <summary>
        '/// [Non Tipizzato] Gestisce i valori del campo Descrizione.
        '/// </summary>
        Public Overridable Property Descrizione() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, AvanzamentoOrdineTable).TypedColumns.Descrizione)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, AvanzamentoOrdineTable).TypedColumns.Descrizione) = Value
            End Set
        End Property

        '/// <summary>
        '/// [Non Tipizzato] Gestisce i valori del campo Valore.
        '/// </summary>
        Public Overridable Property Valore() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, AvanzamentoOrdineTable).TypedColumns.Valore)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, AvanzamentoOrdineTable).TypedColumns.Valore) = Value
            End Set
        End Property
    End Class
End Class

''' <summary>
''' Typed view over the table's own DataRowCollection. Only the reference is kept, so rows added
''' to or removed from the table appear here at once.
''' </summary>
Public Class AvanzamentoOrdineTypedRowCollection
    Inherits clsDataRowCollection


    Public Sub New(ByVal tprwcRecords As System.Data.DataRowCollection)
        F_Records = tprwcRecords
    End Sub

    ''' <summary>
    '''  [Tipizzato] Recupera un elemento dalla collezione.
    ''' </summary>
    Public Default ReadOnly Property Item(ByVal intIndex As Integer) As AvanzamentoOrdineTypedRow
        Get
            ' Throws IndexOutOfRangeException for an index outside 0 to Count - 1. Throws
            ' InvalidCastException if the row at that index is not an
            ' AvanzamentoOrdineTypedRow.
            Return CType(F_Records.Item(intIndex), AvanzamentoOrdineTypedRow)
        End Get
    End Property

    Private Sub Add(ByVal Record As AvanzamentoOrdineTypedRow)
        F_Records.Add(Record)
    End Sub

End Class
