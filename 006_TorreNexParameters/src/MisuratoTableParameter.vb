' Builds the request objects for loading Misurato data. An abstract base over DataTableParameter
' sits above subclasses keyed by the row's own id, a project id, a certificate id, an order id, an
' order id plus a date, or a macro-order id, and one keyless subclass. A key arrives through a
' Friend constructor, is held in a private field and is exposed by an overridable read-write
' property, so it can change after construction. Ids are not range-checked and the date is stored
' unchanged. Several subclasses hold a single Integer, so the type chosen is what says which
' column the key belongs to.
Imports Framework.Parameters

' -----------------------------------------------------------------------------
' Table Class Parameter 
' -----------------------------------------------------------------------------
Public MustInherit Class MisuratoTableBaseParameter
    Inherits DataTableParameter

    ''' <summary>
    ''' Friend keeps construction and any subclass inside this assembly; the body only calls the
    ''' DataTableParameter constructor.
    ''' </summary>
    Friend Sub New()
        MyBase.New()
    End Sub

End Class

''' <summary>
''' Request for one Misurato row by its own id.
''' </summary>
Public Class MisuratoLoadByIdMisuratoTableParameter
    Inherits MisuratoTableBaseParameter

#Region " Constructor "

    'PARAMETERS

    Friend Sub New(ByVal intIDMisurato As Integer)
        MyBase.New()
        ' Id stored after the base constructor runs; 0 and negative values are kept.
        _intIDMisurato = intIDMisurato
    End Sub

#End Region

#Region " Parameters "
    Private _intIDMisurato As Integer
    Public Overridable Property intIDMisurato() As Integer
        Get
            Return _intIDMisurato
        End Get
        Set(ByVal Value As Integer)
            _intIDMisurato = Value
        End Set
    End Property
#End Region

End Class

''' <summary>
''' Keyless request, distinguished from its siblings only by type.
''' </summary>
Public Class MisuratoLoadTableParameter
    Inherits MisuratoTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Misurato
    ' ******************************************************************************

#Region " Constructor "
    Friend Sub New()
        MyBase.New()
    End Sub
#End Region

End Class

Public Class MisuratoLoadByIDProgettoTableParameter
    Inherits MisuratoTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Misurato by intIDProgetto
    ' ******************************************************************************

#Region " Constructor "
    Friend Sub New(ByVal intIDProgetto As Integer)
        MyBase.New()
        ' Project id stored as given, e.g. 12 gives intIDProgetto = 12.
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

Public Class MisuratoLoadByIDCertificatoTableParameter
    Inherits MisuratoTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Misurato by intIDCertificato
    ' ******************************************************************************

#Region " Constructor "
    Friend Sub New(ByVal intIDCertificato As Integer)
        MyBase.New()
        ' Certificate id stored as given; the setter can point the request at another certificate
        ' later.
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

Public Class MisuratoLoadByIDOrdineTableParameter
    Inherits MisuratoTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Misurato by intIDOrdine
    ' ******************************************************************************

#Region " Constructor "
    Friend Sub New(ByVal intIDOrdine As Integer)
        MyBase.New()
        ' Order id stored as given; the class holds the same single Integer as the project- and
        ' certificate-keyed ones.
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

''' <summary>
''' Extends the order-keyed request with a date, so it carries two values instead of one.
''' </summary>
Public Class MisuratoLoadByIDOrdineDopoDataTableParameter
    Inherits MisuratoTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Misurato by intIDOrdine and data
    ' ******************************************************************************

#Region " Constructor "
    Friend Sub New(ByVal intIDOrdine As Integer, ByVal dttmData As DateTime)
        MyBase.New()
        ' Both values are kept exactly as passed, including any time-of-day part of dttmData.
        _intIDOrdine = intIDOrdine
        _dttmData = dttmData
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
    ''' <summary>
    ''' DateTime here and Date in the Incasso parameters are the same .NET type, so the two date
    ''' keys are interchangeable; the field's default is overwritten by the constructor.
    ''' </summary>
    Private _dttmData As DateTime
    Public Overridable Property dttmData() As DateTime
        Get
            Return _dttmData
        End Get
        Set(ByVal Value As DateTime)
            _dttmData = Value
        End Set
    End Property
#End Region

End Class

Public Class MisuratoLoadByIDMacroOrdineTableParameter
    Inherits MisuratoTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Misurato by intIDMacroOrdine
    ' ******************************************************************************

#Region " Constructor "
    Friend Sub New(ByVal intIDMacroOrdine As Integer)
        MyBase.New()
        ' Macro-order id stored unchecked; 0 is kept like any other id.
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
