'''<summary>
''' Parameters of Fornitore.LoadByIDProgetto.
'''</summary>
Public Class FornitoreLoadByIDProgettoDatasetParameter
    Inherits FornitoreDataSetBaseParameter

#Region "Constructors"
    ''' <summary>
    ''' Creates a new instance of the <see cref="FornitoreLoadByIDProgettoDatasetParameter" /> class.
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
    ''' Gets the <see cref="ViewFornitoriTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property ViewFornitori() As ViewFornitoriTableBaseParameter
        Get
            ' A new table parameter is built on each read from the current IDProgetto. Setting
            ' IDProgetto later changes what the next read returns.
            Dim parameter As ViewFornitoriTableBaseParameter
            parameter = New ViewFornitoriLoadByIDProgettoTableParameter(IDProgetto)
            Return parameter
        End Get


    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns a <see cref="System.String" /> that represents the current <see cref="FornitoreLoadByIDProgettoDatasetParameter" />.
    ''' </summary>
    ''' <returns>
    ''' A <see cref="System.String" /> that represents the current <see cref="FornitoreLoadByIDProgettoDatasetParameter" />.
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
