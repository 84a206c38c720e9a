'''<summary>
''' Parameters of LavoriFinanziario.LoadByIDProgetto.
'''</summary>
Public Class LavoriFinanziarioLoadByIDProgettoDatasetParameter
    Inherits LavoriFinanziarioDataSetBaseParameter

#Region "Constructors"
    ''' <summary>
    ''' Creates a new instance of the <see cref="LavoriFinanziarioLoadByIDProgettoDatasetParameter" /> class.
    ''' </summary>
    Public Sub New(ByVal IDProgetto As Integer)

        ' No check is made, so zero or a negative IDProgetto is stored as given.
        Me._IDProgetto = IDProgetto
    End Sub


#End Region

#Region "Properties"
    Private _IDProgetto As Integer
    ''' <summary>
    ''' This property gets or sets the value for IDProgetto.
    ''' </summary>
    Public Overridable Property IDProgetto() As Integer
        Get

            Return Me._IDProgetto
        End Get

        Set(ByVal value As Integer)

            Me._IDProgetto = value

        End Set
    End Property

    ''' <summary>
    ''' Gets the <see cref="ProgettoTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Progetto() As ProgettoTableBaseParameter
        Get
            ' All fourteen tables get a parameter keyed on IDProgetto, and none returns
            ' Nothing in this variant. Each read builds a new instance from the current value.
            Dim parameter As ProgettoTableBaseParameter
            parameter = New ProgettoLoadByIdProgettoTableParameter(IDProgetto)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="ItemTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Item() As ItemTableBaseParameter
        Get
            Dim parameter As ItemTableBaseParameter
            parameter = New ItemLoadByIDProgettoTableParameter(IDProgetto)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="Subitem1TableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Subitem1() As Subitem1TableBaseParameter
        Get
            Dim parameter As Subitem1TableBaseParameter
            parameter = New Subitem1LoadByIDProgettoTableParameter(IDProgetto)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="Subitem2TableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Subitem2() As Subitem2TableBaseParameter
        Get
            Dim parameter As Subitem2TableBaseParameter
            parameter = New Subitem2LoadByIDProgettoTableParameter(IDProgetto)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="BudgetTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Budget() As BudgetTableBaseParameter
        Get
            Dim parameter As BudgetTableBaseParameter
            parameter = New BudgetLoadByIDProgettoTableParameter(IDProgetto)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="ViewSpalmaturaOrdinatoTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property ViewSpalmaturaOrdinato() As ViewSpalmaturaOrdinatoTableBaseParameter
        Get
            Dim parameter As ViewSpalmaturaOrdinatoTableBaseParameter
            parameter = New ViewSpalmaturaOrdinatoLoadByIDProgettoTableParameter(IDProgetto)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="OrdineTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Ordine() As OrdineTableBaseParameter
        Get
            Dim parameter As OrdineTableBaseParameter
            ' Same Ordine parameter type and key as
            ' CertificatoLoadByIDProgettoDatasetParameter.
            parameter = New OrdineLoadByIDProgettoTableParameter(IDProgetto)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="ViewListTotaliTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property ViewListTotali() As ViewListTotaliTableBaseParameter
        Get
            Dim parameter As ViewListTotaliTableBaseParameter
            parameter = New ViewListTotaliLoadByIDProgettoTableParameter(IDProgetto)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="IncassoTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Incasso() As IncassoTableBaseParameter
        Get
            Dim parameter As IncassoTableBaseParameter
            ' Incasso here is keyed on IDProgetto alone. It uses
            ' IncassoLoadByIDProgettoTableParameter, not the date-bound type that
            ' IncassoLoadByIDProgettoAndDataDatasetParameter builds.
            parameter = New IncassoLoadByIDProgettoTableParameter(IDProgetto)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="OSMTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property OSM() As OSMTableBaseParameter
        Get
            Dim parameter As OSMTableBaseParameter
            parameter = New OSMLoadByIDProgettoTableParameter(IDProgetto)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="ViewSALTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property ViewSAL() As ViewSALTableBaseParameter
        Get
            Dim parameter As ViewSALTableBaseParameter
            parameter = New ViewSALLoadByIDProgettoTableParameter(IDProgetto)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="NonOrdinatoTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property NonOrdinato() As NonOrdinatoTableBaseParameter
        Get
            Dim parameter As NonOrdinatoTableBaseParameter
            parameter = New NonOrdinatoLoadByIDProgettoTableParameter(IDProgetto)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="ViewSpalmaturaSILInternoTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property ViewSpalmaturaSILInterno() As ViewSpalmaturaSILInternoTableBaseParameter
        Get
            Dim parameter As ViewSpalmaturaSILInternoTableBaseParameter
            parameter = New ViewSpalmaturaSILInternoLoadByIDProgettoTableParameter(IDProgetto)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="ViewSpalmaturaSILSoloEsternoTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property ViewSpalmaturaSILSoloEsterno() As ViewSpalmaturaSILSoloEsternoTableBaseParameter
        Get
            Dim parameter As ViewSpalmaturaSILSoloEsternoTableBaseParameter
            parameter = New ViewSpalmaturaSILSoloEsternoLoadByIDProgettoTableParameter(IDProgetto)
            Return parameter
        End Get


    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns a <see cref="System.String" /> that represents the current <see cref="LavoriFinanziarioLoadByIDProgettoDatasetParameter" />.
    ''' </summary>
    ''' <returns>
    ''' A <see cref="System.String" /> that represents the current <see cref="LavoriFinanziarioLoadByIDProgettoDatasetParameter" />.
    ''' </returns>
    Public Overrides Function ToString() As String

        Dim builder As System.Text.StringBuilder
        builder = New System.Text.StringBuilder

        ' Produces a single line. For example, IDProgetto 42 gives "IDProgetto: 42" followed
        ' by CrLf.
        builder.Append("IDProgetto").Append(": ").Append(Me.IDProgetto).Append(ControlChars.CrLf)

        Return builder.ToString

    End Function


#End Region

End Class
