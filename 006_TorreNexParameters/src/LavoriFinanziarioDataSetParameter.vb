''' <summary>
''' Two dataset parameters, each keyed by one project id, fill the table slots of the
''' LavoriFinanziario base so that only the tables each one reloads get a table parameter and every
''' other slot returns Nothing. The first class fills only NonOrdinato. The second fills only the
''' two ViewSpalmaturaSIL views. Every getter builds a new table parameter from the current
''' IDProgetto on each read, so setting IDProgetto after construction changes what later reads
''' produce. ToString echoes the key as one "IDProgetto: value" line for display or logging.
''' </summary>
Public Class LavoriFinanziarioReloadNonOrdinatoByIDProgettoDatasetParameter
    Inherits LavoriFinanziarioDataSetBaseParameter

    ''' <summary>
    ''' Holds the project id set by the constructor; it is read back only through the IDProgetto
    ''' property, so an override of that property decides which id reaches the table parameters.
    ''' </summary>
    Dim _IDProgetto As Int32

    ''' <summary>
    ''' The id is stored without any check; zero or a negative id passes through unchanged to the
    ''' NonOrdinato table parameter.
    ''' </summary>
    Public Sub New(ByVal IDProgetto As Int32)
        _IDProgetto = IDProgetto

    End Sub

    ''' <summary>
    ''' Overridable and writable; every slot getter below reads this property, not the field, so a
    ''' new value takes effect on the next slot read.
    ''' </summary>
    Public Overridable Property IDProgetto() As Int32
        Get
            Return _IDProgetto
        End Get
        Set(ByVal Value As Int32)
            _IDProgetto = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing here and in every slot except NonOrdinato leaves those tables without a table
    ''' parameter in this reload.
    ''' </summary>
    Public Overrides ReadOnly Property Progetto() As ProgettoTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Item() As ItemTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Subitem1() As Subitem1TableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Budget() As BudgetTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property ViewSpalmaturaOrdinato() As ViewSpalmaturaOrdinatoTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Ordine() As OrdineTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property ViewListTotali() As ViewListTotaliTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Incasso() As IncassoTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property OSM() As OSMTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property ViewSAL() As ViewSALTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' The only slot this class fills; a new NonOrdinatoLoadByIDProgettoTableParameter is built
    ''' from the current IDProgetto on every read, so two reads give two distinct objects.
    ''' </summary>
    Public Overrides ReadOnly Property NonOrdinato() As NonOrdinatoTableBaseParameter
        Get
            Return New NonOrdinatoLoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property ViewSpalmaturaSILInterno() As ViewSpalmaturaSILInternoTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property ViewSpalmaturaSILSoloEsterno() As ViewSpalmaturaSILSoloEsternoTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' For IDProgetto = 42 this returns "IDProgetto: 42" followed by CRLF; the StringBuilder is
    ''' kept even for a single line.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder

        sb.Append("IDProgetto").Append(": ").Append(IDProgetto).Append(vbCrLf)

        Return sb.ToString

    End Function

End Class

''' <summary>
''' Same shape and key as the class above, but it fills the two SIL view slots and leaves
''' NonOrdinato and every other slot as Nothing.
''' </summary>
Public Class LavoriFinanziarioReloadViewSpalmaturaSILByIDProgettoDatasetParameter
    Inherits LavoriFinanziarioDataSetBaseParameter

    Dim _IDProgetto As Int32

    ''' <summary>
    ''' Like the NonOrdinato variant, the id is stored unchecked and used by both SIL view
    ''' parameters.
    ''' </summary>
    Public Sub New(ByVal IDProgetto As Int32)
        _IDProgetto = IDProgetto

    End Sub

    Public Overridable Property IDProgetto() As Int32
        Get
            Return _IDProgetto
        End Get
        Set(ByVal Value As Int32)
            _IDProgetto = Value
        End Set
    End Property

    Public Overrides ReadOnly Property Progetto() As ProgettoTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Item() As ItemTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Subitem1() As Subitem1TableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Budget() As BudgetTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property ViewSpalmaturaOrdinato() As ViewSpalmaturaOrdinatoTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Ordine() As OrdineTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property ViewListTotali() As ViewListTotaliTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property Incasso() As IncassoTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property OSM() As OSMTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property ViewSAL() As ViewSALTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' NonOrdinato is left as Nothing here, unlike the class above, so this reload does not touch
    ''' that table.
    ''' </summary>
    Public Overrides ReadOnly Property NonOrdinato() As NonOrdinatoTableBaseParameter
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Both SIL slots are built from the same IDProgetto, so the internal and external-only views
    ''' of one reload always refer to one project.
    ''' </summary>
    Public Overrides ReadOnly Property ViewSpalmaturaSILInterno() As ViewSpalmaturaSILInternoTableBaseParameter
        Get
            Return New ViewSpalmaturaSILInternoLoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property

    Public Overrides ReadOnly Property ViewSpalmaturaSILSoloEsterno() As ViewSpalmaturaSILSoloEsternoTableBaseParameter
        Get
            Return New ViewSpalmaturaSILSoloEsternoLoadByIDProgettoTableParameter(IDProgetto)
        End Get
    End Property

    ''' <summary>
    ''' The output has the same single-line format as the NonOrdinato variant, so the two classes
    ''' print identically for the same id; only the type tells them apart.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim sb As New System.Text.StringBuilder

        sb.Append("IDProgetto").Append(": ").Append(IDProgetto).Append(vbCrLf)

        Return sb.ToString

    End Function

End Class
