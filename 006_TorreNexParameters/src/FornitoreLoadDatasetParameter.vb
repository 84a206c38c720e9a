'''<summary>
''' Parameters of Fornitore.LoadTable.
'''</summary>
Public Class FornitoreLoadDatasetParameter
    Inherits FornitoreDataSetBaseParameter

#Region "Constructors"
    ''' <summary>
    ''' Creates a new instance of the <see cref="FornitoreLoadDatasetParameter" /> class.
    ''' </summary>
    Public Sub New()

    End Sub


#End Region

#Region "Properties"


    ''' <summary>
    ''' Gets the <see cref="ViewFornitoriTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property ViewFornitori() As ViewFornitoriTableBaseParameter
        Get
            ' Built with no arguments, so this class has no key of its own. Each read still
            ' returns a new instance.
            Dim parameter As ViewFornitoriTableBaseParameter
            parameter = New ViewFornitoriLoadTableParameter()
            Return parameter
        End Get


    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns a <see cref="System.String" /> that represents the current <see cref="FornitoreLoadDatasetParameter" />.
    ''' </summary>
    ''' <returns>
    ''' A <see cref="System.String" /> that represents the current <see cref="FornitoreLoadDatasetParameter" />.
    ''' </returns>
    Public Overrides Function ToString() As String

        ' Nothing is appended, so this always returns an empty string, never Nothing.
        Dim builder As System.Text.StringBuilder
        builder = New System.Text.StringBuilder

        Return builder.ToString

    End Function


#End Region

End Class
