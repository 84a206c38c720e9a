'''<summary>
''' Parameters of Certificato.LoadByIDProgetto.
'''</summary>
Public Class CertificatoLoadByIDProgettoDatasetParameter
    Inherits CertificatoDataSetBaseParameter

#Region "Constructors"
    ''' <summary>
    ''' Creates a new instance of the <see cref="CertificatoLoadByIDProgettoDatasetParameter" /> class.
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
    ''' Gets the <see cref="MacroOrdineTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property MacroOrdine() As MacroOrdineTableBaseParameter
        Get
            ' Every table except Misurato gets a parameter keyed on IDProgetto. Each read
            ' builds a new instance from the current value.
            Dim parameter As MacroOrdineTableBaseParameter
            parameter = New MacroOrdineLoadByIDProgettoTableParameter(IDProgetto)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="OrdineTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Ordine() As OrdineTableBaseParameter
        Get
            Dim parameter As OrdineTableBaseParameter
            parameter = New OrdineLoadByIDProgettoTableParameter(IDProgetto)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="CertificatoTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Certificato() As CertificatoTableBaseParameter
        Get
            Dim parameter As CertificatoTableBaseParameter
            parameter = New CertificatoLoadByIDProgettoTableParameter(IDProgetto)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="MisuratoTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Misurato() As MisuratoTableBaseParameter
        Get
            ' Returns Nothing on every read, so this variant gives no parameter for Misurato.
            Dim parameter As MisuratoTableBaseParameter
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
            parameter = New ProgettoLoadByIdProgettoTableParameter(IDProgetto)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="SILTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property SIL() As SILTableBaseParameter
        Get
            Dim parameter As SILTableBaseParameter
            ' SIL uses SILLoadByIDProgettoViaOrdineTableParameter. This is a different class
            ' from the SIL parameters in the IDCertificato and IDMacroOrdine variants.
            parameter = New SILLoadByIDProgettoViaOrdineTableParameter(IDProgetto)
            Return parameter
        End Get


    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns a <see cref="System.String" /> that represents the current <see cref="CertificatoLoadByIDProgettoDatasetParameter" />.
    ''' </summary>
    ''' <returns>
    ''' A <see cref="System.String" /> that represents the current <see cref="CertificatoLoadByIDProgettoDatasetParameter" />.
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
