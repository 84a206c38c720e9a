' Builds the request objects for loading Finanziario data. An abstract base over
' DataTableParameter sits above concrete subclasses keyed by the row's own id, an order id, a
' project id, a Subitem1 id, a Subitem2 id, or nothing. A keyed subclass takes one Integer in a
' Friend constructor, stores it in a private field and exposes it through an overridable
' read-write property, so the key may change after construction. Several subclasses carry one
' Integer each, so the concrete type is what states which column the key belongs to. No key is
' range-checked.
Imports Framework.Parameters

' -----------------------------------------------------------------------------
' Table Class Parameter 
' -----------------------------------------------------------------------------
Public MustInherit Class FinanziarioTableBaseParameter
    Inherits DataTableParameter

    ''' <summary>
    ''' Friend keeps construction, and so any subclass, inside this assembly; the body only forwards
    ''' to DataTableParameter.
    ''' </summary>
    Friend Sub New()
        MyBase.New()
    End Sub

End Class

''' <summary>
''' Request for a single Finanziario row by its own id.
''' </summary>
Public Class FinanziarioLoadByIdFinanziarioTableParameter
    Inherits FinanziarioTableBaseParameter

#Region " Constructor "

    'PARAMETERS

    Friend Sub New(ByVal intIDFinanziario As Integer)
        MyBase.New()
        ' Id stored after the base constructor has run; negative or zero values are kept
        ' unchanged.
        _intIDFinanziario = intIDFinanziario
    End Sub

#End Region

#Region " Parameters "
    Private _intIDFinanziario As Integer
    Public Overridable Property intIDFinanziario() As Integer
        Get
            Return _intIDFinanziario
        End Get
        Set(ByVal Value As Integer)
            _intIDFinanziario = Value
        End Set
    End Property
#End Region

End Class

''' <summary>
''' Keyless request: with no fields of its own, the type alone distinguishes it.
''' </summary>
Public Class FinanziarioLoadTableParameter
    Inherits FinanziarioTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Finanziario
    ' ******************************************************************************

#Region " Constructor "
    Friend Sub New()
        MyBase.New()
    End Sub
#End Region

End Class

Public Class FinanziarioLoadByIDOrdineTableParameter
    Inherits FinanziarioTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Finanziario by intIDOrdine
    ' ******************************************************************************

#Region " Constructor "
    ''' <summary>
    ''' Order id copied unchanged; New FinanziarioLoadByIDOrdineTableParameter(42) carries
    ''' intIDOrdine = 42.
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

Public Class FinanziarioLoadByIDProgettoTableParameter
    Inherits FinanziarioTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Finanziario by intIDProgetto
    ' ******************************************************************************

#Region " Constructor "
    ''' <summary>
    ''' Project-keyed request; it has the same single-Integer layout as the order-keyed class, so
    ''' only the type separates them.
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

Public Class FinanziarioLoadByIDSubitem1TableParameter
    Inherits FinanziarioTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Finanziario by intIDSubitem1
    ' ******************************************************************************

#Region " Constructor "
    ''' <summary>
    ''' Subitem1 id stored as given; the overridable setter can replace it later.
    ''' </summary>
    Friend Sub New(ByVal intIDSubitem1 As Integer)
        MyBase.New()
        _intIDSubitem1 = intIDSubitem1
    End Sub
#End Region

#Region " Parameters "
    Private _intIDSubitem1 As Integer
    Public Overridable Property intIDSubitem1() As Integer
        Get
            Return _intIDSubitem1
        End Get
        Set(ByVal Value As Integer)
            _intIDSubitem1 = Value
        End Set
    End Property
#End Region

End Class

Public Class FinanziarioLoadByIDSubitem2TableParameter
    Inherits FinanziarioTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Finanziario by intIDSubitem2
    ' ******************************************************************************

#Region " Constructor "
    ''' <summary>
    ''' Subitem2 id stored as given; apart from the name, the class matches the Subitem1 variant
    ''' above.
    ''' </summary>
    Friend Sub New(ByVal intIDSubitem2 As Integer)
        MyBase.New()
        _intIDSubitem2 = intIDSubitem2
    End Sub
#End Region

#Region " Parameters "
    Private _intIDSubitem2 As Integer
    Public Overridable Property intIDSubitem2() As Integer
        Get
            Return _intIDSubitem2
        End Get
        Set(ByVal Value As Integer)
            _intIDSubitem2 = Value
        End Set
    End Property
#End Region

End Class
