' Prints a PianoControl by rendering it to bitmaps laid out on fixed pages. Loading the window
' opens a PrintDialog, and if confirmed GeneraPagina builds a hidden PianoControl sized to the
' printable area and subscribes CaricamentoEffettuato to its ControlLoaded event. Each call of
' that handler captures the vertical block currently shown as one or more horizontal sub-pages,
' prints them, then scrolls vertically past the last item shown. When no items remain, any pending
' pages are printed and the window closes. _Pagina, _UltimoIdVisualizzato and _Documento carry
' progress between calls.
Imports TorreNex.Data
Imports System.Windows.Markup
Imports System.IO
Imports System.Xml
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Windows.Media.Effects
Imports System.Windows.Documents
Imports System.Printing


''' <summary>
''' Logica di interazione per StampaPianoForm.xaml
''' </summary>
Partial Public Class StampaPianoForm


  Private _Data As LavoriFinanziarioDataSet
  Private _IsPianoFinanziario As Boolean = False
  Private _PrintDialog As PrintDialog
  Private _Piano As PianoControl
  ''' <summary>
  ''' Collects the pages of the current block until they are sent to the printer, then is replaced
  ''' with an empty document.
  ''' </summary>
  Private _Documento As New FixedDocument
  Private _Pagina As Integer = 0
  ''' <summary>
  ''' Starts at 0 and is updated only after a block is captured, so the first call always compares
  ''' against 0.
  ''' </summary>
  Private _UltimoIdVisualizzato As Integer = 0

  Public Property Datasource As LavoriFinanziarioDataSet
    Get
      Return _Data
    End Get
    Set(value As LavoriFinanziarioDataSet)
      _Data = value
    End Set
  End Property

  Public Property IsPianoFinanziario As Boolean
    Get
      Return _IsPianoFinanziario
    End Get
    Set(value As Boolean)
      _IsPianoFinanziario = value
    End Set
  End Property


  Public Sub New()

    ' Chiamata richiesta dalla finestra di progettazione
    InitializeComponent()

    ' Aggiungere le eventuali istruzioni di inizializzazione dopo la chiamata a InitializeComponent()

  End Sub


  Public Sub CaricamentoEffettuato(sender As Object, e As EventArgs)
    Indicatore.Maximum = _Piano.NumeroItems
    Indicatore.Value = _Piano.UltimoIdVisualizzato


    _Pagina += 1
    ' Another block is captured while the item after the last one shown is still below the item
    ' count.
    If _UltimoIdVisualizzato + 1 < _Piano.NumeroItems Then

      Dim Altezza As Integer
      Dim Larghezza As Integer
      Dim ValorePrecedente As Integer = 0

      Larghezza = CInt(_Piano.ActualWidth)
      Altezza = CInt(_Piano.ActualHeight)

      Dim SottoPagina As Integer = 0
      ' Loops across horizontal scroll positions, starting each sub-page just after the last
      ' column shown on the previous one.
      While ValorePrecedente <= _Piano.ScrollerOrizzontale.Maximum

        SottoPagina += 1

        Dim page As New PageContent()
        Dim Capacita As PrintCapabilities = _PrintDialog.PrintQueue.GetPrintCapabilities(_PrintDialog.PrintTicket)
        page.Width = Capacita.PageImageableArea.ExtentWidth
        page.Height = Capacita.PageImageableArea.ExtentHeight

        Dim PaginaFissa As New FixedPage()
        PaginaFissa.Width = page.Width
        PaginaFissa.Height = page.Height

        _Piano.UpdateLayout()
        _Piano.ScrollerOrizzontale.Value = ValorePrecedente
        _Piano.RicalcoloScrollerOrizzontale()
        ' The control is shrunk to its visible area plus one unit so the bitmap holds only what is
        ' on screen, then restored to the saved size after capture.
        _Piano.Width = _Piano.LarghezzaVisualizzabile + 1
        _Piano.Height = _Piano.AltezzaVisualizzabile + 1
        _Piano.UpdateLayout()

        Dim PianoImage As Image = GetImageFromFrameworkElement(_Piano)
        PianoImage.Stretch = Media.Stretch.UniformToFill
        PianoImage.StretchDirection = StretchDirection.DownOnly
        FixedPage.SetLeft(PianoImage, 25)
        FixedPage.SetTop(PianoImage, 0)
        PaginaFissa.Children.Add(PianoImage)

        ' Etichetta di pagina
        Dim EtichettaPagina As New Label
        EtichettaPagina.Content = "Pagina " & _Pagina & "." & SottoPagina
        ' ActualWidth is 0 before layout, so on first use the label is placed 25 units from the
        ' right edge.
        FixedPage.SetRight(EtichettaPagina, 25 + EtichettaPagina.ActualWidth)
        FixedPage.SetTop(EtichettaPagina, 0)
        PaginaFissa.Children.Add(EtichettaPagina)

        ' Pumps pending messages so layout and rendering for the new page complete before it is
        ' added.
        System.Windows.Forms.Application.DoEvents()
        PaginaFissa.UpdateLayout()
        Me.UpdateLayout()

        DirectCast(page, IAddChild).AddChild(PaginaFissa)
        _Documento.Pages.Add(page)

        ValorePrecedente = _Piano.UltimaPosizioneOrizzontaleVisualizzata + 1

        _Piano.Width = Larghezza
        _Piano.Height = Altezza

      End While


      ' Any integer Mod 1 is 0, so the pages of each block go out as a separate "Report" job.
      If _Pagina Mod 1 = 0 Then
        _PrintDialog.PrintDocument(_Documento.DocumentPaginator, "Report")
        _Documento = New FixedDocument
      End If
      _UltimoIdVisualizzato = _Piano.UltimoIdVisualizzato
      _Piano.ScrollerOrizzontale.Value = 0
      _Piano.RicalcoloScrollerOrizzontale()
      ' Moving the vertical scroller to the item after the last shown makes the next capture
      ' continue from there, with horizontal position reset to 0.
      _Piano.ScrollerVerticale.Value = _UltimoIdVisualizzato + 1
      _Piano.RicalcoloScrollerVerticale()

    Else

      If _Documento.Pages.Count > 0 Then

        _PrintDialog.PrintDocument(_Documento.DocumentPaginator, "Report")
      End If

      Me.Close()

    End If

  End Sub

  Private Sub StampaPianoForm_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded

    _PrintDialog = New PrintDialog()

    If _PrintDialog.ShowDialog() = True Then

      GeneraPagina()

    Else

      Me.Close()

    End If

  End Sub

  Private Sub GeneraPagina()

    Dim Capacita As PrintCapabilities = _PrintDialog.PrintQueue.GetPrintCapabilities(_PrintDialog.PrintTicket)

    If IsNothing(_Piano) Then

      _Piano = New PianoControl

    End If

    _Piano.FullLoad = True
    AddHandler _Piano.ControlLoaded, AddressOf CaricamentoEffettuato

    _Piano.HorizontalAlignment = System.Windows.HorizontalAlignment.Left
    _Piano.VerticalAlignment = System.Windows.VerticalAlignment.Top

    _Piano.Height = Capacita.PageImageableArea.ExtentHeight
    ' 50 units are kept free for the 25-unit left offset at which the captured image is placed.
    _Piano.Width = Capacita.PageImageableArea.ExtentWidth - 50

    _Piano.IsPianoFinanziario = _IsPianoFinanziario

    PnlDati.Children.Add(_Piano)
    PnlDati.Visibility = System.Windows.Visibility.Hidden

    _Piano.Datasource = _Data

  End Sub

  ''' <summary>
  ''' Re-measures and arranges at the element's current actual size, then renders at 96 DPI so one
  ''' pixel equals one device-independent unit and the Image matches the element's size.
  ''' </summary>
  Public Function GetImageFromFrameworkElement(ByVal Element As FrameworkElement) As Image
    'This function will return an image object from any framework element.

    Dim UESize As Size = New Size(Element.ActualWidth, Element.ActualHeight)

    Element.Measure(UESize)
    Element.Arrange(New Rect(0, 0, Element.ActualWidth, Element.ActualHeight))

    Dim rtb As RenderTargetBitmap = New RenderTargetBitmap(CInt(UESize.Width), CInt(UESize.Height), 96, 96, PixelFormats.Pbgra32)
    rtb.Render(Element)

    Return New Image With {.Width = UESize.Width,
                           .Height = UESize.Height,
                           .Source = rtb,
                           .Stretch = Media.Stretch.None}

  End Function

  ''' <summary>
  ''' Copies an element by saving it to XAML text and parsing that text into a new object tree.
  ''' </summary>
  Function CloneUIElement(ByVal El As UIElement) As UIElement

    Dim Content As String = XamlWriter.Save(El)
    Dim SReader As New System.IO.StringReader(Content)
    Dim Reader = System.Xml.XmlReader.Create(SReader, New XmlReaderSettings())
    Return CType(XamlReader.Load(Reader), UIElement)

  End Function

End Class
