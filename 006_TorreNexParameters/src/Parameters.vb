' Defines groups of parameter objects that all derive from DataTableParameter, one group per
' region. Each group except the first has an abstract base with a Friend constructor, a variant
' storing one integer key given to its constructor, and a variant that adds no fields. Every
' constructor is Friend, so instances can be created only inside this assembly. Within a group the
' two concrete classes differ only by their type and, for the keyed one, the stored ID.
Imports Framework.Parameters


#Region "ViewBudgetSubitem1Table"

''' <summary>
''' Only the abstract base is declared in this region; it has no concrete subclass in this file.
''' </summary>
Public MustInherit Class ViewBudgetSubitem1TableBaseParameter
    Inherits DataTableParameter
    ''' <summary>
    ''' A Friend constructor cannot be called from another assembly, so code outside this assembly
    ''' cannot subclass this base.
    ''' </summary>
    Friend Sub New()
    End Sub
End Class

#End Region

#Region "ViewDettaglioSummaryTable"

''' <summary>
''' The shared ancestor lets code accept either concrete variant of this group through one parameter
''' type.
''' </summary>
Public MustInherit Class ViewDettaglioSummaryTableBaseParameter
    Inherits DataTableParameter
    Friend Sub New()
    End Sub
End Class

''' <summary>
''' The key is copied in as given, with no range check, so zero or negative IDs are stored
''' unchanged.
''' </summary>
Public Class ViewDettaglioSummaryLoadByIDProgettoTableParameter
    Inherits ViewDettaglioSummaryTableBaseParameter
    Friend Sub New(ByVal intIDProgetto As Integer)
        ' The base constructor runs before the field is assigned, so nothing in it can see the
        ' key.
        MyBase.New()
        _intIDProgetto = intIDProgetto
    End Sub

    Private _intIDProgetto As Integer
    ''' <summary>
    ''' Overridable, so a subclass can change how the key is read or written. The public setter lets
    ''' the key change after construction, so any holder of the same instance sees the latest value.
    ''' </summary>
    Overridable Property intIDProgetto() As Integer
        Get
            Return _intIDProgetto
        End Get
        Set(ByVal Value As Integer)
            _intIDProgetto = Value
        End Set
    End Property
End Class

''' <summary>
''' Adds no state of its own. Choosing this type instead of the keyed sibling is the only thing that
''' separates the two cases.
''' </summary>
Public Class ViewDettaglioSummaryLoadTableParameter
    Inherits ViewDettaglioSummaryTableBaseParameter
    Friend Sub New()
        MyBase.New()
    End Sub

End Class


#End Region

#Region "ViewFornitoriTable"

''' <summary>
''' Same shape as the other bases: the Friend constructor keeps subclassing inside this assembly.
''' </summary>
Public MustInherit Class ViewFornitoriTableBaseParameter
    Inherits DataTableParameter
    Friend Sub New()
    End Sub
End Class

''' <summary>
''' Holds a project ID. For example, New(42) leaves intIDProgetto at 42 until the setter replaces
''' it.
''' </summary>
Public Class ViewFornitoriLoadByIDProgettoTableParameter
    Inherits ViewFornitoriTableBaseParameter
    Friend Sub New(ByVal intIDProgetto As Integer)
        MyBase.New()
        _intIDProgetto = intIDProgetto
    End Sub

    Private _intIDProgetto As Integer
    Overridable Property intIDProgetto() As Integer
        Get
            Return _intIDProgetto
        End Get
        Set(ByVal Value As Integer)
            _intIDProgetto = Value
        End Set
    End Property
End Class

''' <summary>
''' Keyless sibling of the class above; its only difference is its type.
''' </summary>
Public Class ViewFornitoriLoadTableParameter
    Inherits ViewFornitoriTableBaseParameter
    Friend Sub New()
        MyBase.New()
    End Sub

End Class


#End Region

#Region "ViewListTotaliTable"

Public MustInherit Class ViewListTotaliTableBaseParameter
    Inherits DataTableParameter
    Friend Sub New()
    End Sub
End Class

''' <summary>
''' Keyed variant for this group. It has the same fields and behaviour as the other project-keyed
''' classes, but it is a separate type, so it cannot stand in for them.
''' </summary>
Public Class ViewListTotaliLoadByIDProgettoTableParameter
    Inherits ViewListTotaliTableBaseParameter
    Friend Sub New(ByVal intIDProgetto As Integer)
        MyBase.New()
        _intIDProgetto = intIDProgetto
    End Sub

    Private _intIDProgetto As Integer
    Overridable Property intIDProgetto() As Integer
        Get
            Return _intIDProgetto
        End Get
        Set(ByVal Value As Integer)
            _intIDProgetto = Value
        End Set
    End Property
End Class

''' <summary>
''' Carries no key; callers pick this class when no ID applies.
''' </summary>
Public Class ViewListTotaliLoadTableParameter
    Inherits ViewListTotaliTableBaseParameter
    Friend Sub New()
        MyBase.New()
    End Sub

End Class


#End Region

#Region "ViewReportCertificatoTable"

Public MustInherit Class ViewReportCertificatoTableBaseParameter
    Inherits DataTableParameter
    Friend Sub New()
    End Sub
End Class

''' <summary>
''' The only keyed class here that stores a certificate ID instead of a project ID, so code reading
''' this group must use intIDCertificato.
''' </summary>
Public Class ViewReportCertificatoLoadByIDCertificatoTableParameter
    Inherits ViewReportCertificatoTableBaseParameter
    Friend Sub New(ByVal intIDCertificato As Integer)
        MyBase.New()
        _intIDCertificato = intIDCertificato
    End Sub

    Private _intIDCertificato As Integer
    ''' <summary>
    ''' Read and written the same way as the project-ID properties elsewhere: no validation happens
    ''' on set.
    ''' </summary>
    Overridable Property intIDCertificato() As Integer
        Get
            Return _intIDCertificato
        End Get
        Set(ByVal Value As Integer)
            _intIDCertificato = Value
        End Set
    End Property
End Class

''' <summary>
''' The keyless variant of the certificate group.
''' </summary>
Public Class ViewReportCertificatoLoadTableParameter
    Inherits ViewReportCertificatoTableBaseParameter
    Friend Sub New()
        MyBase.New()
    End Sub

End Class


#End Region

#Region "ViewSALTable"

Public MustInherit Class ViewSALTableBaseParameter
    Inherits DataTableParameter
    Friend Sub New()
    End Sub
End Class

''' <summary>
''' Project-keyed variant. Its constructor argument is the only way the key is set at creation.
''' </summary>
Public Class ViewSALLoadByIDProgettoTableParameter
    Inherits ViewSALTableBaseParameter
    Friend Sub New(ByVal intIDProgetto As Integer)
        MyBase.New()
        _intIDProgetto = intIDProgetto
    End Sub

    Private _intIDProgetto As Integer
    Overridable Property intIDProgetto() As Integer
        Get
            Return _intIDProgetto
        End Get
        Set(ByVal Value As Integer)
            _intIDProgetto = Value
        End Set
    End Property
End Class

''' <summary>
''' Keyless variant of this group.
''' </summary>
Public Class ViewSALLoadTableParameter
    Inherits ViewSALTableBaseParameter
    Friend Sub New()
        MyBase.New()
    End Sub

End Class


#End Region

#Region "ViewSpalmaturaOrdinatoTable"

Public MustInherit Class ViewSpalmaturaOrdinatoTableBaseParameter
    Inherits DataTableParameter
    Friend Sub New()
    End Sub
End Class

''' <summary>
''' Same pattern: the integer passed in becomes the initial value of intIDProgetto.
''' </summary>
Public Class ViewSpalmaturaOrdinatoLoadByIDProgettoTableParameter
    Inherits ViewSpalmaturaOrdinatoTableBaseParameter
    Friend Sub New(ByVal intIDProgetto As Integer)
        MyBase.New()
        _intIDProgetto = intIDProgetto
    End Sub

    Private _intIDProgetto As Integer
    Overridable Property intIDProgetto() As Integer
        Get
            Return _intIDProgetto
        End Get
        Set(ByVal Value As Integer)
            _intIDProgetto = Value
        End Set
    End Property
End Class

''' <summary>
''' Adds nothing beyond its type.
''' </summary>
Public Class ViewSpalmaturaOrdinatoLoadTableParameter
    Inherits ViewSpalmaturaOrdinatoTableBaseParameter
    Friend Sub New()
        MyBase.New()
    End Sub

End Class


#End Region

#Region "ViewSpalmaturaSILInternoTable"

Public MustInherit Class ViewSpalmaturaSILInternoTableBaseParameter
    Inherits DataTableParameter
    Friend Sub New()
    End Sub
End Class

''' <summary>
''' Project-keyed variant; the key can be overwritten later through the property.
''' </summary>
Public Class ViewSpalmaturaSILInternoLoadByIDProgettoTableParameter
    Inherits ViewSpalmaturaSILInternoTableBaseParameter
    Friend Sub New(ByVal intIDProgetto As Integer)
        MyBase.New()
        _intIDProgetto = intIDProgetto
    End Sub

    Private _intIDProgetto As Integer
    Overridable Property intIDProgetto() As Integer
        Get
            Return _intIDProgetto
        End Get
        Set(ByVal Value As Integer)
            _intIDProgetto = Value
        End Set
    End Property
End Class

''' <summary>
''' Keyless variant of this group.
''' </summary>
Public Class ViewSpalmaturaSILInternoLoadTableParameter
    Inherits ViewSpalmaturaSILInternoTableBaseParameter
    Friend Sub New()
        MyBase.New()
    End Sub

End Class


#End Region

#Region "ViewSpalmaturaSILSoloEsternoTable"

Public MustInherit Class ViewSpalmaturaSILSoloEsternoTableBaseParameter
    Inherits DataTableParameter
    Friend Sub New()
    End Sub
End Class

''' <summary>
''' Project-keyed variant, following the pattern of the groups above.
''' </summary>
Public Class ViewSpalmaturaSILSoloEsternoLoadByIDProgettoTableParameter
    Inherits ViewSpalmaturaSILSoloEsternoTableBaseParameter
    Friend Sub New(ByVal intIDProgetto As Integer)
        MyBase.New()
        _intIDProgetto = intIDProgetto
    End Sub

    Private _intIDProgetto As Integer
    Overridable Property intIDProgetto() As Integer
        Get
            Return _intIDProgetto
        End Get
        Set(ByVal Value As Integer)
            _intIDProgetto = Value
        End Set
    End Property
End Class

''' <summary>
''' Keyless variant; no constructor argument is taken or stored.
''' </summary>
Public Class ViewSpalmaturaSILSoloEsternoLoadTableParameter
    Inherits ViewSpalmaturaSILSoloEsternoTableBaseParameter
    Friend Sub New()
        MyBase.New()
    End Sub

End Class


#End Region

#Region "ViewSummaryTable"

Public MustInherit Class ViewSummaryTableBaseParameter
    Inherits DataTableParameter
    Friend Sub New()
    End Sub
End Class

''' <summary>
''' Last keyed class in the file. It behaves like every other project-keyed variant.
''' </summary>
Public Class ViewSummaryLoadByIDProgettoTableParameter
    Inherits ViewSummaryTableBaseParameter
    Friend Sub New(ByVal intIDProgetto As Integer)
        MyBase.New()
        _intIDProgetto = intIDProgetto
    End Sub

    Private _intIDProgetto As Integer
    Overridable Property intIDProgetto() As Integer
        Get
            Return _intIDProgetto
        End Get
        Set(ByVal Value As Integer)
            _intIDProgetto = Value
        End Set
    End Property
End Class

''' <summary>
''' Keyless counterpart; like its siblings, it can be created only from this assembly.
''' </summary>
Public Class ViewSummaryLoadTableParameter
    Inherits ViewSummaryTableBaseParameter
    Friend Sub New()
        MyBase.New()
    End Sub

End Class


#End Region
