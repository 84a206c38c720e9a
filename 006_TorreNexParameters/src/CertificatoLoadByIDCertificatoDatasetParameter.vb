'''<summary>
''' Parameters of Certificato.LoadByIDCertificato.
'''</summary>
Public Class CertificatoLoadByIDCertificatoDatasetParameter
    Inherits CertificatoDataSetBaseParameter

#Region "Constructors"
    ''' <summary>
    ''' Creates a new instance of the <see cref="CertificatoLoadByIDCertificatoDatasetParameter" /> class.
    ''' </summary>
    Public Sub New(ByVal IDCertificato As Integer)

        ' No check is made, so zero or a negative IDCertificato is stored as given.
        Me._IDCertificato = IDCertificato
    End Sub


#End Region

#Region "Properties"
    Private _IDCertificato As Integer
    ''' <summary>
    ''' This property gets or sets the value for IDCertificato.
    ''' </summary>
    Public Overridable Property IDCertificato() As Integer
        Get

            Return Me._IDCertificato
        End Get

        Set(ByVal value As Integer)

            Me._IDCertificato = value

        End Set
    End Property

    ''' <summary>
    ''' Gets the <see cref="MacroOrdineTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property MacroOrdine() As MacroOrdineTableBaseParameter
        Get
            ' MacroOrdine, Ordine, Certificato, Misurato and SIL are all keyed on the same
            ' IDCertificato. Each read builds a new parameter, so changing IDCertificato
            ' through the setter moves every later read to the new value.
            Dim parameter As MacroOrdineTableBaseParameter
            parameter = New MacroOrdineLoadByIDCertificatoTableParameter(IDCertificato)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="OrdineTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Ordine() As OrdineTableBaseParameter
        Get
            Dim parameter As OrdineTableBaseParameter
            parameter = New OrdineLoadByIDCertificatoTableParameter(IDCertificato)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="CertificatoTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Certificato() As CertificatoTableBaseParameter
        Get
            Dim parameter As CertificatoTableBaseParameter
            ' The type is spelled CertificatoLoadByIdCertificatoTableParameter, with "Id", and
            ' must be kept that way to match the class it names.
            parameter = New CertificatoLoadByIdCertificatoTableParameter(IDCertificato)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="MisuratoTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Misurato() As MisuratoTableBaseParameter
        Get
            Dim parameter As MisuratoTableBaseParameter
            parameter = New MisuratoLoadByIDCertificatoTableParameter(IDCertificato)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="ProgettoTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Progetto() As ProgettoTableBaseParameter
        Get
            ' Progetto is the only table in this variant without a parameter; this getter
            ' returns Nothing on every read.
            Dim parameter As ProgettoTableBaseParameter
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
            parameter = New SILLoadByIDCertificatoTableParameter(IDCertificato)
            Return parameter
        End Get


    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns a <see cref="System.String" /> that represents the current <see cref="CertificatoLoadByIDCertificatoDatasetParameter" />.
    ''' </summary>
    ''' <returns>
    ''' A <see cref="System.String" /> that represents the current <see cref="CertificatoLoadByIDCertificatoDatasetParameter" />.
    ''' </returns>
    Public Overrides Function ToString() As String

        Dim builder As System.Text.StringBuilder
        builder = New System.Text.StringBuilder

        ' Produces a single line. For example, IDCertificato 7 gives "IDCertificato: 7"
        ' followed by CrLf.
        builder.Append("IDCertificato").Append(": ").Append(Me.IDCertificato).Append(ControlChars.CrLf)

        Return builder.ToString

    End Function


#End Region

End Class
