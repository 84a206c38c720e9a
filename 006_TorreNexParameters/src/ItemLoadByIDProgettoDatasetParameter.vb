'''<summary>
''' Parameters of Item.LoadByIDProgetto.
'''</summary>
Public Class ItemLoadByIDProgettoDatasetParameter
    Inherits ItemDataSetBaseParameter

#Region "Constructors"
    ''' <summary>
    ''' Creates a new instance of the <see cref="ItemLoadByIDProgettoDatasetParameter" /> class.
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
    ''' Gets the <see cref="ItemTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Item() As ItemTableBaseParameter
        Get
            Dim parameter As ItemTableBaseParameter
            ' Same Item parameter type and key as
            ' LavoriFinanziarioLoadByIDProgettoDatasetParameter uses for its Item table.
            parameter = New ItemLoadByIDProgettoTableParameter(IDProgetto)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="PredecessoreTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Predecessore() As PredecessoreTableBaseParameter
        Get
            Dim parameter As PredecessoreTableBaseParameter
            ' Returns Nothing on every read, so loading by IDProgetto gives no Predecessore
            ' parameter.
            parameter = Nothing
            Return parameter
        End Get


    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns a <see cref="System.String" /> that represents the current <see cref="ItemLoadByIDProgettoDatasetParameter" />.
    ''' </summary>
    ''' <returns>
    ''' A <see cref="System.String" /> that represents the current <see cref="ItemLoadByIDProgettoDatasetParameter" />.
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
