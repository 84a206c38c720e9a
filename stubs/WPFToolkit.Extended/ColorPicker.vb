' Stand-in for the Extended WPF Toolkit's ColorPicker (assembly WPFToolkit.Extended), as used by
' TaskWindow. Only the member 008 uses: SelectedColor.
Imports System.Reflection
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Data
Imports System.Windows.Media
Imports System.Windows.Shapes

Namespace Microsoft.Windows.Controls

    ''' <summary>
    ''' A button showing SelectedColor; clicking it opens a palette of the named colours, and
    ''' picking one sets SelectedColor and closes the palette. SelectedColor may also hold any
    ''' colour set from code. It starts as black.
    ''' </summary>
    Public Class ColorPicker
        Inherits UserControl

        ''' <summary>
        ''' A toggle button shows the selected colour as a swatch, and its checked state opens a
        ''' popup of every named colour in Colors; clicking one sets SelectedColor, whose callback
        ''' repaints the swatch. This property is Friend here, while the toolkit's ColorPicker
        ''' exposes it publicly.
        ''' </summary>
        Friend Shared ReadOnly SelectedColorProperty As DependencyProperty = DependencyProperty.Register("SelectedColor", GetType(Color), GetType(ColorPicker),
            New FrameworkPropertyMetadata(Colors.Black, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, AddressOf SelectedColor_Changed))

        Private ReadOnly _Campione As New Rectangle With {.Height = 14, .Stroke = Brushes.Gray, .Fill = New SolidColorBrush(Colors.Black)}
        Private ReadOnly _Pulsante As New ToggleButton With {.Padding = New Thickness(3)}

        Public Sub New()
            _Pulsante.Content = _Campione
            _Pulsante.HorizontalContentAlignment = HorizontalAlignment.Stretch

            Dim Colori As New WrapPanel With {.Width = 180}
            For Each Proprieta As PropertyInfo In GetType(Colors).GetProperties(BindingFlags.Public Or BindingFlags.Static)
                Dim Colore As Color = CType(Proprieta.GetValue(Nothing), Color)
                Dim Scelta As New Button With {.Width = 18, .Height = 18, .Margin = New Thickness(1), .ToolTip = Proprieta.Name,
                                               .Background = New SolidColorBrush(Colore)}
                AddHandler Scelta.Click, Sub()
                                             Me.SelectedColor = Colore
                                             _Pulsante.IsChecked = False
                                         End Sub
                Colori.Children.Add(Scelta)
            Next

            Dim Tavolozza As New Popup With {.PlacementTarget = _Pulsante, .StaysOpen = False,
                                             .Child = New Border With {.Background = SystemColors.WindowBrush, .BorderBrush = Brushes.Gray, .BorderThickness = New Thickness(1),
                                                                       .Child = New ScrollViewer With {.MaxHeight = 200, .Content = Colori}}}
            Tavolozza.SetBinding(Popup.IsOpenProperty, New Binding("IsChecked") With {.Source = _Pulsante, .Mode = BindingMode.TwoWay})

            Dim Contenitore As New Grid
            Contenitore.Children.Add(_Pulsante)
            Contenitore.Children.Add(Tavolozza)
            Me.Content = Contenitore
        End Sub

        Public Property SelectedColor As Color
            Get
                Return CType(Me.GetValue(SelectedColorProperty), Color)
            End Get
            Set(value As Color)
                Me.SetValue(SelectedColorProperty, value)
            End Set
        End Property

        ''' <summary>
        ''' This only repaints the swatch; unlike the toolkit's ColorPicker, the stub raises no
        ''' SelectedColorChanged event.
        ''' </summary>
        Private Shared Sub SelectedColor_Changed(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
            CType(d, ColorPicker)._Campione.Fill = New SolidColorBrush(CType(e.NewValue, Color))
        End Sub

    End Class

End Namespace
