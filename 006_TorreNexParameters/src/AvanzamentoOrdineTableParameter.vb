' Builds the request objects that say which AvanzamentoOrdine rows to load. An abstract base
' derives from DataTableParameter, and concrete subclasses are keyed by the row's own id, an order
' id, a project id, a macro-order id, or nothing. A keyed subclass receives its key in a Friend
' constructor, keeps it in a private field and exposes it through an overridable read-write
' property, so the key can be replaced after construction. Keys are not validated, so 0 or
' negative ids are stored as given. The instances share no state, and the keyless subclass differs
' from the others only by its type.
Imports Framework.Parameters

' -----------------------------------------------------------------------------
' Table Class Parameter 
' -----------------------------------------------------------------------------
Public MustInherit Class AvanzamentoOrdineTableBaseParameter
    Inherits DataTableParameter

    ''' <summary>
    ''' Being Friend, this constructor can be called only from this assembly, so no subclass can be
    ''' declared outside it; the body just forwards to the parameterless DataTableParameter
    ''' constructor.
    ''' </summary>
    Friend Sub New()
        MyBase.New()
    End Sub

End Class

''' <summary>
''' Keyed by the AvanzamentoOrdine row's own id, which is the only value the instance adds to what
''' DataTableParameter holds.
''' </summary>
Public Class AvanzamentoOrdineLoadByIdAvanzamentoOrdineTableParameter
    Inherits AvanzamentoOrdineTableBaseParameter

#Region " Constructor "

    'PARAMETERS

    Friend Sub New(ByVal intIDAvanzamentoOrdine As Integer)
        ' VB requires the MyBase.New call to come first, so the inherited DataTableParameter state
        ' exists before the key is stored.
        MyBase.New()
        _intIDAvanzamentoOrdine = intIDAvanzamentoOrdine
    End Sub

#End Region

#Region " Parameters "
    Private _intIDAvanzamentoOrdine As Integer
    ''' <summary>
    ''' Overridable lets a subclass intercept reads and writes of the id. The setter lets one
    ''' instance be pointed at another row: constructing with 3 and then setting 7 leaves the
    ''' request carrying 7.
    ''' </summary>
    Public Overridable Property intIDAvanzamentoOrdine() As Integer
        Get
            Return _intIDAvanzamentoOrdine
        End Get
        Set(ByVal Value As Integer)
            _intIDAvanzamentoOrdine = Value
        End Set
    End Property
#End Region

End Class

''' <summary>
''' Holds no filter value, so an instance of this type identifies an AvanzamentoOrdine load that has
''' no key at all.
''' </summary>
Public Class AvanzamentoOrdineLoadTableParameter
    Inherits AvanzamentoOrdineTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for AvanzamentoOrdine
    ' ******************************************************************************

#Region " Constructor "
    Friend Sub New()
        MyBase.New()
    End Sub
#End Region

End Class

Public Class AvanzamentoOrdineLoadByIDOrdineTableParameter
    Inherits AvanzamentoOrdineTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for AvanzamentoOrdine by intIDOrdine
    ' ******************************************************************************

#Region " Constructor "
    ''' <summary>
    ''' The order id is copied into the field unchanged: New
    ''' AvanzamentoOrdineLoadByIDOrdineTableParameter(42) leaves intIDOrdine at 42 until the setter
    ''' changes it.
    ''' </summary>
    Friend Sub New(ByVal intIDOrdine As Integer)
        MyBase.New()
        _intIDOrdine = intIDOrdine
    End Sub
#End Region

#Region " Parameters "
    Private _intIDOrdine As Integer
    Public Overridable Property intIDOrdine() As Integer
        Get
            Return _intIDOrdine
        End Get
        Set(ByVal Value As Integer)
            _intIDOrdine = Value
        End Set
    End Property
#End Region

End Class

Public Class AvanzamentoOrdineLoadByIDProgettoTableParameter
    Inherits AvanzamentoOrdineTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for AvanzamentoOrdine by intIDProgetto
    ' ******************************************************************************

#Region " Constructor "
    ''' <summary>
    ''' Same shape as the order-keyed class, but the stored Integer is a project id; both hold a
    ''' single Integer, so only the type tells the two requests apart.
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

Public Class AvanzamentoOrdineLoadByIDMacroOrdineTableParameter
    Inherits AvanzamentoOrdineTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for AvanzamentoOrdine by IDMacroOrdine
    ' ******************************************************************************

#Region " Constructor "
    ''' <summary>
    ''' Stores the macro-order id unchecked; a value of 0 is kept like any other id.
    ''' </summary>
    Friend Sub New(ByVal intIDMacroOrdine As Integer)
        MyBase.New()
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
