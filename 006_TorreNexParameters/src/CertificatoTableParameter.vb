' Builds the request objects for loading Certificato data. An abstract base over
' DataTableParameter sits above concrete subclasses keyed by the certificate's own id, a project
' id, a macro-order id, or nothing. One more subclass, the Precedenti variant, is also keyed by a
' certificate id. A keyed subclass stores its Integer key from a Friend constructor and exposes it
' through an overridable read-write property. Two subclasses hold the same intIDCertificato key,
' so the type chosen is the only thing that separates a single-certificate request from a
' Precedenti request.
Imports Framework.Parameters

' -----------------------------------------------------------------------------
' Table Class Parameter 
' -----------------------------------------------------------------------------
Public MustInherit Class CertificatoTableBaseParameter
    Inherits DataTableParameter

    ''' <summary>
    ''' Friend keeps construction and derivation inside this assembly; the body just calls the
    ''' DataTableParameter constructor.
    ''' </summary>
    Friend Sub New()
        MyBase.New()
    End Sub

End Class

''' <summary>
''' Request for one Certificato row by its own id.
''' </summary>
Public Class CertificatoLoadByIdCertificatoTableParameter
    Inherits CertificatoTableBaseParameter

#Region " Constructor "

    'PARAMETERS

    Friend Sub New(ByVal intIDCertificato As Integer)
        MyBase.New()
        ' Certificate id stored unchecked after the base constructor; 0 or negative values are
        ' kept.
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
''' No key is held, so instances of this class are distinguished from the others only by type.
''' </summary>
Public Class CertificatoLoadTableParameter
    Inherits CertificatoTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Certificato
    ' ******************************************************************************

#Region " Constructor "
    Friend Sub New()
        MyBase.New()
    End Sub
#End Region

End Class

Public Class CertificatoLoadByIDProgettoTableParameter
    Inherits CertificatoTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Certificato by intIDProgetto
    ' ******************************************************************************

#Region " Constructor "
    ''' <summary>
    ''' Project-keyed request; the id is copied unchanged into the private field behind
    ''' intIDProgetto.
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

Public Class CertificatoLoadByIDMacroOrdineTableParameter
    Inherits CertificatoTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Certificato by intIDMacroOrdine
    ' ******************************************************************************

#Region " Constructor "
    ''' <summary>
    ''' Macro-order-keyed request; constructing with 5 yields intIDMacroOrdine = 5.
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

''' <summary>
''' Holds exactly the same data as CertificatoLoadByIdCertificatoTableParameter, one
''' intIDCertificato, so the two requests differ only by class.
''' </summary>
Public Class CertificatoLoadPrecedentiByIDCertificatoTableParameter
    Inherits CertificatoTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Certificato Precedenti by Id Certificato
    ' ******************************************************************************

#Region " Constructor "
    ''' <summary>
    ''' The certificate id given here is stored as is; the property setter can later point the
    ''' request at another certificate.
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
