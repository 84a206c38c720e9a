'''<summary>
''' Parameters of Certificato.LoadByIDMacroOrdine.
'''</summary>
Public Class CertificatoLoadByIDMacroOrdineDatasetParameter
    Inherits CertificatoDataSetBaseParameter

#Region "Constructors"
    ''' <summary>
    ''' Creates a new instance of the <see cref="CertificatoLoadByIDMacroOrdineDatasetParameter" /> class.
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
            ' All six tables, Progetto included, get a parameter keyed on IDMacroOrdine; no
            ' getter in this variant returns Nothing. Each read builds a new instance from the
            ' current value.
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
            parameter = New CertificatoLoadByIDMacroOrdineTableParameter(IDMacroOrdine)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="MisuratoTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Misurato() As MisuratoTableBaseParameter
        Get
            Dim parameter As MisuratoTableBaseParameter
            parameter = New MisuratoLoadByIDMacroOrdineTableParameter(IDMacroOrdine)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="ProgettoTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Progetto() As ProgettoTableBaseParameter
        Get
            Dim parameter As ProgettoTableBaseParameter
            ' This is the only Certificato variant shown that gives Progetto a parameter built
            ' from IDMacroOrdine.
            parameter = New ProgettoLoadByIDMacroOrdineTableParameter(IDMacroOrdine)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="SILTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property SIL() As SILTableBaseParameter
        Get
            Dim parameter As SILTableBaseParameter
            parameter = New SILLoadByIDMacroOrdineTableParameter(IDMacroOrdine)
            Return parameter
        End Get


    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns a <see cref="System.String" /> that represents the current <see cref="CertificatoLoadByIDMacroOrdineDatasetParameter" />.
    ''' </summary>
    ''' <returns>
    ''' A <see cref="System.String" /> that represents the current <see cref="CertificatoLoadByIDMacroOrdineDatasetParameter" />.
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
