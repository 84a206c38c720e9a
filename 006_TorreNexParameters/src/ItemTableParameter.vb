' Builds the request objects for loading Item data. An abstract base over DataTableParameter sits
' above subclasses keyed by the item's own id, a Subitem1 id, a Subitem2 id or a project id, plus
' two keyless subclasses. The Subitem1 and Subitem2 variants are constructed by the
' SpalmaturaNonOrdinato, Subitem1 and Subitem2 data-set parameters in this document, which pass
' their own id straight through. A key comes in through a Friend constructor and is exposed by an
' overridable read-write property, unvalidated.
Imports Framework.Parameters

' -----------------------------------------------------------------------------
' Table Class Parameter 
' -----------------------------------------------------------------------------
Public MustInherit Class ItemTableBaseParameter
    Inherits DataTableParameter

    ''' <summary>
    ''' Friend keeps construction inside this assembly, which is why the data-set parameters here,
    ''' not outside callers, create these objects; the body only calls DataTableParameter.
    ''' </summary>
    Friend Sub New()
        MyBase.New()
    End Sub

End Class

''' <summary>
''' Request for a single Item row by its own id.
''' </summary>
Public Class ItemLoadByIdItemTableParameter
    Inherits ItemTableBaseParameter

#Region " Constructor "

    'PARAMETERS

    Friend Sub New(ByVal intIDItem As Integer)
        MyBase.New()
        ' Id stored after the base constructor; 0 and negatives pass through.
        _intIDItem = intIDItem
    End Sub

#End Region

#Region " Parameters "
    Private _intIDItem As Integer
    Public Overridable Property intIDItem() As Integer
        Get
            Return _intIDItem
        End Get
        Set(ByVal Value As Integer)
            _intIDItem = Value
        End Set
    End Property
#End Region

End Class

''' <summary>
''' One of two keyless subclasses; it has no fields.
''' </summary>
Public Class ItemLoadTableParameter
    Inherits ItemTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for Item
    ' ******************************************************************************

#Region " Constructor "
    Friend Sub New()
        MyBase.New()
    End Sub
#End Region

End Class

''' <summary>
''' Also keyless, so it holds exactly what ItemLoadTableParameter holds, and the two are
''' distinguished purely by type.
''' </summary>
Public Class ItemLoadModelloBaseTableParameter
    Inherits ItemTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data for modello standard
    ' ******************************************************************************

#Region " Constructor "
    Friend Sub New()
        MyBase.New()
    End Sub
#End Region

End Class

Public Class ItemLoadByIDSubitem1TableParameter
    Inherits ItemTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data Item by IDSubitem1
    ' ******************************************************************************

#Region " Constructor "
    ''' <summary>
    ''' Subitem1 id stored as given; SpalmaturaNonOrdinatoLoadByIDSubitem1DatasetParameter and
    ''' Subitem1LoadByIdSubitem1DatasetParameter build this with their IDSubitem1.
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

Public Class ItemLoadByIDSubitem2TableParameter
    Inherits ItemTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data Item by IDSubitem2
    ' ******************************************************************************

#Region " Constructor "
    ''' <summary>
    ''' Subitem2 id stored as given; the Subitem2-keyed data-set parameters build this with their
    ''' IDSubitem2.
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

Public Class ItemLoadByIDProgettoTableParameter
    Inherits ItemTableBaseParameter
    ' ******************************************************************************
    ' Overview
    ' Create the DataTable Parameter to Load data Item by IDProgetto
    ' ******************************************************************************

#Region " Constructor "
    ''' <summary>
    ''' Project id stored unchanged; the setter can later replace it.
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
