''' <summary>
''' Gives typed, untyped and null-handling access to one record of the NonOrdinato table, whose rows
''' hold IDNonOrdinato, Giorno, IDSubitem1, IDSubitem2 and Valore. The row exposes four helper
''' objects, built in InizializzaOggetti and each bound to this same row, so reads and writes
''' through any of them land on the same record. NonOrdinatoTypedRowItems converts values to
''' Integer, Date or Double. NonOrdinatoNoTypedRowItems passes raw Object values, DBNull included.
''' NonOrdinatoIsNull and NonOrdinatoSetNull test and clear the nullable columns. Typed and untyped
''' items find their columns through NonOrdinatoTable.TypedColumns, so the row must belong to a
''' NonOrdinatoTable.
''' </summary>
Public Class NonOrdinatoTypedRow
    Inherits Framework.Data.clsDataRow
    ''' <summary>
    ''' Friend, so rows can be created only inside this assembly. OrdineTable shows the usual path:
    ''' its NewRowFromBuilder override passes on the DataRowBuilder that ADO.NET supplies when it
    ''' builds a new row.
    ''' </summary>
    Friend Sub New(ByVal builder As DataRowBuilder)
        MyBase.New(builder)
    End Sub

    Public Overridable ReadOnly Property TypedItems() As NonOrdinatoTypedRowItems
        Get
            Return F_TypedRow
        End Get
    End Property

    Public Overridable ReadOnly Property NoTypedItems() As NonOrdinatoNoTypedRowItems
        Get
            Return F_NoTypedRow
        End Get
    End Property

    Public Overridable ReadOnly Property IsNull() As NonOrdinatoIsNull
        Get
            Return F_IsNullItem
        End Get
    End Property

    Public Overridable ReadOnly Property SetNull() As NonOrdinatoSetNull
        Get
            Return F_SetNullItem
        End Get
    End Property

    ''' <summary>
    ''' Each helper receives Me, so all four share this row's data, and the four properties above
    ''' return these instances rather than building new ones.
    ''' </summary>
    Protected Overrides Sub InizializzaOggetti()
        F_TypedRow = New NonOrdinatoTypedRowItems(Me)
        F_NoTypedRow = New NonOrdinatoNoTypedRowItems(Me)
        F_IsNullItem = New NonOrdinatoIsNull(Me)
        F_SetNullItem = New NonOrdinatoSetNull(Me)
    End Sub

    ''' <summary>
    ''' The null tests name their columns with literal strings instead of going through
    ''' NonOrdinatoTable.TypedColumns, so renaming a column means updating these strings too. Only
    ''' Giorno, IDSubitem1, IDSubitem2 and Valore are covered, not IDNonOrdinato.
    ''' </summary>
    Public Class NonOrdinatoIsNull
        Inherits Framework.Data.DataRowIsNullItem
        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub
        Friend Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Call this before reading TypedItems.Giorno to tell a stored null apart from the default
        ''' value that the typed getter produces by conversion.
        ''' </summary>
        Public Overridable Function Giorno() As Boolean
            Return IsDBNull(F_Record.Item("Giorno"))
        End Function


        Public Overridable Function IDSubitem1() As Boolean
            Return IsDBNull(F_Record.Item("IDSubitem1"))
        End Function


        Public Overridable Function IDSubitem2() As Boolean
            Return IsDBNull(F_Record.Item("IDSubitem2"))
        End Function


        Public Overridable Function Valore() As Boolean
            Return IsDBNull(F_Record.Item("Valore"))
        End Function
    End Class

    ''' <summary>
    ''' The TypedItems setters take value types that cannot express null, so these methods are how a
    ''' typed caller stores null. The string names must match those used in NonOrdinatoIsNull.
    ''' </summary>
    Public Class NonOrdinatoSetNull
        Inherits Framework.Data.DataRowSetNullItem
        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub
        Friend Sub New()
            MyBase.New()
        End Sub

        Public Overridable Sub Giorno()
            F_Record.Item("Giorno") = DBNull.Value
        End Sub


        Public Overridable Sub IDSubitem1()
            F_Record.Item("IDSubitem1") = DBNull.Value
        End Sub


        Public Overridable Sub IDSubitem2()
            F_Record.Item("IDSubitem2") = DBNull.Value
        End Sub


        Public Overridable Sub Valore()
            F_Record.Item("Valore") = DBNull.Value
        End Sub
    End Class

    ''' <summary>
    ''' Each property casts F_Record.Table to NonOrdinatoTable to reach its column, so CType raises
    ''' an InvalidCastException if the row belongs to any other table type.
    ''' </summary>
    Public Class NonOrdinatoTypedRowItems
        Inherits Framework.Data.clsDataRowTypedItems
        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub
        Friend Sub New()
            MyBase.New()
        End Sub

        Public Overridable Property IDNonOrdinato() As Integer
            Get
                ' CType converts the result of RestituisciValoreCampo. If that result is Nothing,
                ' CType yields 0 here, 0.0 for Valore and Date.MinValue (1 January 0001) for
                ' Giorno. Check IsNull first whenever null and zero must be told apart.
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, NonOrdinatoTable).TypedColumns.IDNonOrdinato, Nothing), Integer)
            End Get
            Set(ByVal Value As Integer)
                ' Writes through the DataRow indexer, which raises the row's column-change events
                ' and marks the row modified.
                F_Record.Item(CType(F_Record.Table, NonOrdinatoTable).TypedColumns.IDNonOrdinato) = Value
            End Set
        End Property

        Public Overridable Property Giorno() As Date
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, NonOrdinatoTable).TypedColumns.Giorno, Nothing), Date)
            End Get
            Set(ByVal Value As Date)
                F_Record.Item(CType(F_Record.Table, NonOrdinatoTable).TypedColumns.Giorno) = Value
            End Set
        End Property

        Public Overridable Property IDSubitem1() As Integer
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, NonOrdinatoTable).TypedColumns.IDSubitem1, Nothing), Integer)
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, NonOrdinatoTable).TypedColumns.IDSubitem1) = Value
            End Set
        End Property

        Public Overridable Property IDSubitem2() As Integer
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, NonOrdinatoTable).TypedColumns.IDSubitem2, Nothing), Integer)
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, NonOrdinatoTable).TypedColumns.IDSubitem2) = Value
            End Set
        End Property

        Public Overridable Property Valore() As Double
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, NonOrdinatoTable).TypedColumns.Valore, Nothing), Double)
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, NonOrdinatoTable).TypedColumns.Valore) = Value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Unlike the typed items, these properties return DBNull.Value for a null column and accept
    ''' any object. The DataRow does the type conversion and raises an ArgumentException when a
    ''' value cannot be stored in the column's type.
    ''' </summary>
    Public Class NonOrdinatoNoTypedRowItems
        Inherits Framework.Data.clsDataRowItems
        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub
        Friend Sub New()
            MyBase.New()
        End Sub

        Public Overridable Property IDNonOrdinato() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, NonOrdinatoTable).TypedColumns.IDNonOrdinato)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, NonOrdinatoTable).TypedColumns.IDNonOrdinato) = Value
            End Set
        End Property

        Public Overridable Property Giorno() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, NonOrdinatoTable).TypedColumns.Giorno)
            End Get
            Set(ByVal Value As Object)
                ' Assigning DBNull.Value here has the same effect as NonOrdinatoSetNull.Giorno.
                F_Record.Item(CType(F_Record.Table, NonOrdinatoTable).TypedColumns.Giorno) = Value
            End Set
        End Property

        Public Overridable Property IDSubitem1() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, NonOrdinatoTable).TypedColumns.IDSubitem1)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, NonOrdinatoTable).TypedColumns.IDSubitem1) = Value
            End Set
        End Property

        Public Overridable Property IDSubitem2() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, NonOrdinatoTable).TypedColumns.IDSubitem2)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, NonOrdinatoTable).TypedColumns.IDSubitem2) = Value
            End Set
        End Property

        Public Overridable Property Valore() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, NonOrdinatoTable).TypedColumns.Valore)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, NonOrdinatoTable).TypedColumns.Valore) = Value
            End Set
        End Property
    End Class
End Class
