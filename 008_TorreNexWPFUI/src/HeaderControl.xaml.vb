' Fills the project header when Datasource is assigned. It binds stpControlli to the Progetto
' table, writes four dates from its first row as dd/MM/yyyy, and shows the Logo column's bytes as
' an image or collapses the image when the column is empty. The setter reads row 0 directly, so
' the Progetto table needs at least one row.
Imports TorreNex.Data
Partial Public Class HeaderControl
    Private _Data As LavoriFinanziarioDataSet


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Property Datasource As LavoriFinanziarioDataSet
        Get
            Return _Data
        End Get
        Set(value As LavoriFinanziarioDataSet)
            _Data = value

            stpControlli.DataContext = value.TypedTables.Progetto
            lblDataControllo.Content = value.TypedTables.Progetto.TypedRows(0).TypedItems.DataControllo.ToString("dd/MM/yyyy")
            lblDataInizioLavori.Content = value.TypedTables.Progetto.TypedRows(0).TypedItems.InizioLavori.ToString("dd/MM/yyyy")
            lblDataConsegna.Content = value.TypedTables.Progetto.TypedRows(0).TypedItems.Agibilita.ToString("dd/MM/yyyy")
            lblDataChiusuraConti.Content = value.TypedTables.Progetto.TypedRows(0).TypedItems.Consegna.ToString("dd/MM/yyyy")

            ' Reads the logo through the untyped row so a DBNull value can be checked before
            ' casting to a byte array.
            If Not IsDBNull(_Data.TypedTables.Progetto.Rows(0)("Logo")) Then
                Dim imagerawdata() As Byte = CType(_Data.TypedTables.Progetto.Rows(0)("Logo"), Byte())
                'convert to image
                Dim myBitmapImage As New System.Windows.Media.Imaging.BitmapImage()
                Dim ms As New System.IO.MemoryStream(imagerawdata)
                ' StreamSource has to be set between BeginInit and EndInit, where the bitmap
                ' decodes the in-memory bytes.
                myBitmapImage.BeginInit()
                myBitmapImage.StreamSource = ms
                myBitmapImage.EndInit()
                imgLogo.Source = myBitmapImage
                imgLogo.Visibility = System.Windows.Visibility.Visible
            Else
                imgLogo.Visibility = System.Windows.Visibility.Collapsed
            End If

        End Set
    End Property


End Class
