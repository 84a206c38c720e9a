'''<summary>
''' Parameters of Impostazioni.LoadTable.
'''</summary>
Public Class ImpostazioniLoadDatasetParameter
    Inherits ImpostazioniDataSetBaseParameter

#Region "Constructors"
    ''' <summary>
    ''' Creates a new instance of the <see cref="ImpostazioniLoadDatasetParameter" /> class.
    ''' </summary>
    Public Sub New()

    End Sub


#End Region

#Region "Properties"


    ''' <summary>
    ''' Gets the <see cref="ImpostazioniTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Impostazioni() As ImpostazioniTableBaseParameter
        Get
            Dim parameter As ImpostazioniTableBaseParameter
            ' Built with no arguments, so this class has no key of its own. Each read still
            ' returns a new instance.
            parameter = New ImpostazioniLoadTableParameter()
            Return parameter
        End Get


    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns a <see cref="System.String" /> that represents the current <see cref="ImpostazioniLoadDatasetParameter" />.
    ''' </summary>
    ''' <returns>
    ''' A <see cref="System.String" /> that represents the current <see cref="ImpostazioniLoadDatasetParameter" />.
    ''' </returns>
    Public Overrides Function ToString() As String

        ' Nothing is appended, so this always returns an empty string, never Nothing.
        Dim builder As System.Text.StringBuilder
        builder = New System.Text.StringBuilder

        Return builder.ToString

    End Function


#End Region

End Class
