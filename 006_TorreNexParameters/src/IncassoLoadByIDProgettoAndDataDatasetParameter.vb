'''<summary>
''' Parameters of Incasso.LoadByIDProgettoAndData.
'''</summary>
Public Class IncassoLoadByIDProgettoAndDataDatasetParameter
    Inherits IncassoDataSetBaseParameter

#Region "Constructors"
    ''' <summary>
    ''' Creates a new instance of the <see cref="IncassoLoadByIDProgettoAndDataDatasetParameter" /> class.
    ''' </summary>
    Public Sub New(ByVal IDProgetto As Integer, ByVal Data As Date)

        ' Neither value is checked. Data is kept exactly as passed, including any time of day.
        Me._IDProgetto = IDProgetto
        Me._Data = Data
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

    Private _Data As Date
    ''' <summary>
    ''' This property gets or sets the value for Data.
    ''' </summary>
    Public Overridable Property Data() As Date
        Get

            Return Me._Data
        End Get

        Set(ByVal value As Date)

            Me._Data = value

        End Set
    End Property

    ''' <summary>
    ''' Gets the <see cref="IncassoTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Incasso() As IncassoTableBaseParameter
        Get
            Dim parameter As IncassoTableBaseParameter
            ' IDProgetto and Data are both read when the getter runs. A change made through
            ' either setter affects the next parameter built.
            parameter = New IncassoLoadByIDProgettoAndDataTableParameter(IDProgetto, Data)
            Return parameter
        End Get


    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns a <see cref="System.String" /> that represents the current <see cref="IncassoLoadByIDProgettoAndDataDatasetParameter" />.
    ''' </summary>
    ''' <returns>
    ''' A <see cref="System.String" /> that represents the current <see cref="IncassoLoadByIDProgettoAndDataDatasetParameter" />.
    ''' </returns>
    Public Overrides Function ToString() As String

        Dim builder As System.Text.StringBuilder
        builder = New System.Text.StringBuilder

        ' Writes one line per field, IDProgetto first and then Data, each ending in CrLf.
        builder.Append("IDProgetto").Append(": ").Append(Me.IDProgetto).Append(ControlChars.CrLf)
        ' Date has no StringBuilder overload of its own, so it is appended as Object and
        ' formatted with the current culture. The same date can print differently under
        ' different regional settings.
        builder.Append("Data").Append(": ").Append(Me.Data).Append(ControlChars.CrLf)

        Return builder.ToString

    End Function


#End Region

End Class
