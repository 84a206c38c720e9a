''' <summary>
''' Wraps a DataRow of SILCreditoTable with four helper objects that all read and write the same
''' row. One helper gives typed properties that convert values, one gives untyped properties that
''' pass raw Objects including DBNull, and two give per-column null tests and null assignments.
''' InizializzaOggetti builds the four helpers over Me and stores them in base fields, and the
''' public properties cast those fields back to the nested types. Typed and untyped accessors find
''' their columns through the owning SILCreditoTable's TypedColumns, while the null helpers address
''' columns by literal name, so a renamed column must be changed in both places.
''' </summary>
Public Class SILCreditoTypedRow
	Inherits Framework.Data.clsDataRow

	''' <summary>
	''' Friend, so rows are built only inside this assembly, from the DataRowBuilder the table
	''' supplies when it creates a row.
	''' </summary>
	Friend Sub New(ByVal builder As DataRowBuilder)
		MyBase.New(builder)
	End Sub

	Public Overridable ReadOnly Property TypedItems() As SILCreditoTypedRowItems
		Get
			' Returns the helper stored by InizializzaOggetti; the DirectCast holds only while
			' that method assigns a SILCreditoTypedRowItems to this field.
			Return DirectCast(F_TypedRow, SILCreditoTypedRowItems)
		End Get
	End Property


	Public Overridable ReadOnly Property NoTypedItems() As SILCreditoNoTypedRowItems
		Get
			Return DirectCast(F_NoTypedRow, SILCreditoNoTypedRowItems)
		End Get
	End Property


	Public Overridable ReadOnly Property IsNull() As SILCreditoIsNull
		Get
			Return DirectCast(F_IsNullItem, SILCreditoIsNull)
		End Get
	End Property

	Public Overridable ReadOnly Property SetNull() As SILCreditoSetNull
		Get
			Return DirectCast(F_SetNullItem, SILCreditoSetNull)
		End Get
	End Property

        ''' <summary>
        ''' Each helper gets Me as its record, so all four read and write this very row; the
        ''' property getters above cast these fields to exactly these types.
        ''' </summary>
        Protected Overrides Sub InizializzaOggetti()
            F_TypedRow = New SILCreditoTypedRowItems(Me)
            F_NoTypedRow = New SILCreditoNoTypedRowItems(Me)
            F_IsNullItem = New SILCreditoIsNull(Me)
            F_SetNullItem = New SILCreditoSetNull(Me)
        End Sub

    ''' <summary>
    ''' Tests columns by literal name and covers Data, IDSubitem1, IDSubitem2 and Valore;
    ''' IDSILCredito has no member here.
    ''' </summary>
    Public Class SILCreditoIsNull
        Inherits Framework.Data.DataRowIsNullItem

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.New()
        End Sub

        Public Overridable Function Data() As Boolean
            ' IsDBNull is True only when the field holds DBNull.Value, so a stored 0 or empty
            ' string reads as not null.
            Return IsDBNull(F_Record("Data"))
        End Function


        Public Overridable Function IDSubitem1() As Boolean
            Return IsDBNull(F_Record("IDSubitem1"))
        End Function


        Public Overridable Function IDSubitem2() As Boolean
            Return IsDBNull(F_Record("IDSubitem2"))
        End Function


        Public Overridable Function Valore() As Boolean
            Return IsDBNull(F_Record("Valore"))
        End Function


    End Class

    Public Class SILCreditoSetNull
        Inherits Framework.Data.DataRowSetNullItem

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.New()
        End Sub

        Public Overridable Sub Data()
            ' The assignment goes through the DataRow indexer, which raises an exception if the
            ' column does not allow nulls.
            F_Record("Data") = DBNull.Value
        End Sub


        Public Overridable Sub IDSubitem1()
            F_Record("IDSubitem1") = DBNull.Value
        End Sub


        Public Overridable Sub IDSubitem2()
            F_Record("IDSubitem2") = DBNull.Value
        End Sub


        Public Overridable Sub Valore()
            F_Record("Valore") = DBNull.Value
        End Sub


    End Class

    ''' <summary>
    ''' Getters pass the column and Nothing to RestituisciValoreCampo and convert the returned value
    ''' with CInt, CDate or CDbl; setters store the value through the DataRow indexer with no
    ''' conversion here.
    ''' </summary>
    Public Class SILCreditoTypedRowItems
        Inherits Framework.Data.clsDataRowTypedItems

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.New()
        End Sub

        Public Overridable Property IDSILCredito() As Int32
            Get
                ' The DirectCast of F_Record.Table throws InvalidCastException when this row
                ' belongs to any table other than a SILCreditoTable.
                Return CInt(RestituisciValoreCampo(DirectCast(F_Record.Table, SILCreditoTable).TypedColumns.IDSILCredito, Nothing))
            End Get
            Set(value As Int32)
				F_Record.Item(DirectCast(F_Record.Table, SILCreditoTable).TypedColumns.IDSILCredito) = value
            End Set
        End Property


        Public Overridable Property Data() As DateTime
            Get
                Return CDate(RestituisciValoreCampo(DirectCast(F_Record.Table, SILCreditoTable).TypedColumns.Data, Nothing))
            End Get
            Set(value As DateTime)
				F_Record.Item(DirectCast(F_Record.Table, SILCreditoTable).TypedColumns.Data) = value
            End Set
        End Property


        Public Overridable Property IDSubitem1() As Int32
            Get
                Return CInt(RestituisciValoreCampo(DirectCast(F_Record.Table, SILCreditoTable).TypedColumns.IDSubitem1, Nothing))
            End Get
            Set(value As Int32)
				F_Record.Item(DirectCast(F_Record.Table, SILCreditoTable).TypedColumns.IDSubitem1) = value
            End Set
        End Property


        Public Overridable Property IDSubitem2() As Int32
            Get
                Return CInt(RestituisciValoreCampo(DirectCast(F_Record.Table, SILCreditoTable).TypedColumns.IDSubitem2, Nothing))
            End Get
            Set(value As Int32)
				F_Record.Item(DirectCast(F_Record.Table, SILCreditoTable).TypedColumns.IDSubitem2) = value
            End Set
        End Property


        Public Overridable Property Valore() As Double
            Get
                Return CDbl(RestituisciValoreCampo(DirectCast(F_Record.Table, SILCreditoTable).TypedColumns.Valore, Nothing))
            End Get
            Set(value As Double)
				F_Record.Item(DirectCast(F_Record.Table, SILCreditoTable).TypedColumns.Valore) = value
            End Set
        End Property


    End Class

    ''' <summary>
    ''' Values come back as the raw Object held in the row, so DBNull.Value is returned as is and
    ''' the caller does any conversion.
    ''' </summary>
    Public Class SILCreditoNoTypedRowItems
        Inherits Framework.Data.clsDataRowItems

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.New()
        End Sub

        Public Overridable Property IDSILCredito() As Object
            Get
                Return F_Record.Item(DirectCast(F_Record.Table, SILCreditoTable).TypedColumns.IDSILCredito)
            End Get
            Set(value As Object)
				' The DataRow indexer converts the Object to the column's type or throws, so a
				' value of the wrong type is caught at assignment.
				F_Record.Item(DirectCast(F_Record.Table, SILCreditoTable).TypedColumns.IDSILCredito) = value
            End Set
        End Property


        Public Overridable Property Data() As Object
            Get
                Return F_Record.Item(DirectCast(F_Record.Table, SILCreditoTable).TypedColumns.Data)
            End Get
            Set(value As Object)
				F_Record.Item(DirectCast(F_Record.Table, SILCreditoTable).TypedColumns.Data) = value
            End Set
        End Property


        Public Overridable Property IDSubitem1() As Object
            Get
                Return F_Record.Item(DirectCast(F_Record.Table, SILCreditoTable).TypedColumns.IDSubitem1)
            End Get
            Set(value As Object)
				F_Record.Item(DirectCast(F_Record.Table, SILCreditoTable).TypedColumns.IDSubitem1) = value
            End Set
        End Property


        Public Overridable Property IDSubitem2() As Object
            Get
                Return F_Record.Item(DirectCast(F_Record.Table, SILCreditoTable).TypedColumns.IDSubitem2)
            End Get
            Set(value As Object)
				F_Record.Item(DirectCast(F_Record.Table, SILCreditoTable).TypedColumns.IDSubitem2) = value
            End Set
        End Property


        Public Overridable Property Valore() As Object
            Get
                Return F_Record.Item(DirectCast(F_Record.Table, SILCreditoTable).TypedColumns.Valore)
            End Get
            Set(value As Object)
				F_Record.Item(DirectCast(F_Record.Table, SILCreditoTable).TypedColumns.Valore) = value
            End Set
        End Property


    End Class
End Class
