Imports Framework.Data

Public Class Subitem1TypedRow
    Inherits clsDataRow

    Friend Sub New(ByVal builder As DataRowBuilder)
        MyBase.New(builder)
    End Sub

#Region "TypedItems"
    Public Overridable ReadOnly Property TypedItems() As Subitem1TypedRowItems
        Get
            Return CType(F_TypedRow, Subitem1TypedRowItems)
        End Get
    End Property
#End Region

#Region "NoTypedItems"
    Public Overridable ReadOnly Property NoTypedItems() As Subitem1NoTypedRowItems
        Get
            Return CType(F_NoTypedRow, Subitem1NoTypedRowItems)
        End Get
    End Property
#End Region

#Region "IsNull"
    Public Overridable ReadOnly Property IsNull() As Subitem1IsNull
        Get
            Return CType(F_IsNullItem, Subitem1IsNull)
        End Get
    End Property
    Public Class Subitem1IsNull
        Inherits DataRowIsNullItem

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.New()
        End Sub

        Public Overridable Function IDItem() As Boolean
            Return IsDBNull(F_Record.Item("IDItem"))
        End Function

        Public Overridable Function Codice() As Boolean
            Return IsDBNull(F_Record.Item("Codice"))
        End Function

        Public Overridable Function CodiceCliente() As Boolean
            Return IsDBNull(F_Record.Item("CodiceCliente"))
        End Function

        Public Overridable Function Descrizione() As Boolean
            Return IsDBNull(F_Record.Item("Descrizione"))
        End Function

        Public Overridable Function Ordine() As Boolean
            Return IsDBNull(F_Record.Item("Ordine"))
        End Function

        Public Overridable Function CostoPrevisto() As Boolean
            Return IsDBNull(F_Record.Item("CostoPrevisto"))
        End Function

        Public Overridable Function CostoImprevisto() As Boolean
            Return IsDBNull(F_Record.Item("CostoImprevisto"))
        End Function

        Public Overridable Function NoteImprevisto() As Boolean
            Return IsDBNull(F_Record.Item("NoteImprevisto"))
        End Function

        Public Overridable Function OrdiniEsauriti() As Boolean
            Return IsDBNull(F_Record.Item("OrdiniEsauriti"))
        End Function

        Public Overridable Function NonOrdinato() As Boolean
            Return IsDBNull(F_Record.Item("NonOrdinato"))
        End Function

        Public Overridable Function KCalcoloOreStandard() As Boolean
            Return IsDBNull(F_Record.Item("KCalcoloOreStandard"))
        End Function

        Public Overridable Function ModCalcoloOreStandard() As Boolean
            Return IsDBNull(F_Record.Item("ModCalcoloOreStandard"))
        End Function

        Public Overridable Function CUModCalcoloOreStandard() As Boolean
            Return IsDBNull(F_Record.Item("CUModCalcoloOreStandard"))
        End Function

        Public Overridable Function IDTipoAttività() As Boolean
            Return IsDBNull(F_Record.Item("IDTipoAttività"))
        End Function

        Public Overridable Function DataInizio() As Boolean
            Return IsDBNull(F_Record.Item("DataInizio"))
        End Function

        Public Overridable Function DataFine() As Boolean
            Return IsDBNull(F_Record.Item("DataFine"))
        End Function

        Public Overridable Function ColoreBarreR() As Boolean
            Return IsDBNull(F_Record.Item("ColoreBarreR"))
        End Function

        Public Overridable Function ColoreBarreG() As Boolean
            Return IsDBNull(F_Record.Item("ColoreBarreG"))
        End Function

        Public Overridable Function ColoreBarreB() As Boolean
            Return IsDBNull(F_Record.Item("ColoreBarreB"))
        End Function

        Public Overridable Function Notes() As Boolean
            Return IsDBNull(F_Record.Item("Notes"))
        End Function

        Public Overridable Function Durata() As Boolean
            Return IsDBNull(F_Record.Item("Durata"))
        End Function

        Public Overridable Function PercentualeUtileLordo() As Boolean
            Return IsDBNull(F_Record.Item("PercentualeUtileLordo"))
        End Function

        Public Overridable Function PercentualeCostiIndiretti() As Boolean
            Return IsDBNull(F_Record.Item("PercentualeCostiIndiretti"))
        End Function

        Public Overridable Function Ordinato() As Boolean
            Return IsDBNull(F_Record.Item("Ordinato"))
        End Function

        Public Overridable Function Variante() As Boolean
            Return IsDBNull(F_Record.Item("Variante"))
        End Function

        Public Overridable Function Scorporo() As Boolean
            Return IsDBNull(F_Record.Item("Scorporo"))
        End Function

        Public Overridable Function CodiceItem() As Boolean
            Return IsDBNull(F_Record.Item("CodiceItem"))
        End Function

    End Class
#End Region

#Region "SetNull"
    Public Overridable ReadOnly Property SetNull() As Subitem1SetNull
        Get
            Return CType(F_SetNullItem, Subitem1SetNull)
        End Get
    End Property
    Public Class Subitem1SetNull
        Inherits DataRowSetNullItem

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
            MyBase.New()
        End Sub

        Public Overridable Sub IDItem()
            F_Record.Item("IDItem") = DBNull.Value
        End Sub

        Public Overridable Sub Codice()
            F_Record.Item("Codice") = DBNull.Value
        End Sub

        Public Overridable Sub CodiceCliente()
            F_Record.Item("CodiceCliente") = DBNull.Value
        End Sub

        Public Overridable Sub Descrizione()
            F_Record.Item("Descrizione") = DBNull.Value
        End Sub

        Public Overridable Sub Ordine()
            F_Record.Item("Ordine") = DBNull.Value
        End Sub

        Public Overridable Sub CostoPrevisto()
            F_Record.Item("CostoPrevisto") = DBNull.Value
        End Sub

        Public Overridable Sub CostoImprevisto()
            F_Record.Item("CostoImprevisto") = DBNull.Value
        End Sub

        Public Overridable Sub NoteImprevisto()
            F_Record.Item("NoteImprevisto") = DBNull.Value
        End Sub

        Public Overridable Sub OrdiniEsauriti()
            F_Record.Item("OrdiniEsauriti") = DBNull.Value
        End Sub

        Public Overridable Sub NonOrdinato()
            F_Record.Item("NonOrdinato") = DBNull.Value
        End Sub

        Public Overridable Sub KCalcoloOreStandard()
            F_Record.Item("KCalcoloOreStandard") = DBNull.Value
        End Sub

        Public Overridable Sub ModCalcoloOreStandard()
            F_Record.Item("ModCalcoloOreStandard") = DBNull.Value
        End Sub

        Public Overridable Sub CUModCalcoloOreStandard()
            F_Record.Item("CUModCalcoloOreStandard") = DBNull.Value
        End Sub

        Public Overridable Sub IDTipoAttività()
            F_Record.Item("IDTipoAttività") = DBNull.Value
        End Sub

        Public Overridable Sub DataInizio()
            F_Record.Item("DataInizio") = DBNull.Value
        End Sub

        Public Overridable Sub DataFine()
            F_Record.Item("DataFine") = DBNull.Value
        End Sub

        Public Overridable Sub ColoreBarreR()
            F_Record.Item("ColoreBarreR") = DBNull.Value
        End Sub

        Public Overridable Sub ColoreBarreG()
            F_Record.Item("ColoreBarreG") = DBNull.Value
        End Sub

        Public Overridable Sub ColoreBarreB()
            F_Record.Item("ColoreBarreB") = DBNull.Value
        End Sub

        Public Overridable Sub Notes()
            F_Record.Item("Notes") = DBNull.Value
        End Sub

        Public Overridable Sub Durata()
            F_Record.Item("Durata") = DBNull.Value
        End Sub

        Public Overridable Sub PercentualeUtileLordo()
            F_Record.Item("PercentualeUtileLordo") = DBNull.Value
        End Sub

        Public Overridable Sub PercentualeCostiIndiretti()
            F_Record.Item("PercentualeCostiIndiretti") = DBNull.Value
        End Sub

        Public Overridable Sub Ordinato()
            F_Record.Item("Ordinato") = DBNull.Value
        End Sub

        Public Overridable Sub Variante()
            F_Record.Item("Variante") = DBNull.Value
        End Sub

        Public Overridable Sub Scorporo()
            F_Record.Item("Scorporo") = DBNull.Value
        End Sub

        Public Overridable Sub CodiceItem()
            F_Record.Item("CodiceItem") = DBNull.Value
        End Sub

    End Class
#End Region

    Protected Overrides Sub InizializzaOggetti()
        F_TypedRow = New Subitem1TypedRowItems(Me)
        F_NoTypedRow = New Subitem1NoTypedRowItems(Me)
        F_IsNullItem = New Subitem1IsNull(Me)
        F_SetNullItem = New Subitem1SetNull(Me)
    End Sub

#Region "TypedItems"
    Public Class Subitem1TypedRowItems
        Inherits clsDataRowTypedItems

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
        End Sub

#Region "IDSubitem1"
        Public Overridable Property IDSubitem1() As Integer
            Get
                Return CInt(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.IDSubitem1, Nothing))
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.IDSubitem1) = Value
            End Set
        End Property

#End Region
#Region "IDItem"
        Public Overridable Property IDItem() As Integer
            Get
                Return CInt(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.IDItem, Nothing))
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.IDItem) = Value
            End Set
        End Property

#End Region
#Region "Codice"
        Public Overridable Property Codice() As String
            Get
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.Codice, Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.Codice) = Value
            End Set
        End Property

#End Region
#Region "CodiceCliente"
        Public Overridable Property CodiceCliente() As String
            Get
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.CodiceCliente, Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.CodiceCliente) = Value
            End Set
        End Property

#End Region
#Region "Descrizione"
        Public Overridable Property Descrizione() As String
            Get
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.Descrizione, Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.Descrizione) = Value
            End Set
        End Property

#End Region
#Region "Ordine"
        Public Overridable Property Ordine() As Integer
            Get
                Return CInt(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.Ordine, Nothing))
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.Ordine) = Value
            End Set
        End Property

#End Region
#Region "CostoPrevisto"
        Public Overridable Property CostoPrevisto() As Double
            Get
                Return CDbl(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.CostoPrevisto, Nothing))
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.CostoPrevisto) = Value
            End Set
        End Property

#End Region
#Region "CostoImprevisto"
        Public Overridable Property CostoImprevisto() As Double
            Get
                Return CDbl(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.CostoImprevisto, Nothing))
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.CostoImprevisto) = Value
            End Set
        End Property

#End Region
#Region "NoteImprevisto"
        Public Overridable Property NoteImprevisto() As String
            Get
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.NoteImprevisto, Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.NoteImprevisto) = Value
            End Set
        End Property

#End Region
#Region "OrdiniEsauriti"
        Public Overridable Property OrdiniEsauriti() As Boolean
            Get
                Return CBool(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.OrdiniEsauriti, Nothing))
            End Get
            Set(ByVal Value As Boolean)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.OrdiniEsauriti) = Value
            End Set
        End Property

#End Region
#Region "NonOrdinato"
        Public Overridable Property NonOrdinato() As Double
            Get
                Return CDbl(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.NonOrdinato, Nothing))
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.NonOrdinato) = Value
            End Set
        End Property

#End Region
#Region "KCalcoloOreStandard"
        Public Overridable Property KCalcoloOreStandard() As Double
            Get
                Return CDbl(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.KCalcoloOreStandard, Nothing))
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.KCalcoloOreStandard) = Value
            End Set
        End Property

#End Region
#Region "ModCalcoloOreStandard"
        Public Overridable Property ModCalcoloOreStandard() As Double
            Get
                Return CDbl(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.ModCalcoloOreStandard, Nothing))
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.ModCalcoloOreStandard) = Value
            End Set
        End Property

#End Region
#Region "CUModCalcoloOreStandard"
        Public Overridable Property CUModCalcoloOreStandard() As Double
            Get
                Return CDbl(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.CUModCalcoloOreStandard, Nothing))
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.CUModCalcoloOreStandard) = Value
            End Set
        End Property

#End Region
#Region "IDTipoAttività"
        Public Overridable Property IDTipoAttività() As Integer
            Get
                Return CInt(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.IDTipoAttività, Nothing))
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.IDTipoAttività) = Value
            End Set
        End Property

#End Region
#Region "DataInizio"
        Public Overridable Property DataInizio() As Date
            Get
                Return CDate(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.DataInizio, Nothing))
            End Get
            Set(ByVal Value As Date)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.DataInizio) = Value
            End Set
        End Property

#End Region
#Region "DataFine"
        Public Overridable Property DataFine() As Date
            Get
                Return CDate(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.DataFine, Nothing))
            End Get
            Set(ByVal Value As Date)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.DataFine) = Value
            End Set
        End Property

#End Region
#Region "ColoreBarreR"
        Public Overridable Property ColoreBarreR() As Byte
            Get
                Return CByte(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.ColoreBarreR, Nothing))
            End Get
            Set(ByVal Value As Byte)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.ColoreBarreR) = Value
            End Set
        End Property

#End Region
#Region "ColoreBarreG"
        Public Overridable Property ColoreBarreG() As Byte
            Get
                Return CByte(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.ColoreBarreG, Nothing))
            End Get
            Set(ByVal Value As Byte)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.ColoreBarreG) = Value
            End Set
        End Property

#End Region
#Region "ColoreBarreB"
        Public Overridable Property ColoreBarreB() As Byte
            Get
                Return CByte(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.ColoreBarreB, Nothing))
            End Get
            Set(ByVal Value As Byte)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.ColoreBarreB) = Value
            End Set
        End Property

#End Region
#Region "Notes"
        Public Overridable Property Notes() As String
            Get
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.Notes, Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.Notes) = Value
            End Set
        End Property

#End Region
#Region "Durata"
        Public Overridable Property Durata() As Integer
            Get
                Return CInt(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.Durata, Nothing))
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.Durata) = Value
            End Set
        End Property

#End Region
#Region "PercentualeUtileLordo"
        Public Overridable Property PercentualeUtileLordo() As Double
            Get
                Return CDbl(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.PercentualeUtileLordo, Nothing))
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.PercentualeUtileLordo) = Value
            End Set
        End Property

#End Region
#Region "PercentualeCostiIndiretti"
        Public Overridable Property PercentualeCostiIndiretti() As Double
            Get
                Return CDbl(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.PercentualeCostiIndiretti, Nothing))
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.PercentualeCostiIndiretti) = Value
            End Set
        End Property

#End Region
#Region "Ordinato"
        Public Overridable Property Ordinato() As Double
            Get
                Return CDbl(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.Ordinato, Nothing))
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.Ordinato) = Value
            End Set
        End Property

#End Region
#Region "Variante"
        Public Overridable Property Variante() As Double
            Get
                Return CDbl(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.Variante, Nothing))
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.Variante) = Value
            End Set
        End Property

#End Region
#Region "Scorporo"
        Public Overridable Property Scorporo() As Double
            Get
                Return CDbl(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.Scorporo, Nothing))
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.Scorporo) = Value
            End Set
        End Property

#End Region
#Region "CodiceItem"
        Public Overridable Property CodiceItem() As String
            Get
                Return CStr(RestituisciValoreCampo(CType(F_Record.Table, Subitem1Table).TypedColumns.CodiceItem, Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.CodiceItem) = Value
            End Set
        End Property

#End Region
    End Class
#End Region

#Region "NoTypedItems"
    Public Class Subitem1NoTypedRowItems
        Inherits clsDataRowItems

        Friend Sub New(ByVal dtrwRecord As DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
        End Sub

#Region "IDSubitem1"
        Public Overridable Property IDSubitem1() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.IDSubitem1)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.IDSubitem1) = Value
            End Set
        End Property

#End Region
#Region "IDItem"
        Public Overridable Property IDItem() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.IDItem)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.IDItem) = Value
            End Set
        End Property

#End Region
#Region "Codice"
        Public Overridable Property Codice() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.Codice)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.Codice) = Value
            End Set
        End Property

#End Region
#Region "CodiceCliente"
        Public Overridable Property CodiceCliente() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.CodiceCliente)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.CodiceCliente) = Value
            End Set
        End Property

#End Region
#Region "Descrizione"
        Public Overridable Property Descrizione() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.Descrizione)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.Descrizione) = Value
            End Set
        End Property

#End Region
#Region "Ordine"
        Public Overridable Property Ordine() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.Ordine)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.Ordine) = Value
            End Set
        End Property

#End Region
#Region "CostoPrevisto"
        Public Overridable Property CostoPrevisto() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.CostoPrevisto)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.CostoPrevisto) = Value
            End Set
        End Property

#End Region
#Region "CostoImprevisto"
        Public Overridable Property CostoImprevisto() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.CostoImprevisto)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.CostoImprevisto) = Value
            End Set
        End Property

#End Region
#Region "NoteImprevisto"
        Public Overridable Property NoteImprevisto() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.NoteImprevisto)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.NoteImprevisto) = Value
            End Set
        End Property

#End Region
#Region "OrdiniEsauriti"
        Public Overridable Property OrdiniEsauriti() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.OrdiniEsauriti)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.OrdiniEsauriti) = Value
            End Set
        End Property

#End Region
#Region "NonOrdinato"
        Public Overridable Property NonOrdinato() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.NonOrdinato)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.NonOrdinato) = Value
            End Set
        End Property

#End Region
#Region "KCalcoloOreStandard"
        Public Overridable Property KCalcoloOreStandard() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.KCalcoloOreStandard)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.KCalcoloOreStandard) = Value
            End Set
        End Property

#End Region
#Region "ModCalcoloOreStandard"
        Public Overridable Property ModCalcoloOreStandard() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.ModCalcoloOreStandard)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.ModCalcoloOreStandard) = Value
            End Set
        End Property

#End Region
#Region "CUModCalcoloOreStandard"
        Public Overridable Property CUModCalcoloOreStandard() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.CUModCalcoloOreStandard)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.CUModCalcoloOreStandard) = Value
            End Set
        End Property

#End Region
#Region "IDTipoAttività"
        Public Overridable Property IDTipoAttività() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.IDTipoAttività)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.IDTipoAttività) = Value
            End Set
        End Property

#End Region
#Region "DataInizio"
        Public Overridable Property DataInizio() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.DataInizio)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.DataInizio) = Value
            End Set
        End Property

#End Region
#Region "DataFine"
        Public Overridable Property DataFine() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.DataFine)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.DataFine) = Value
            End Set
        End Property

#End Region
#Region "ColoreBarreR"
        Public Overridable Property ColoreBarreR() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.ColoreBarreR)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.ColoreBarreR) = Value
            End Set
        End Property

#End Region
#Region "ColoreBarreG"
        Public Overridable Property ColoreBarreG() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.ColoreBarreG)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.ColoreBarreG) = Value
            End Set
        End Property

#End Region
#Region "ColoreBarreB"
        Public Overridable Property ColoreBarreB() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.ColoreBarreB)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.ColoreBarreB) = Value
            End Set
        End Property

#End Region
#Region "Notes"
        Public Overridable Property Notes() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.Notes)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.Notes) = Value
            End Set
        End Property

#End Region
#Region "Durata"
        Public Overridable Property Durata() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.Durata)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.Durata) = Value
            End Set
        End Property

#End Region
#Region "PercentualeUtileLordo"
        Public Overridable Property PercentualeUtileLordo() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.PercentualeUtileLordo)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.PercentualeUtileLordo) = Value
            End Set
        End Property

#End Region
#Region "PercentualeCostiIndiretti"
        Public Overridable Property PercentualeCostiIndiretti() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.PercentualeCostiIndiretti)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.PercentualeCostiIndiretti) = Value
            End Set
        End Property

#End Region
#Region "Ordinato"
        Public Overridable Property Ordinato() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.Ordinato)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.Ordinato) = Value
            End Set
        End Property

#End Region
#Region "Variante"
        Public Overridable Property Variante() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.Variante)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.Variante) = Value
            End Set
        End Property

#End Region
#Region "Scorporo"
        Public Overridable Property Scorporo() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.Scorporo)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.Scorporo) = Value
            End Set
        End Property

#End Region
#Region "CodiceItem"
        Public Overridable Property CodiceItem() As Object
            Get
                Return F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.CodiceItem)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem1Table).TypedColumns.CodiceItem) = Value
            End Set
        End Property

#End Region
    End Class
#End Region

End Class
