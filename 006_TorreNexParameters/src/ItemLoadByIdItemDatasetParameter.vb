'''<summary>
''' Parameters of Item.LoadByIdItem.
'''</summary>
Public Class ItemLoadByIdItemDatasetParameter
    Inherits ItemDataSetBaseParameter

#Region "Constructors"
    ''' <summary>
    ''' Creates a new instance of the <see cref="ItemLoadByIdItemDatasetParameter" /> class.
    ''' </summary>
    Public Sub New(ByVal IDItem As Integer)

        ' No check is made, so zero or a negative IDItem is stored as given.
        Me._IDItem = IDItem
    End Sub


#End Region

#Region "Properties"
    Private _IDItem As Integer
    ''' <summary>
    ''' This property gets or sets the value for IDItem.
    ''' </summary>
    Public Overridable Property IDItem() As Integer
        Get

            Return Me._IDItem
        End Get

        Set(ByVal value As Integer)

            Me._IDItem = value

        End Set
    End Property

    ''' <summary>
    ''' Gets the <see cref="ItemTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Item() As ItemTableBaseParameter
        Get
            Dim parameter As ItemTableBaseParameter
            ' Item and Predecessore are both keyed on the same IDItem. Each read builds a new
            ' instance from the current value.
            parameter = New ItemLoadByIdItemTableParameter(IDItem)
            Return parameter
        End Get


    End Property


    ''' <summary>
    ''' Gets the <see cref="PredecessoreTableParameter" /> properties.
    ''' </summary>
    Public Overrides ReadOnly Property Predecessore() As PredecessoreTableBaseParameter
        Get
            Dim parameter As PredecessoreTableBaseParameter
            ' This is the only Item variant shown that gives Predecessore a parameter.
            parameter = New PredecessoreLoadByIDItemTableParameter(IDItem)
            Return parameter
        End Get


    End Property

#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns a <see cref="System.String" /> that represents the current <see cref="ItemLoadByIdItemDatasetParameter" />.
    ''' </summary>
    ''' <returns>
    ''' A <see cref="System.String" /> that represents the current <see cref="ItemLoadByIdItemDatasetParameter" />.
    ''' </returns>
    Public Overrides Function ToString() As String

        Dim builder As System.Text.StringBuilder
        builder = New System.Text.StringBuilder

        ' Produces a single line. For example, IDItem 9 gives "IDItem: 9" followed by CrLf.
        builder.Append("IDItem").Append(": ").Append(Me.IDItem).Append(ControlChars.CrLf)

        Return builder.ToString

    End Function


#End Region

End Class
