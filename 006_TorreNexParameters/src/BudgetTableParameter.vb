' Builds the request objects for loading Budget rows. An abstract base over DataTableParameter
' sits above concrete subclasses keyed by the budget's own id, a project id, a Subitem1 id, a
' Subitem2 id, or nothing. A keyed subclass gets its single Integer key through a Friend
' constructor and exposes it through an overridable read-write property backed by a private field.
' Several subclasses hold just one Integer, so the concrete type, not the data, says which column
' the key refers to. Keys are stored without range checks.
Imports Framework.Parameters

' -----------------------------------------------------------------------------
' Table Class Parameter 
' -----------------------------------------------------------------------------
Public MustInherit Class BudgetTableBaseParameter
    Inherits DataTableParameter

    ''' <summary>
    ''' Friend limits construction, and therefore derivation, to this assembly; the body only
    ''' forwards to DataTableParameter.
    ''' </summary>
    Friend Sub New()
        MyBase.New()
    End Sub

End Class

''' <summary>
''' Request for a single Budget row identified by its own id.
''' </summary>
Public Class BudgetLoadByIdBudgetTableParameter
    Inherits BudgetTableBaseParameter

#Region " Constructor "

    'PARAMETERS

    Friend Sub New(ByVal intIDBudget As Integer)
        MyBase.New()
        ' Key stored after the base constructor has run; there is no range check, so a negative id
        ' passes through unchanged.
        _intIDBudget = intIDBudget
    End Sub

#End Region

#Region " Parameters "
    Private _intIDBudget As Integer
    Public Overridable Property intIDBudget() As Integer
        Get
            Return _intIDBudget
        End Get
        Set(ByVal Value As Integer)
            _intIDBudget = Value
        End Set
    End Property
#End Region

End Class

''' <summary>
''' Carries no key; its type alone marks a Budget load without a filter.
''' </summary>
Public Class BudgetLoadTableParameter
    Inherits BudgetTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Budget
    ' ******************************************************************************

#Region " Constructor "
    Friend Sub New()
        MyBase.New()
    End Sub
#End Region

End Class

Public Class BudgetLoadByIDProgettoTableParameter
    Inherits BudgetTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Budget by intIDProgetto
    ' ******************************************************************************

#Region " Constructor "
    ''' <summary>
    ''' Project-keyed request: constructing with 12 gives intIDProgetto = 12, which stays until the
    ''' overridable setter replaces it.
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

Public Class BudgetLoadByIDSubitem1TableParameter
    Inherits BudgetTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Budget by intIDSubitem1
    ' ******************************************************************************

#Region " Constructor "
    ''' <summary>
    ''' The Subitem1 and Subitem2 variants differ only in type and property name, so the class
    ''' chosen is what decides which id the request carries.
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

Public Class BudgetLoadByIDSubitem2TableParameter
    Inherits BudgetTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Budget by intIDSubitem2
    ' ******************************************************************************

#Region " Constructor "
    ''' <summary>
    ''' Stores the Subitem2 id as given; as with the other keys, the public setter can replace it
    ''' later.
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
