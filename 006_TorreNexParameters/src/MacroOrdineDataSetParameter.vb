''' <summary>
''' Defines the five table slots an order dataset parameter must answer: MacroOrdine, Progetto,
''' Ordine, Certificato and AvanzamentoOrdine. Five concrete classes fill them. Each class stores
''' its keys from the constructor, and each slot getter builds a new table parameter from the
''' current property values on every read, or returns Nothing for a slot it leaves empty. The
''' variants differ by key: an IDProgetto, an IDProgetto with a Fornitore string, an IDMacroOrdine,
''' no key at all, or an IDProgetto used only for the project row. ToString lists the keys one per
''' line.
''' </summary>
Public MustInherit Class OrdineDataSetBaseParameter
    Inherits Framework.Parameters.DataSetParameter

    ''' <summary>
    ''' Every concrete class must override all five slots, even when most of them return Nothing.
    ''' </summary>
    Public MustOverride ReadOnly Property MacroOrdine() As MacroOrdineTableBaseParameter
    Public MustOverride ReadOnly Property Progetto() As ProgettoTableBaseParameter
    Public MustOverride ReadOnly Property Ordine() As OrdineTableBaseParameter
    Public MustOverride ReadOnly Property Certificato() As CertificatoTableBaseParameter
    Public MustOverride ReadOnly Property AvanzamentoOrdine() As AvanzamentoOrdineTableBaseParameter

End Class
''' <summary>
''' Loads the macro-orders, their order lines and the project row for one project. Certificato
''' and AvanzamentoOrdine return Nothing.
''' </summary>
Public Class OrdineLoadByIDProgettoDatasetParameter
    Inherits OrdineDataSetBaseParameter

    ''' <summary>
    ''' Key shared by the MacroOrdine, Progetto and Ordine slots of this class, so all three tables
    ''' come from the same project.
    ''' </summary>
    Dim _IDProgetto As Int32

    Public Sub New(ByVal IDProgetto As Int32)
        _IDProgetto = IDProgetto

    End Sub

    ''' <summary>
    ''' Writable after construction; each later slot read uses the new value.
    ''' </summary>
    Public Overridable Property IDProgetto() As Int32
        Get
            Return _IDProgetto
        End Get
        Set(ByVal Value As Int32)
            _IDProgetto = Value
        End Set
    End Property

    Public Overrides ReadOnly Property MacroOrdine() As MacroOrdineTableBaseParameter
        Get
            Return New MacroOrdineLoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property Progetto() As ProgettoTableBaseParameter
        Get
            Return New ProgettoLoadByIdProgettoTableParameter(IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property Ordine() As OrdineTableBaseParameter
        Get
            Return New OrdineLoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property Certificato() As CertificatoTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property AvanzamentoOrdine() As AvanzamentoOrdineTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder

        sb.Append("IDProgetto").Append(": ").Append(IDProgetto).Append(vbCrLf)

        Return sb.ToString

    End Function

End Class

''' <summary>
''' Narrows the project load to one Fornitore: MacroOrdine and Ordine are filtered by both keys,
''' while the Progetto row is still loaded by IDProgetto alone.
''' </summary>
Public Class OrdineLoadByFornitoreAndIDProgettoDatasetParameter
    Inherits OrdineDataSetBaseParameter

    Dim _IDProgetto As Int32
    ''' <summary>
    ''' Stored as passed, with no check; Nothing or an empty string is handed unchanged to both
    ''' table parameters.
    ''' </summary>
    Dim _Fornitore As String

    ''' <summary>
    ''' The argument order here is (IDProgetto, Fornitore), but the table parameters below take
    ''' (Fornitore, IDProgetto); keep the two orders apart when editing.
    ''' </summary>
    Public Sub New(ByVal IDProgetto As Int32, ByVal Fornitore As String)
        _IDProgetto = IDProgetto
        _Fornitore = Fornitore

    End Sub

    Public Overridable Property IDProgetto() As Int32
        Get
            Return _IDProgetto
        End Get
        Set(ByVal Value As Int32)
            _IDProgetto = Value
        End Set
    End Property

    Public Overridable Property Fornitore() As String
        Get
            Return _Fornitore
        End Get
        Set(ByVal Value As String)
            _Fornitore = Value
        End Set
    End Property

    Public Overrides ReadOnly Property MacroOrdine() As MacroOrdineTableBaseParameter
        Get
            ' Arguments are swapped relative to this class's constructor, which matches the table
            ' parameter's own order of Fornitore first.
            Return New MacroOrdineLoadByFornitoreAndIDProgettoTableParameter(Fornitore, IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property Progetto() As ProgettoTableBaseParameter
        Get
            Return New ProgettoLoadByIdProgettoTableParameter(IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property Ordine() As OrdineTableBaseParameter
        Get
            ' Uses the same two keys and order as MacroOrdine, so the order rows and their macro
            ' orders are filtered identically.
            Return New OrdineLoadByFornitoreAndIDProgettoTableParameter(Fornitore, IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property Certificato() As CertificatoTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property AvanzamentoOrdine() As AvanzamentoOrdineTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder

        sb.Append("IDProgetto").Append(": ").Append(IDProgetto).Append(vbCrLf)
        ' StringBuilder.Append with a Nothing string appends nothing, so a missing Fornitore
        ' prints as "Fornitore: " followed by CRLF.
        sb.Append("Fornitore").Append(": ").Append(Fornitore).Append(vbCrLf)

        Return sb.ToString

    End Function

End Class

''' <summary>
''' Keyed by a single IDMacroOrdine; unlike the project-keyed classes, it fills all five slots, and
''' it is the only class here that fills Certificato and AvanzamentoOrdine.
''' </summary>
Public Class OrdineLoadByIdMacroOrdineDatasetParameter
    Inherits OrdineDataSetBaseParameter

    Dim _IDMacroOrdine As Int32

    Public Sub New(ByVal IDMacroOrdine As Int32)
        _IDMacroOrdine = IDMacroOrdine

    End Sub

    Public Overridable Property IDMacroOrdine() As Int32
        Get
            Return _IDMacroOrdine
        End Get
        Set(ByVal Value As Int32)
            _IDMacroOrdine = Value
        End Set
    End Property

    Public Overrides ReadOnly Property MacroOrdine() As MacroOrdineTableBaseParameter
        Get
            Return New MacroOrdineLoadByIdMacroOrdineTableParameter(IDMacroOrdine)
        End Get
    End Property

    Public Overrides ReadOnly Property Progetto() As ProgettoTableBaseParameter
        Get
            ' The project row is found from the macro order id rather than a project id, because
            ' this class holds no project key.
            Return New ProgettoLoadByIDMacroOrdineTableParameter(IDMacroOrdine)
        End Get
    End Property

    Public Overrides ReadOnly Property Ordine() As OrdineTableBaseParameter
        Get
            Return New OrdineLoadByIDMacroOrdineTableParameter(IDMacroOrdine)
        End Get
    End Property

    Public Overrides ReadOnly Property Certificato() As CertificatoTableBaseParameter
        Get
            ' Certificato and AvanzamentoOrdine are filled only in this class; every other class
            ' in this file returns Nothing for both.
            Return New CertificatoLoadByIDMacroOrdineTableParameter(IDMacroOrdine)
        End Get
    End Property

    Public Overrides ReadOnly Property AvanzamentoOrdine() As AvanzamentoOrdineTableBaseParameter
        Get
            Return New AvanzamentoOrdineLoadByIDMacroOrdineTableParameter(IDMacroOrdine)
        End Get
    End Property

    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder

        sb.Append("IDMacroOrdine").Append(": ").Append(IDMacroOrdine).Append(vbCrLf)

        Return sb.ToString

    End Function

End Class

''' <summary>
''' No key at all: MacroOrdine and Progetto get unfiltered load parameters, and the remaining three
''' slots return Nothing.
''' </summary>
Public Class OrdineLoadDatasetParameter
    Inherits OrdineDataSetBaseParameter


    ''' <summary>
    ''' The empty constructor keeps this class constructible without arguments; there is no field to
    ''' set.
    ''' </summary>
    Public Sub New()

    End Sub


    Public Overrides ReadOnly Property MacroOrdine() As MacroOrdineTableBaseParameter
        Get
            Return New MacroOrdineLoadTableParameter()
        End Get
    End Property

    Public Overrides ReadOnly Property Progetto() As ProgettoTableBaseParameter
        Get
            Return New ProgettoLoadTableParameter()
        End Get
    End Property

    Public Overrides ReadOnly Property Ordine() As OrdineTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Certificato() As CertificatoTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property AvanzamentoOrdine() As AvanzamentoOrdineTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder

        ' Nothing is appended, so ToString returns an empty string, which matches the absence of
        ' keys.
        Return sb.ToString

    End Function

End Class

''' <summary>
''' Fills only the Progetto slot. MacroOrdine and Ordine are Nothing even though IDProgetto is
''' available, so just the project row is loaded.
''' </summary>
Public Class OrdineLoadNuovoDatasetParameter
    Inherits OrdineDataSetBaseParameter

    Dim _IDProgetto As Int32

    Public Sub New(ByVal IDProgetto As Int32)
        _IDProgetto = IDProgetto

    End Sub

    Public Overridable Property IDProgetto() As Int32
        Get
            Return _IDProgetto
        End Get
        Set(ByVal Value As Int32)
            _IDProgetto = Value
        End Set
    End Property

    Public Overrides ReadOnly Property MacroOrdine() As MacroOrdineTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Progetto() As ProgettoTableBaseParameter
        Get
            ' This is the same table parameter that the other project-keyed classes use, so the
            ' project row is found the same way.
            Return New ProgettoLoadByIdProgettoTableParameter(IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property Ordine() As OrdineTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Certificato() As CertificatoTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property AvanzamentoOrdine() As AvanzamentoOrdineTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder

        sb.Append("IDProgetto").Append(": ").Append(IDProgetto).Append(vbCrLf)

        Return sb.ToString

    End Function

End Class
