''' <summary>
''' Shows any paginated document in the window's viewer; Document reads and writes the viewer's
''' document directly.
''' </summary>
Public Class PrintPreview

    Public Property Document() As System.Windows.Documents.IDocumentPaginatorSource
        Get
            Return _viewer.Document
        End Get
        Set(ByVal value As System.Windows.Documents.IDocumentPaginatorSource)
            _viewer.Document = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
    End Sub
End Class
