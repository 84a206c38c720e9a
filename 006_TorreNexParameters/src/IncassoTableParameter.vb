' Builds the request objects for loading Incasso data. An abstract base over DataTableParameter
' sits above subclasses keyed by the row's own id, by a project id, or by a project id together
' with a date, plus one keyless subclass. Keys arrive through Friend constructors and are kept in
' private fields behind overridable read-write properties. Nothing is validated, so any Integer id
' and any Date value are stored as given.
Imports Framework.Parameters

' -----------------------------------------------------------------------------
' Table Class Parameter 
' -----------------------------------------------------------------------------
Public MustInherit Class IncassoTableBaseParameter
    Inherits DataTableParameter

    ''' <summary>
    ''' Friend limits construction and subclassing to this assembly; only the DataTableParameter
    ''' constructor is called.
    ''' </summary>
    Friend Sub New()
        MyBase.New()
    End Sub

End Class

''' <summary>
''' Request for one Incasso row by its own id.
''' </summary>
Public Class IncassoLoadByIdIncassoTableParameter
    Inherits IncassoTableBaseParameter

#Region " Constructor "

    'PARAMETERS

    Friend Sub New(ByVal intIDIncasso As Integer)
        MyBase.New()
        ' Id stored after the base constructor; no range check is made.
        _intIDIncasso = intIDIncasso
    End Sub

#End Region

#Region " Parameters "
    Private _intIDIncasso As Integer
    Public Overridable Property intIDIncasso() As Integer
        Get
            Return _intIDIncasso
        End Get
        Set(ByVal Value As Integer)
            _intIDIncasso = Value
        End Set
    End Property
#End Region

End Class

''' <summary>
''' Carries no key; only its type sets it apart.
''' </summary>
Public Class IncassoLoadTableParameter
    Inherits IncassoTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Incasso
    ' ******************************************************************************

#Region " Constructor "
    Friend Sub New()
        MyBase.New()
    End Sub
#End Region

End Class

Public Class IncassoLoadByIDProgettoTableParameter
    Inherits IncassoTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Incasso by intIDProgetto
    ' ******************************************************************************

#Region " Constructor "
    ''' <summary>
    ''' Project id stored unchanged, e.g. 12 gives intIDProgetto = 12.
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

''' <summary>
''' Unlike the project-only variant, this request carries two values, the project id and a date.
''' </summary>
Public Class IncassoLoadByIDProgettoAndDataTableParameter
    Inherits IncassoTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Incasso by intIDProgetto
    ' ******************************************************************************

#Region " Constructor "
    ''' <summary>
    ''' Both arguments are stored unchanged, so any time-of-day part of dttmData is kept along with
    ''' the date.
    ''' </summary>
    Friend Sub New(ByVal intIDProgetto As Integer, ByVal dttmData As Date)
        MyBase.New()
        _intIDProgetto = intIDProgetto
        _dttmData = dttmData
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
    ''' <summary>
    ''' Date is the VB alias of System.DateTime, so this field holds a time as well; its type
    ''' default, DateTime.MinValue, never survives because the constructor overwrites it.
    ''' </summary>
    Private _dttmData As Date
    Public Overridable Property dttmData() As Date
        Get
            Return _dttmData
        End Get
        Set(ByVal Value As Date)
            _dttmData = Value
        End Set
    End Property
#End Region

End Class
