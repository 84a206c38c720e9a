'''<summary>
''' Parameters of Certificato.LoadNuovoCertificato.
'''</summary>
Public Class CertificatoLoadNuovoDatasetParameter
    Inherits CertificatoDataSetBaseParameter

#Region "Constructors"
    ''' <summary>
    ''' Creates a new instance of the <see cref="CertificatoLoadNuovoDatasetParameter" /> class.
    ''' </summary>
    Public Sub New(ByVal IDMacroOrdine As Integer)

        ' No check is made, so zero or a negative IDMacroOrdine is stored as given.
        Me._IDMacroOrdine = IDMacroOrdine
    End Sub


#End Region

#Region "Properties"
    Private _IDMacroOrdine As Integer
    ''' <summary>
    ''' This property gets or sets the value for IDMacroOrdine.
    ''' </summary>
    Public Overridable Property IDMacroOrdine() As Integer
        Get

            Return Me._IDMacroOrdine
        End Get

        Set(ByVal value As Integer)

            Me._IDMacroOrdine = value

        End Set
    End Property

    ''' <summary>
    ''' Gets the <see cref="MacroOrdineTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property MacroOrdine() As MacroOrdineTableBaseParameter
        Get
            ' Only MacroOrdine, Ordine and SIL get parameters here, all keyed on
            ' IDMacroOrdine. Certificato, Misurato and Progetto always return Nothing.
            Dim parameter As MacroOrdineTableBaseParameter
            parameter = New MacroOrdineLoadByIdMacroOrdineTableParameter(IDMacroOrdine)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="OrdineTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Ordine() As OrdineTableBaseParameter
        Get
            Dim parameter As OrdineTableBaseParameter
            parameter = New OrdineLoadByIDMacroOrdineTableParameter(IDMacroOrdine)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="CertificatoTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Certificato() As CertificatoTableBaseParameter
        Get
            Dim parameter As CertificatoTableBaseParameter
            ' Returns Nothing on every read. CertificatoLoadByIDMacroOrdineDatasetParameter
            ' takes the same key but does give a Certificato parameter, so the two classes
            ' differ here.
            parameter = Nothing
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="MisuratoTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Misurato() As MisuratoTableBaseParameter
        Get
            Dim parameter As MisuratoTableBaseParameter
            ' Returns Nothing on every read, so this variant gives no Misurato parameter.
            parameter = Nothing
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="ProgettoTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Progetto() As ProgettoTableBaseParameter
        Get
            Dim parameter As ProgettoTableBaseParameter
            ' Returns Nothing on every read, so this variant gives no Progetto parameter.
            parameter = Nothing
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="SILTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property SIL() As SILTableBaseParameter
        Get
            Dim parameter As SILTableBaseParameter
            ' Uses the same SIL parameter type and key as
            ' CertificatoLoadByIDMacroOrdineDatasetParameter.
            parameter = New SILLoadByIDMacroOrdineTableParameter(IDMacroOrdine)
            Return parameter
        End Get


    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns a <see cref="System.String" /> that represents the current <see cref="CertificatoLoadNuovoDatasetParameter" />.
    ''' </summary>
    ''' <returns>
    ''' A <see cref="System.String" /> that represents the current <see cref="CertificatoLoadNuovoDatasetParameter" />.
    ''' </returns>
    Public Overrides Function ToString() As String

        Dim builder As System.Text.StringBuilder
        builder = New System.Text.StringBuilder

        ' Produces a single line. For example, IDMacroOrdine 15 gives "IDMacroOrdine: 15"
        ' followed by CrLf.
        builder.Append("IDMacroOrdine").Append(": ").Append(Me.IDMacroOrdine).Append(ControlChars.CrLf)

        Return builder.ToString

    End Function


#End Region

End Class
