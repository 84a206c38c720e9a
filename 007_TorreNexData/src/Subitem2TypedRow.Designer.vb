Option Strict Off
Option Explicit On

Public Class Subitem2TypedRow
    Inherits Framework.Data.clsDataRow

    Friend Sub New(ByVal builder As Global.System.Data.DataRowBuilder)
        MyBase.New(builder)
    End Sub

    Overridable Public ReadOnly Property TypedItems() As Subitem2TypedRowItems
        Get
            TypedItems = CType(F_TypedRow, Subitem2TypedRowItems)
        End Get
    End Property

    Overridable Public ReadOnly Property NoTypedItems() As Subitem2NoTypedRowItems
        Get
            NoTypedItems = CType(F_NoTypedRow, Subitem2NoTypedRowItems)
        End Get
    End Property

    Overridable Public ReadOnly Property IsNull() As Subitem2IsNull
        Get
            IsNull = CType(F_IsNullItem, Subitem2IsNull)
        End Get
    End Property

    Overridable Public ReadOnly Property SetNull() As Subitem2SetNull
        Get
            SetNull = CType(F_SetNullItem, Subitem2SetNull)
        End Get
    End Property

    Protected Overrides Sub InizializzaOggetti()
        'OBJECTS INIZIALIZE
        F_TypedRow = New Subitem2TypedRowItems(Me)
        F_NoTypedRow = New Subitem2NoTypedRowItems(Me)
        F_IsNullItem = New Subitem2IsNull(Me)
        F_SetNullItem = New Subitem2SetNull(Me)
    End Sub

#Region "TypedItemsObject"
    Public Class Subitem2IsNull
        Inherits Framework.Data.DataRowIsNullItem

        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
        End Sub

        Overridable Function IDSubitem1() As Boolean
            IDSubitem1 = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("IDSubitem1"))
        End Function

        Overridable Function Codice() As Boolean
            Codice = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("Codice"))
        End Function

        Overridable Function CodiceCliente() As Boolean
            CodiceCliente = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("CodiceCliente"))
        End Function

        Overridable Function Descrizione() As Boolean
            Descrizione = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("Descrizione"))
        End Function

        Overridable Function Ordine() As Boolean
            Ordine = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("Ordine"))
        End Function

        Overridable Function CostoPrevisto() As Boolean
            CostoPrevisto = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("CostoPrevisto"))
        End Function

        Overridable Function CostoImprevisto() As Boolean
            CostoImprevisto = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("CostoImprevisto"))
        End Function

        Overridable Function NoteImprevisto() As Boolean
            NoteImprevisto = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("NoteImprevisto"))
        End Function

        Overridable Function OrdiniEsauriti() As Boolean
            OrdiniEsauriti = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("OrdiniEsauriti"))
        End Function

        Overridable Function NonOrdinato() As Boolean
            NonOrdinato = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("NonOrdinato"))
        End Function

        Overridable Function KCalcoloOreStandard() As Boolean
            KCalcoloOreStandard = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("KCalcoloOreStandard"))
        End Function

        Overridable Function ModCalcoloOreStandard() As Boolean
            ModCalcoloOreStandard = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("ModCalcoloOreStandard"))
        End Function

        Overridable Function CUModCalcoloOreStandard() As Boolean
            CUModCalcoloOreStandard = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("CUModCalcoloOreStandard"))
        End Function

        Overridable Function IDTipoAttività() As Boolean
            IDTipoAttività = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("IDTipoAttività"))
        End Function

        Overridable Function DataInizio() As Boolean
            DataInizio = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("DataInizio"))
        End Function

        Overridable Function DataFine() As Boolean
            DataFine = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("DataFine"))
        End Function

        Overridable Function ColoreBarreR() As Boolean
            ColoreBarreR = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("ColoreBarreR"))
        End Function

        Overridable Function ColoreBarreG() As Boolean
            ColoreBarreG = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("ColoreBarreG"))
        End Function

        Overridable Function ColoreBarreB() As Boolean
            ColoreBarreB = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("ColoreBarreB"))
        End Function

        Overridable Function Notes() As Boolean
            Notes = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("Notes"))
        End Function

        Overridable Function Durata() As Boolean
            Durata = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("Durata"))
        End Function

        Overridable Function PercentualeUtileLordo() As Boolean
            PercentualeUtileLordo = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("PercentualeUtileLordo"))
        End Function

        Overridable Function PercentualeCostiIndiretti() As Boolean
            PercentualeCostiIndiretti = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("PercentualeCostiIndiretti"))
        End Function

        Overridable Function Ordinato() As Boolean
            Ordinato = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("Ordinato"))
        End Function

        Overridable Function Variante() As Boolean
            Variante = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("Variante"))
        End Function

        Overridable Function Scorporo() As Boolean
            Scorporo = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("Scorporo"))
        End Function

        Overridable Function CodiceItem() As Boolean
            CodiceItem = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("CodiceItem"))
        End Function

        Overridable Function CodiceSubitem1() As Boolean
            CodiceSubitem1 = Global.Microsoft.VisualBasic.IsDBNull(F_Record.Item("CodiceSubitem1"))
        End Function
    End Class

    Public Class Subitem2SetNull
        Inherits Framework.Data.DataRowSetNullItem

        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
        End Sub

        Overridable Sub IDSubitem1()
            F_Record.Item("IDSubitem1") = Global.System.DBNull.Value
        End Sub

        Overridable Sub Codice()
            F_Record.Item("Codice") = Global.System.DBNull.Value
        End Sub

        Overridable Sub CodiceCliente()
            F_Record.Item("CodiceCliente") = Global.System.DBNull.Value
        End Sub

        Overridable Sub Descrizione()
            F_Record.Item("Descrizione") = Global.System.DBNull.Value
        End Sub

        Overridable Sub Ordine()
            F_Record.Item("Ordine") = Global.System.DBNull.Value
        End Sub

        Overridable Sub CostoPrevisto()
            F_Record.Item("CostoPrevisto") = Global.System.DBNull.Value
        End Sub

        Overridable Sub CostoImprevisto()
            F_Record.Item("CostoImprevisto") = Global.System.DBNull.Value
        End Sub

        Overridable Sub NoteImprevisto()
            F_Record.Item("NoteImprevisto") = Global.System.DBNull.Value
        End Sub

        Overridable Sub OrdiniEsauriti()
            F_Record.Item("OrdiniEsauriti") = Global.System.DBNull.Value
        End Sub

        Overridable Sub NonOrdinato()
            F_Record.Item("NonOrdinato") = Global.System.DBNull.Value
        End Sub

        Overridable Sub KCalcoloOreStandard()
            F_Record.Item("KCalcoloOreStandard") = Global.System.DBNull.Value
        End Sub

        Overridable Sub ModCalcoloOreStandard()
            F_Record.Item("ModCalcoloOreStandard") = Global.System.DBNull.Value
        End Sub

        Overridable Sub CUModCalcoloOreStandard()
            F_Record.Item("CUModCalcoloOreStandard") = Global.System.DBNull.Value
        End Sub

        Overridable Sub IDTipoAttività()
            F_Record.Item("IDTipoAttività") = Global.System.DBNull.Value
        End Sub

        Overridable Sub DataInizio()
            F_Record.Item("DataInizio") = Global.System.DBNull.Value
        End Sub

        Overridable Sub DataFine()
            F_Record.Item("DataFine") = Global.System.DBNull.Value
        End Sub

        Overridable Sub ColoreBarreR()
            F_Record.Item("ColoreBarreR") = Global.System.DBNull.Value
        End Sub

        Overridable Sub ColoreBarreG()
            F_Record.Item("ColoreBarreG") = Global.System.DBNull.Value
        End Sub

        Overridable Sub ColoreBarreB()
            F_Record.Item("ColoreBarreB") = Global.System.DBNull.Value
        End Sub

        Overridable Sub Notes()
            F_Record.Item("Notes") = Global.System.DBNull.Value
        End Sub

        Overridable Sub Durata()
            F_Record.Item("Durata") = Global.System.DBNull.Value
        End Sub

        Overridable Sub PercentualeUtileLordo()
            F_Record.Item("PercentualeUtileLordo") = Global.System.DBNull.Value
        End Sub

        Overridable Sub PercentualeCostiIndiretti()
            F_Record.Item("PercentualeCostiIndiretti") = Global.System.DBNull.Value
        End Sub

        Overridable Sub Ordinato()
            F_Record.Item("Ordinato") = Global.System.DBNull.Value
        End Sub

        Overridable Sub Variante()
            F_Record.Item("Variante") = Global.System.DBNull.Value
        End Sub

        Overridable Sub Scorporo()
            F_Record.Item("Scorporo") = Global.System.DBNull.Value
        End Sub

        Overridable Sub CodiceItem()
            F_Record.Item("CodiceItem") = Global.System.DBNull.Value
        End Sub

        Overridable Sub CodiceSubitem1()
            F_Record.Item("CodiceSubitem1") = Global.System.DBNull.Value
        End Sub
    End Class

    Public Class Subitem2TypedRowItems
        Inherits Framework.Data.clsDataRowTypedItems

        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
        End Sub

        Overridable Property IDSubitem2() As Integer
            Get
                IDSubitem2 = CInt(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.IDSubitem2, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.IDSubitem2) = Value
            End Set
        End Property

        Overridable Property IDSubitem1() As Integer
            Get
                IDSubitem1 = CInt(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.IDSubitem1, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.IDSubitem1) = Value
            End Set
        End Property

        Overridable Property Codice() As String
            Get
                Codice = CStr(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.Codice, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.Codice) = Value
            End Set
        End Property

        Overridable Property CodiceCliente() As String
            Get
                CodiceCliente = CStr(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.CodiceCliente, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.CodiceCliente) = Value
            End Set
        End Property

        Overridable Property Descrizione() As String
            Get
                Descrizione = CStr(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.Descrizione, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.Descrizione) = Value
            End Set
        End Property

        Overridable Property Ordine() As Integer
            Get
                Ordine = CInt(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.Ordine, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.Ordine) = Value
            End Set
        End Property

        Overridable Property CostoPrevisto() As Double
            Get
                CostoPrevisto = CDbl(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.CostoPrevisto, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.CostoPrevisto) = Value
            End Set
        End Property

        Overridable Property CostoImprevisto() As Double
            Get
                CostoImprevisto = CDbl(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.CostoImprevisto, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.CostoImprevisto) = Value
            End Set
        End Property

        Overridable Property NoteImprevisto() As String
            Get
                NoteImprevisto = CStr(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.NoteImprevisto, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.NoteImprevisto) = Value
            End Set
        End Property

        Overridable Property OrdiniEsauriti() As Boolean
            Get
                OrdiniEsauriti = CBool(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.OrdiniEsauriti, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As Boolean)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.OrdiniEsauriti) = Value
            End Set
        End Property

        Overridable Property NonOrdinato() As Double
            Get
                NonOrdinato = CDbl(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.NonOrdinato, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.NonOrdinato) = Value
            End Set
        End Property

        Overridable Property KCalcoloOreStandard() As Double
            Get
                KCalcoloOreStandard = CDbl(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.KCalcoloOreStandard, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.KCalcoloOreStandard) = Value
            End Set
        End Property

        Overridable Property ModCalcoloOreStandard() As Double
            Get
                ModCalcoloOreStandard = CDbl(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.ModCalcoloOreStandard, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.ModCalcoloOreStandard) = Value
            End Set
        End Property

        Overridable Property CUModCalcoloOreStandard() As Double
            Get
                CUModCalcoloOreStandard = CDbl(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.CUModCalcoloOreStandard, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.CUModCalcoloOreStandard) = Value
            End Set
        End Property

        Overridable Property IDTipoAttività() As Integer
            Get
                IDTipoAttività = CInt(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.IDTipoAttività, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.IDTipoAttività) = Value
            End Set
        End Property

        Overridable Property DataInizio() As Date
            Get
                DataInizio = CDate(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.DataInizio, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As Date)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.DataInizio) = Value
            End Set
        End Property

        Overridable Property DataFine() As Date
            Get
                DataFine = CDate(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.DataFine, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As Date)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.DataFine) = Value
            End Set
        End Property

        Overridable Property ColoreBarreR() As Byte
            Get
                ColoreBarreR = CByte(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.ColoreBarreR, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As Byte)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.ColoreBarreR) = Value
            End Set
        End Property

        Overridable Property ColoreBarreG() As Byte
            Get
                ColoreBarreG = CByte(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.ColoreBarreG, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As Byte)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.ColoreBarreG) = Value
            End Set
        End Property

        Overridable Property ColoreBarreB() As Byte
            Get
                ColoreBarreB = CByte(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.ColoreBarreB, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As Byte)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.ColoreBarreB) = Value
            End Set
        End Property

        Overridable Property Notes() As String
            Get
                Notes = CStr(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.Notes, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.Notes) = Value
            End Set
        End Property

        Overridable Property Durata() As Integer
            Get
                Durata = CInt(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.Durata, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As Integer)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.Durata) = Value
            End Set
        End Property

        Overridable Property PercentualeUtileLordo() As Double
            Get
                PercentualeUtileLordo = CDbl(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.PercentualeUtileLordo, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.PercentualeUtileLordo) = Value
            End Set
        End Property

        Overridable Property PercentualeCostiIndiretti() As Double
            Get
                PercentualeCostiIndiretti = CDbl(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.PercentualeCostiIndiretti, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.PercentualeCostiIndiretti) = Value
            End Set
        End Property

        Overridable Property Ordinato() As Double
            Get
                Ordinato = CDbl(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.Ordinato, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.Ordinato) = Value
            End Set
        End Property

        Overridable Property Variante() As Double
            Get
                Variante = CDbl(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.Variante, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.Variante) = Value
            End Set
        End Property

        Overridable Property Scorporo() As Double
            Get
                Scorporo = CDbl(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.Scorporo, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As Double)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.Scorporo) = Value
            End Set
        End Property

        Overridable Property CodiceItem() As String
            Get
                CodiceItem = CStr(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.CodiceItem, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.CodiceItem) = Value
            End Set
        End Property

        Overridable Property CodiceSubitem1() As String
            Get
                CodiceSubitem1 = CStr(RestituisciValoreCampo(CType(CType(F_Record.Table, Subitem2Table).TypedColumns.CodiceSubitem1, Global.System.Data.DataColumn), Nothing))
            End Get
            Set(ByVal Value As String)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.CodiceSubitem1) = Value
            End Set
        End Property

    End Class

    Public Class Subitem2NoTypedRowItems
        Inherits Framework.Data.clsDataRowItems

        Friend Sub New(ByVal dtrwRecord As System.Data.DataRow)
            MyBase.New(dtrwRecord)
        End Sub

        Friend Sub New()
        End Sub

        Overridable Property IDSubitem2() As Object
            Get
                IDSubitem2 = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.IDSubitem2)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.IDSubitem2) = Value
            End Set
        End Property

        Overridable Property IDSubitem1() As Object
            Get
                IDSubitem1 = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.IDSubitem1)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.IDSubitem1) = Value
            End Set
        End Property

        Overridable Property Codice() As Object
            Get
                Codice = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.Codice)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.Codice) = Value
            End Set
        End Property

        Overridable Property CodiceCliente() As Object
            Get
                CodiceCliente = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.CodiceCliente)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.CodiceCliente) = Value
            End Set
        End Property

        Overridable Property Descrizione() As Object
            Get
                Descrizione = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.Descrizione)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.Descrizione) = Value
            End Set
        End Property

        Overridable Property Ordine() As Object
            Get
                Ordine = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.Ordine)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.Ordine) = Value
            End Set
        End Property

        Overridable Property CostoPrevisto() As Object
            Get
                CostoPrevisto = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.CostoPrevisto)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.CostoPrevisto) = Value
            End Set
        End Property

        Overridable Property CostoImprevisto() As Object
            Get
                CostoImprevisto = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.CostoImprevisto)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.CostoImprevisto) = Value
            End Set
        End Property

        Overridable Property NoteImprevisto() As Object
            Get
                NoteImprevisto = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.NoteImprevisto)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.NoteImprevisto) = Value
            End Set
        End Property

        Overridable Property OrdiniEsauriti() As Object
            Get
                OrdiniEsauriti = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.OrdiniEsauriti)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.OrdiniEsauriti) = Value
            End Set
        End Property

        Overridable Property NonOrdinato() As Object
            Get
                NonOrdinato = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.NonOrdinato)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.NonOrdinato) = Value
            End Set
        End Property

        Overridable Property KCalcoloOreStandard() As Object
            Get
                KCalcoloOreStandard = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.KCalcoloOreStandard)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.KCalcoloOreStandard) = Value
            End Set
        End Property

        Overridable Property ModCalcoloOreStandard() As Object
            Get
                ModCalcoloOreStandard = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.ModCalcoloOreStandard)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.ModCalcoloOreStandard) = Value
            End Set
        End Property

        Overridable Property CUModCalcoloOreStandard() As Object
            Get
                CUModCalcoloOreStandard = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.CUModCalcoloOreStandard)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.CUModCalcoloOreStandard) = Value
            End Set
        End Property

        Overridable Property IDTipoAttività() As Object
            Get
                IDTipoAttività = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.IDTipoAttività)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.IDTipoAttività) = Value
            End Set
        End Property

        Overridable Property DataInizio() As Object
            Get
                DataInizio = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.DataInizio)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.DataInizio) = Value
            End Set
        End Property

        Overridable Property DataFine() As Object
            Get
                DataFine = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.DataFine)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.DataFine) = Value
            End Set
        End Property

        Overridable Property ColoreBarreR() As Object
            Get
                ColoreBarreR = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.ColoreBarreR)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.ColoreBarreR) = Value
            End Set
        End Property

        Overridable Property ColoreBarreG() As Object
            Get
                ColoreBarreG = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.ColoreBarreG)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.ColoreBarreG) = Value
            End Set
        End Property

        Overridable Property ColoreBarreB() As Object
            Get
                ColoreBarreB = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.ColoreBarreB)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.ColoreBarreB) = Value
            End Set
        End Property

        Overridable Property Notes() As Object
            Get
                Notes = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.Notes)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.Notes) = Value
            End Set
        End Property

        Overridable Property Durata() As Object
            Get
                Durata = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.Durata)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.Durata) = Value
            End Set
        End Property

        Overridable Property PercentualeUtileLordo() As Object
            Get
                PercentualeUtileLordo = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.PercentualeUtileLordo)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.PercentualeUtileLordo) = Value
            End Set
        End Property

        Overridable Property PercentualeCostiIndiretti() As Object
            Get
                PercentualeCostiIndiretti = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.PercentualeCostiIndiretti)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.PercentualeCostiIndiretti) = Value
            End Set
        End Property

        Overridable Property Ordinato() As Object
            Get
                Ordinato = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.Ordinato)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.Ordinato) = Value
            End Set
        End Property

        Overridable Property Variante() As Object
            Get
                Variante = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.Variante)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.Variante) = Value
            End Set
        End Property

        Overridable Property Scorporo() As Object
            Get
                Scorporo = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.Scorporo)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.Scorporo) = Value
            End Set
        End Property

        Overridable Property CodiceItem() As Object
            Get
                CodiceItem = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.CodiceItem)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.CodiceItem) = Value
            End Set
        End Property

        Overridable Property CodiceSubitem1() As Object
            Get
                CodiceSubitem1 = F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.CodiceSubitem1)
            End Get
            Set(ByVal Value As Object)
                F_Record.Item(CType(F_Record.Table, Subitem2Table).TypedColumns.CodiceSubitem1) = Value
            End Set
        End Property

    End Class
#End Region

End Class
