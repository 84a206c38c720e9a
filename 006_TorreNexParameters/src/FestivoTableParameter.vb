' Builds the request objects for loading Festivo data: an abstract base over DataTableParameter, a
' subclass keyed by the row's own id, a keyless subclass and a project-keyed subclass. The keys
' come through Friend constructors and sit in private fields behind overridable read-write Integer
' properties, without validation.
Imports Framework.Parameters

' -----------------------------------------------------------------------------
' Table Class Parameter 
' -----------------------------------------------------------------------------
Public MustInherit Class FestivoTableBaseParameter
    Inherits DataTableParameter

    ''' <summary>
    ''' Friend restricts construction and subclassing to this assembly; nothing beyond the base
    ''' constructor call happens here.
    ''' </summary>
    Friend Sub New()
        MyBase.New()
    End Sub

End Class

Public Class FestivoLoadByIdFestivoTableParameter
    Inherits FestivoTableBaseParameter

#Region " Constructor "

    'PARAMETERS

    Friend Sub New(ByVal intIDFestivo As Integer)
        ' Own-id key stored after the base constructor runs; any Integer, including 0, is
        ' accepted.
        MyBase.New()
        _intIDFestivo = intIDFestivo
    End Sub

#End Region

#Region " Parameters "
    Private _intIDFestivo As Integer
    Public Overridable Property intIDFestivo() As Integer
        Get
            Return _intIDFestivo
        End Get
        Set(ByVal Value As Integer)
            _intIDFestivo = Value
        End Set
    End Property
#End Region

End Class

Public Class FestivoLoadTableParameter
    Inherits FestivoTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Festivo
    ' ******************************************************************************

#Region " Constructor "
    Friend Sub New()
        MyBase.New()
    End Sub
#End Region

End Class

Public Class FestivoLoadByIDProgettoTableParameter
    Inherits FestivoTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Festivo by intIDProgetto
    ' ******************************************************************************

#Region " Constructor "
    ''' <summary>
    ''' Project id stored unchanged, e.g. 9 gives intIDProgetto = 9 until reassigned.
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
