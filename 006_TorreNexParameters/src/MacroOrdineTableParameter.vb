' Builds the request objects for loading MacroOrdine data. An abstract base over
' DataTableParameter sits above subclasses keyed by the macro-order's own id, a project id, a
' certificate id, or a supplier string together with a project id, plus one keyless subclass. Keys
' are set in Friend constructors and exposed through overridable read-write properties over
' private fields. No key is checked: ids may be 0 or negative and the supplier string may be
' Nothing.
Imports Framework.Parameters

' -----------------------------------------------------------------------------
' Table Class Parameter 
' -----------------------------------------------------------------------------
Public MustInherit Class MacroOrdineTableBaseParameter
    Inherits DataTableParameter

    ''' <summary>
    ''' Friend restricts construction and derivation to this assembly; the body only forwards to
    ''' DataTableParameter.
    ''' </summary>
    Friend Sub New()
        MyBase.New()
    End Sub

End Class

''' <summary>
''' Request for a single MacroOrdine row by its own id.
''' </summary>
Public Class MacroOrdineLoadByIdMacroOrdineTableParameter
    Inherits MacroOrdineTableBaseParameter

#Region " Constructor "
    'PARAMETERS
    Friend Sub New(ByVal intIDMacroOrdine As Integer)
        ' With no explicit MyBase.New call, VB runs the parameterless base constructor implicitly
        ' before this assignment, so the order matches the sibling constructors.
        _intIDMacroOrdine = intIDMacroOrdine
    End Sub

#End Region

#Region " Parameters "
    Private _intIDMacroOrdine As Integer
    Public Overridable Property intIDMacroOrdine() As Integer
        Get
            Return _intIDMacroOrdine
        End Get
        Set(ByVal Value As Integer)
            _intIDMacroOrdine = Value
        End Set
    End Property
#End Region

End Class

''' <summary>
''' No key is held; the type alone marks this request.
''' </summary>
Public Class MacroOrdineLoadTableParameter
    Inherits MacroOrdineTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for MacroOrdine
    ' ******************************************************************************

#Region " Constructor "
    Friend Sub New()
        MyBase.New()
    End Sub
#End Region

End Class

Public Class MacroOrdineLoadByIDProgettoTableParameter
    Inherits MacroOrdineTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for MacroOrdine by intIDProgetto
    ' ******************************************************************************

#Region " Constructor "
    ''' <summary>
    ''' Project id stored unchanged, e.g. 4 gives intIDProgetto = 4.
    ''' </summary>
    Friend Sub New(ByVal intIDProgetto As Integer)
        MyBase.New()
        _intIDProgetto = intIDProgetto
    End Sub
#End Region

#Region " Parameters "
    Private _intIDProgetto As Integer
    Public Overridable Property intIDProgetto() As Integer
        Get
            Return _intIDProgetto
        End Get
        Set(ByVal Value As Integer)
            _intIDProgetto = Value
        End Set
    End Property
#End Region

End Class

Public Class MacroOrdineLoadByIDCertificatoTableParameter
    Inherits MacroOrdineTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for MacroOrdine by IDCertificato
    ' ******************************************************************************

#Region " Constructor "
    ''' <summary>
    ''' Certificate id stored as given; a value of 0 is kept like any other.
    ''' </summary>
    Friend Sub New(ByVal intIDCertificato As Integer)
        MyBase.New()
        _intIDCertificato = intIDCertificato
    End Sub
#End Region

#Region " Parameters "
    Private _intIDCertificato As Integer
    Public Overridable Property intIDCertificato() As Integer
        Get
            Return _intIDCertificato
        End Get
        Set(ByVal Value As Integer)
            _intIDCertificato = Value
        End Set
    End Property
#End Region

End Class

''' <summary>
''' The only subclass here that combines two filter values, a supplier string and a project id.
''' </summary>
Public Class MacroOrdineLoadByFornitoreAndIDProgettoTableParameter
    Inherits MacroOrdineTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for MacroOrdine by intIDProgetto and strFornitore
    ' ******************************************************************************

#Region " Constructor "
    ''' <summary>
    ''' Argument order is string first, then Integer; both values are stored as passed, with no
    ''' trimming or null check on strFornitore.
    ''' </summary>
    Friend Sub New(ByVal strFornitore As String, ByVal intIDProgetto As Integer)
        MyBase.New()
        _strFornitore = strFornitore
        _intIDProgetto = intIDProgetto
    End Sub
#End Region

#Region " Parameters "
    ''' <summary>
    ''' String reference kept as given, so Nothing is held just like any other value until the
    ''' setter changes it.
    ''' </summary>
    Private _strFornitore As String
    Public Overridable Property strFornitore() As String
        Get
            Return _strFornitore
        End Get
        Set(ByVal Value As String)
            _strFornitore = Value
        End Set
    End Property
    Private _intIDProgetto As Integer
    Public Overridable Property intIDProgetto() As Integer
        Get
            Return _intIDProgetto
        End Get
        Set(ByVal Value As Integer)
            _intIDProgetto = Value
        End Set
    End Property
#End Region

End Class
