' Gives each row of the Misurato table four helper objects that all work on this same row: typed
' get/set properties, Object-valued get/set properties, DBNull tests, and DBNull setters, with one
' member per column for the fifteen columns. The row overrides InizializzaOggetti to create the
' four helpers and hand each one this row. Its four read-only properties return them cast to the
' Misurato-specific types. The typed and Object helpers find cells through the DataColumn objects
' of the owning MisuratoTable's TypedColumns, so the row must belong to a MisuratoTable. The
' IsNull and SetNull helpers find cells by literal column-name strings. An Integer or Double
' setter cannot store DBNull, so a cell is cleared through SetNull or an Object property.
Imports System.Data
Imports Framework.Data

'''<summary>
'''Represents strongly named DataRow class.
'''</summary>
Public Class MisuratoTypedRow
    Inherits clsDataRow

#Region " Costruttori "

    ''' <summary>
    ''' Friend, so only code in this assembly can build a row. The DataRowBuilder that the DataTable
    ''' supplies while creating a row goes unchanged to the base class.
    ''' </summary>
    Friend Sub New(ByVal builder As System.Data.DataRowBuilder)
        MyBase.New(builder)
    End Sub

#End Region

    ''' <summary>
    ''' Casts the base-class field F_TypedRow to the Misurato type. The cast throws
    ''' InvalidCastException if the field holds any other non-Nothing object. InizializzaOggetti is
    ''' what puts the matching object there.
    ''' </summary>
    Public Overridable ReadOnly Property TypedItems() As MisuratoTypedRowItems
        Get
            Return CType(F_TypedRow, MisuratoTypedRowItems)
        End Get
    End Property

    ''' <summary>
    ''' Same cast for the Object-valued helper, which reads and writes cells without any type
    ''' conversion, DBNull included.
    ''' </summary>
    Public Overridable ReadOnly Property NoTypedItems() As MisuratoNoTypedRowItems
        Get
            Return CType(F_NoTypedRow, MisuratoNoTypedRowItems)
        End Get
    End Property

    Public Overridable ReadOnly Property IsNull() As MisuratoIsNull
        Get
            Return CType(F_IsNullItem, MisuratoIsNull)
        End Get
    End Property

    Public Overridable ReadOnly Property SetNull() As MisuratoSetNull
        Get
            Return CType(F_SetNullItem, MisuratoSetNull)
        End Get
    End Property

    ''' <summary>
    ''' Creates the four helpers, each bound to this row, and stores them in the base-class fields
    ''' that the four properties above read back. An override must still fill all four fields with
    ''' these types, or the matching property's cast fails or yields Nothing.
    ''' </summary>
    Protected Overrides Sub InizializzaOggetti()
        F_TypedRow = New MisuratoTypedRowItems(Me)
        F_NoTypedRow = New MisuratoNoTypedRowItems(Me)
        F_IsNullItem = New MisuratoIsNull(Me)
        F_SetNullItem = New MisuratoSetNull(Me)
    End Sub


#Region " Funzioni Typed IsNull "
    ''' <summary>
    ''' Answers, per column, whether the cell holds DBNull.Value, finding the cell through F_Record
    ''' by a literal name. DataRow.Item throws ArgumentException for a name the table lacks, so each
    ''' string must match the column name exactly. On a row already Deleted, DataRow.Item throws
    ''' DeletedRowInaccessibleException instead of answering.
    ''' </summary>
    Public Class MisuratoIsNull
        Inherits DataRowIsNullItem

#Region " Costruttori "

        ''' <summary>
        ''' The form InizializzaOggetti uses, binding the helper to its row.
        ''' </summary>
        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.New()
        End Sub

#End Region

        ''' <summary>
        ''' Tests the cell's current value only; a cell holding 0 or any other stored value gives
        ''' False.
        ''' </summary>
        Public Overridable Function IDMisurato() As Boolean
            Return IsDBNull(F_Record.Item("IDMisurato"))
        End Function

        Public Overridable Function IDCertificato() As Boolean
            Return IsDBNull(F_Record.Item("IDCertificato"))
        End Function

        Public Overridable Function IDOrdine() As Boolean
            Return IsDBNull(F_Record.Item("IDOrdine"))
        End Function

        Public Overridable Function SALPrecedente() As Boolean
            Return IsDBNull(F_Record.Item("SALPrecedente"))
        End Function

        Public Overridable Function RitAccPrecedente() As Boolean
            Return IsDBNull(F_Record.Item("RitAccPrecedente"))
        End Function

        ''' <summary>
        ''' Use this to tell a null SALAttuale apart from a stored 0.0, since the typed getter can
        ''' return 0.0 in both cases.
        ''' </summary>
        Public Overridable Function SALAttuale() As Boolean
            Return IsDBNull(F_Record.Item("SALAttuale"))
        End Function

        Public Overridable Function RitGaranzia() As Boolean
            Return IsDBNull(F_Record.Item("RitGaranzia"))
        End Function

        Public Overridable Function RitAccAttuale() As Boolean
            Return IsDBNull(F_Record.Item("RitAccAttuale"))
        End Function

        Public Overridable Function Deprezzamento() As Boolean
            Return IsDBNull(F_Record.Item("Deprezzamento"))
        End Function

        Public Overridable Function ValoreOrdine() As Boolean
            Return IsDBNull(F_Record.Item("ValoreOrdine"))
        End Function

        Public Overridable Function ValoreVariante() As Boolean
            Return IsDBNull(F_Record.Item("ValoreVariante"))
        End Function

        Public Overridable Function ValoreScorporo() As Boolean
            Return IsDBNull(F_Record.Item("ValoreScorporo"))
        End Function

        ''' <summary>
        ''' An empty string is a real value, not DBNull, so for a cell holding "" this returns
        ''' False.
        ''' </summary>
        Public Overridable Function DescrizioneItem() As Boolean
            Return IsDBNull(F_Record.Item("DescrizioneItem"))
        End Function

        Public Overridable Function DescrizioneSubitem1() As Boolean
            Return IsDBNull(F_Record.Item("DescrizioneSubitem1"))
        End Function

        Public Overridable Function DescrizioneSubitem2() As Boolean
            Return IsDBNull(F_Record.Item("DescrizioneSubitem2"))
        End Function

    End Class

#End Region

#Region " Funzioni Typed SetNull "
    ''' <summary>
    ''' Writes DBNull.Value into one named cell per call, under the same name-matching rule as the
    ''' IsNull helper. DataRow throws NoNullAllowedException when the column disallows nulls. Like
    ''' any assignment, the write raises the table's column-change events and moves an Unchanged row
    ''' to Modified.
    ''' </summary>
    Public Class MisuratoSetNull
        Inherits DataRowSetNullItem

#Region " Costruttori "

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.New()
        End Sub

#End Region

        ''' <summary>
        ''' If MisuratoTable makes IDMisurato a primary-key column, as NonOrdinatoTable does with
        ''' its own ID, DataTable forbids DBNull there and this call throws.
        ''' </summary>
        Public Overridable Sub IDMisurato()
            F_Record.Item("IDMisurato") = DBNull.Value
        End Sub

        Public Overridable Sub IDCertificato()
            F_Record.Item("IDCertificato") = DBNull.Value
        End Sub

        Public Overridable Sub IDOrdine()
            F_Record.Item("IDOrdine") = DBNull.Value
        End Sub

        Public Overridable Sub SALPrecedente()
            F_Record.Item("SALPrecedente") = DBNull.Value
        End Sub

        Public Overridable Sub RitAccPrecedente()
            F_Record.Item("RitAccPrecedente") = DBNull.Value
        End Sub

        ''' <summary>
        ''' Afterwards IsNull.SALAttuale returns True, and NoTypedItems.SALAttuale reads back
        ''' DBNull.Value.
        ''' </summary>
        Public Overridable Sub SALAttuale()
            F_Record.Item("SALAttuale") = DBNull.Value
        End Sub

        Public Overridable Sub RitGaranzia()
            F_Record.Item("RitGaranzia") = DBNull.Value
        End Sub

        Public Overridable Sub RitAccAttuale()
            F_Record.Item("RitAccAttuale") = DBNull.Value
        End Sub

        Public Overridable Sub Deprezzamento()
            F_Record.Item("Deprezzamento") = DBNull.Value
        End Sub

        Public Overridable Sub ValoreOrdine()
            F_Record.Item("ValoreOrdine") = DBNull.Value
        End Sub

        Public Overridable Sub ValoreVariante()
            F_Record.Item("ValoreVariante") = DBNull.Value
        End Sub

        Public Overridable Sub ValoreScorporo()
            F_Record.Item("ValoreScorporo") = DBNull.Value
        End Sub

        ''' <summary>
        ''' Clears the text cell itself; to store an empty description instead, assign "" through
        ''' TypedItems.
        ''' </summary>
        Public Overridable Sub DescrizioneItem()
            F_Record.Item("DescrizioneItem") = DBNull.Value
        End Sub

        Public Overridable Sub DescrizioneSubitem1()
            F_Record.Item("DescrizioneSubitem1") = DBNull.Value
        End Sub

        Public Overridable Sub DescrizioneSubitem2()
            F_Record.Item("DescrizioneSubitem2") = DBNull.Value
        End Sub

    End Class

#End Region

#Region " Properties Typed Items "
    ''' <summary>
    ''' Converts cells to Integer, Double or String per column. Getters pass the column and Nothing
    ''' to the inherited RestituisciValoreCampo and CType its result. Setters assign straight into
    ''' the cell through the same DataColumn. Both find the column through the row's Table cast to
    ''' MisuratoTable, so a row held by any other table type throws InvalidCastException.
    ''' </summary>
    Public Class MisuratoTypedRowItems
        Inherits clsDataRowTypedItems

#Region " Costruttori "

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.New()
        End Sub

#End Region

#Region "Properties Get/Set IDMisurato"
        ''' <summary>
        ''' On read, if RestituisciValoreCampo yields Nothing, CType turns it into 0, while a
        ''' DBNull.Value result would throw InvalidCastException; which of the two a null cell gives
        ''' is decided by that call. On write, an Integer is never null, so DBNull goes in only
        ''' through SetNull or NoTypedItems.
        ''' </summary>
        Public Overridable Property IDMisurato() As Integer
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, MisuratoTable).TypedColumns.IDMisurato, Nothing), Integer)
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.IDMisurato) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set IDCertificato"
        Public Overridable Property IDCertificato() As Integer
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, MisuratoTable).TypedColumns.IDCertificato, Nothing), Integer)
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.IDCertificato) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set IDOrdine"
        Public Overridable Property IDOrdine() As Integer
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, MisuratoTable).TypedColumns.IDOrdine, Nothing), Integer)
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.IDOrdine) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set SALPrecedente"
        ''' <summary>
        ''' From here to ValoreScorporo the properties are Double. If RestituisciValoreCampo yields
        ''' Nothing, the result is 0.0, the same as a stored zero; IsNull.SALPrecedente separates
        ''' the two cases.
        ''' </summary>
        Public Overridable Property SALPrecedente() As Double
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, MisuratoTable).TypedColumns.SALPrecedente, Nothing), Double)
            End Get
            Set(ByVal Value As Double)
                ' The column's DataType decides what is stored. DataRow converts the Double to
                ' that type, or throws ArgumentException when it cannot.
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.SALPrecedente) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set RitAccPrecedente"
        Public Overridable Property RitAccPrecedente() As Double
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, MisuratoTable).TypedColumns.RitAccPrecedente, Nothing), Double)
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.RitAccPrecedente) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set SALAttuale"
        Public Overridable Property SALAttuale() As Double
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, MisuratoTable).TypedColumns.SALAttuale, Nothing), Double)
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.SALAttuale) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set RitGaranzia"
        Public Overridable Property RitGaranzia() As Double
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, MisuratoTable).TypedColumns.RitGaranzia, Nothing), Double)
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.RitGaranzia) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set RitAccAttuale"
        Public Overridable Property RitAccAttuale() As Double
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, MisuratoTable).TypedColumns.RitAccAttuale, Nothing), Double)
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.RitAccAttuale) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set Deprezzamento"
        ''' <summary>
        ''' Same Double pattern; for example, setting 12.5 and reading it back gives 12.5 as long as
        ''' the column's DataType holds fractions.
        ''' </summary>
        Public Overridable Property Deprezzamento() As Double
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, MisuratoTable).TypedColumns.Deprezzamento, Nothing), Double)
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.Deprezzamento) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set ValoreOrdine"
        Public Overridable Property ValoreOrdine() As Double
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, MisuratoTable).TypedColumns.ValoreOrdine, Nothing), Double)
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.ValoreOrdine) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set ValoreVariante"
        Public Overridable Property ValoreVariante() As Double
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, MisuratoTable).TypedColumns.ValoreVariante, Nothing), Double)
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.ValoreVariante) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set ValoreScorporo"
        Public Overridable Property ValoreScorporo() As Double
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, MisuratoTable).TypedColumns.ValoreScorporo, Nothing), Double)
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.ValoreScorporo) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set DescrizioneItem"
        ''' <summary>
        ''' From here the properties are String. If RestituisciValoreCampo yields Nothing, CType
        ''' leaves it as Nothing rather than an empty string, so callers must handle Nothing.
        ''' </summary>
        Public Overridable Property DescrizioneItem() As String
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, MisuratoTable).TypedColumns.DescrizioneItem, Nothing), String)
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.DescrizioneItem) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set DescrizioneSubitem1"
        Public Overridable Property DescrizioneSubitem1() As String
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, MisuratoTable).TypedColumns.DescrizioneSubitem1, Nothing), String)
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.DescrizioneSubitem1) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set DescrizioneSubitem2"
        ''' <summary>
        ''' The last typed property follows the same String rules as DescrizioneItem and
        ''' DescrizioneSubitem1.
        ''' </summary>
        Public Overridable Property DescrizioneSubitem2() As String
            Get
                Return CType(RestituisciValoreCampo(CType(F_Record.Table, MisuratoTable).TypedColumns.DescrizioneSubitem2, Nothing), String)
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.DescrizioneSubitem2) = Value
            End Set
        End Property
#End Region


    End Class

#End Region

#Region " Properties Unrestricted Typed Items "
    ''' <summary>
    ''' Exposes each raw cell as Object with no conversion. A read returns DBNull.Value for a null
    ''' cell, and otherwise the boxed value of the column's type. A write accepts DBNull.Value or
    ''' any value DataRow can convert to the column type, and throws ArgumentException otherwise.
    ''' Columns are found the same way as in the typed helper.
    ''' </summary>
    Public Class MisuratoNoTypedRowItems
        Inherits clsDataRowItems

#Region " Costruttori "

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.New()
        End Sub

#End Region


#Region "Properties Get/Set IDMisurato"
        ''' <summary>
        ''' For example, after SetNull.IDMisurato this returns DBNull.Value, while
        ''' TypedItems.IDMisurato first passes the cell through RestituisciValoreCampo.
        ''' </summary>
        Public Overridable Property IDMisurato() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.IDMisurato)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.IDMisurato) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set IDCertificato"
        Public Overridable Property IDCertificato() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.IDCertificato)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.IDCertificato) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set IDOrdine"
        Public Overridable Property IDOrdine() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.IDOrdine)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.IDOrdine) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set SALPrecedente"
        ''' <summary>
        ''' Setting the string "3.5" here stores 3.5 if the column is Double, because DataRow
        ''' converts on assignment; a string that does not parse throws ArgumentException.
        ''' </summary>
        Public Overridable Property SALPrecedente() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.SALPrecedente)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.SALPrecedente) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set RitAccPrecedente"
        Public Overridable Property RitAccPrecedente() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.RitAccPrecedente)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.RitAccPrecedente) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set SALAttuale"
        Public Overridable Property SALAttuale() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.SALAttuale)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.SALAttuale) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set RitGaranzia"
        Public Overridable Property RitGaranzia() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.RitGaranzia)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.RitGaranzia) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set RitAccAttuale"
        Public Overridable Property RitAccAttuale() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.RitAccAttuale)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.RitAccAttuale) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set Deprezzamento"
        Public Overridable Property Deprezzamento() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.Deprezzamento)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.Deprezzamento) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set ValoreOrdine"
        Public Overridable Property ValoreOrdine() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.ValoreOrdine)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.ValoreOrdine) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set ValoreVariante"
        Public Overridable Property ValoreVariante() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.ValoreVariante)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.ValoreVariante) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set ValoreScorporo"
        Public Overridable Property ValoreScorporo() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.ValoreScorporo)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.ValoreScorporo) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set DescrizioneItem"
        Public Overridable Property DescrizioneItem() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.DescrizioneItem)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.DescrizioneItem) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set DescrizioneSubitem1"
        Public Overridable Property DescrizioneSubitem1() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.DescrizioneSubitem1)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.DescrizioneSubitem1) = Value
            End Set
        End Property
#End Region

#Region "Properties Get/Set DescrizioneSubitem2"
        ''' <summary>
        ''' Assigning DBNull.Value here has the same effect as SetNull.DescrizioneSubitem2, but
        ''' finds the cell by DataColumn rather than by name.
        ''' </summary>
        Public Overridable Property DescrizioneSubitem2() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.DescrizioneSubitem2)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, MisuratoTable).TypedColumns.DescrizioneSubitem2) = Value
            End Set
        End Property
#End Region

    End Class

#End Region
End Class
