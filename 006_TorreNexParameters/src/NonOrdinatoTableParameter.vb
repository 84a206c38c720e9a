' Builds the request objects for loading NonOrdinato data. An abstract base over
' DataTableParameter sits above subclasses keyed by the row's own id, a project id, a Subitem1 id
' or a Subitem2 id, plus one keyless subclass. The Subitem1 and Subitem2 variants are created by
' the SpalmaturaNonOrdinato data-set parameters in this document with the data set's own id. A key
' is set in a Friend constructor and exposed through an overridable read-write property, without
' validation.
Imports Framework.Parameters

' -----------------------------------------------------------------------------
' Table Class Parameter 
' -----------------------------------------------------------------------------
Public MustInherit Class NonOrdinatoTableBaseParameter
    Inherits DataTableParameter

    ''' <summary>
    ''' Friend keeps construction inside this assembly; the body only forwards to
    ''' DataTableParameter.
    ''' </summary>
    Friend Sub New()
        MyBase.New()
    End Sub

End Class

''' <summary>
''' Request for a single NonOrdinato row by its own id.
''' </summary>
Public Class NonOrdinatoLoadByIdNonOrdinatoTableParameter
    Inherits NonOrdinatoTableBaseParameter

#Region " Constructor "

    'PARAMETERS

    Friend Sub New(ByVal intIDNonOrdinato As Integer)
        MyBase.New()
        ' Id stored after the base constructor; any Integer is accepted.
        _intIDNonOrdinato = intIDNonOrdinato
    End Sub

#End Region

#Region " Parameters "
    Private _intIDNonOrdinato As Integer
    Public Overridable Property intIDNonOrdinato() As Integer
        Get
            Return _intIDNonOrdinato
        End Get
        Set(ByVal Value As Integer)
            _intIDNonOrdinato = Value
        End Set
    End Property
#End Region

End Class

''' <summary>
''' Keyless; it has no fields, so its type is all that identifies it.
''' </summary>
Public Class NonOrdinatoLoadTableParameter
    Inherits NonOrdinatoTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for NonOrdinato
    ' ******************************************************************************

#Region " Constructor "
    Friend Sub New()
        MyBase.New()
    End Sub
#End Region

End Class

Public Class NonOrdinatoLoadByIDProgettoTableParameter
    Inherits NonOrdinatoTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for NonOrdinato by intIDProgetto
    ' ******************************************************************************

#Region " Constructor "
    Friend Sub New(ByVal intIDProgetto As Integer)
        MyBase.New()
        ' Project id stored unchanged; the setter can replace it afterwards.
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

Public Class NonOrdinatoLoadByIDSubitem1TableParameter
    Inherits NonOrdinatoTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for NonOrdinato by intIDSubitem1
    ' ******************************************************************************

#Region " Constructor "
    Friend Sub New(ByVal intIDSubitem1 As Integer)
        MyBase.New()
        ' Subitem1 id stored as given; SpalmaturaNonOrdinatoLoadByIDSubitem1DatasetParameter
        ' passes its IDSubitem1 here.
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

Public Class NonOrdinatoLoadByIDSubitem2TableParameter
    Inherits NonOrdinatoTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for NonOrdinato by intIDSubitem2
    ' ******************************************************************************

#Region " Constructor "
    Friend Sub New(ByVal intIDSubitem2 As Integer)
        MyBase.New()
        ' Subitem2 id stored as given; SpalmaturaNonOrdinatoLoadByIDSubitem2DatasetParameter
        ' passes its IDSubitem2 here.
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
