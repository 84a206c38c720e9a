' Stand-in for Swordfish.WPF.Charts (XYLineChart and ChartPrimitive), as used by GraficoWindow.
' Only the members 008 calls. It draws each series as a plain polyline over two axes, with the
' title above and the legend below.
Imports System.Collections.ObjectModel
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Media
Imports System.Windows.Shapes

Namespace Swordfish.WPF.Charts

    ''' <summary>
    ''' One series of the chart: its points in the order added, its colour and its legend label.
    ''' </summary>
    Public Class ChartPrimitive

        Private ReadOnly _Punti As New List(Of Point)

        Public Property Color As Color = Colors.Black

        Public Property ShowInLegend As Boolean

        Public Property Label As String = String.Empty

        Public Sub AddPoint(ByVal x As Double, ByVal y As Double)
            _Punti.Add(New Point(x, y))
        End Sub

        Friend ReadOnly Property Punti As List(Of Point)
            Get
                Return _Punti
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Line chart of the series in Primitives, drawn again by RedrawPlotLines and on every resize.
    ''' Both axes run from the lowest to the highest value of all the series' points, and each end
    ''' is labelled with its value. Placed in a Canvas, the chart takes the Canvas's size.
    ''' </summary>
    Public Class XYLineChart
        Inherits UserControl

#Region "Campi"

        ''' <summary>
        ''' Room left of and below the plot for the axis labels, in pixels.
        ''' </summary>
        Private Const MARGINE_ETICHETTE As Double = 70
        Private Const MARGINE As Double = 10

        Private ReadOnly _Primitives As New Collection(Of ChartPrimitive)
        Private ReadOnly _Titolo As New TextBlock With {.FontSize = 16, .FontWeight = FontWeights.Bold, .HorizontalAlignment = HorizontalAlignment.Center, .Margin = New Thickness(4)}
        Private ReadOnly _Legenda As New WrapPanel With {.HorizontalAlignment = HorizontalAlignment.Center, .Margin = New Thickness(4)}
        Private ReadOnly _Area As New Canvas With {.ClipToBounds = True, .Background = Brushes.White}

#End Region

        Public Sub New()
            Dim Pannello As New DockPanel
            DockPanel.SetDock(_Titolo, Dock.Top)
            Pannello.Children.Add(_Titolo)
            DockPanel.SetDock(_Legenda, Dock.Bottom)
            Pannello.Children.Add(_Legenda)
            Pannello.Children.Add(_Area)
            Me.Content = Pannello
            AddHandler _Area.SizeChanged, Sub() RedrawPlotLines()
            AddHandler Me.Loaded, AddressOf XYLineChart_Loaded
        End Sub

#Region "Proprietà"

        Public ReadOnly Property Primitives As Collection(Of ChartPrimitive)
            Get
                Return _Primitives
            End Get
        End Property

        Public Property Title As String
            Get
                Return _Titolo.Text
            End Get
            Set(value As String)
                _Titolo.Text = value
            End Set
        End Property

#End Region

#Region "Disegno"

        ''' <summary>
        ''' A Canvas gives its children no size, so inside one the chart follows the Canvas's.
        ''' </summary>
        Private Sub XYLineChart_Loaded(sender As Object, e As RoutedEventArgs)
            Dim Contenitore As Canvas = TryCast(Me.Parent, Canvas)
            If Contenitore Is Nothing Then Return
            Me.SetBinding(WidthProperty, New Binding("ActualWidth") With {.Source = Contenitore})
            Me.SetBinding(HeightProperty, New Binding("ActualHeight") With {.Source = Contenitore})
        End Sub

        ''' <summary>
        ''' Clears the plot and draws the axes, the series in Primitives and the legend of those
        ''' with ShowInLegend. With no points at all only the empty plot is left.
        ''' </summary>
        Public Sub RedrawPlotLines()
            _Area.Children.Clear()
            _Legenda.Children.Clear()

            Dim Punti As List(Of Point) = _Primitives.SelectMany(Function(p) p.Punti).ToList()
            Dim Larghezza As Double = _Area.ActualWidth - MARGINE_ETICHETTE - MARGINE
            Dim Altezza As Double = _Area.ActualHeight - MARGINE_ETICHETTE / 2 - MARGINE
            If Punti.Count > 0 AndAlso Larghezza > 0 AndAlso Altezza > 0 Then
                Dim MinX As Double = Punti.Min(Function(p) p.X)
                Dim MaxX As Double = Punti.Max(Function(p) p.X)
                Dim MinY As Double = Punti.Min(Function(p) p.Y)
                Dim MaxY As Double = Punti.Max(Function(p) p.Y)
                ' A single value on an axis is drawn in the middle of it.
                If MaxX = MinX Then MinX -= 1 : MaxX += 1
                If MaxY = MinY Then MinY -= 1 : MaxY += 1

                Dim Scala = Function(p As Point) New Point(MARGINE_ETICHETTE + (p.X - MinX) / (MaxX - MinX) * Larghezza,
                                                           MARGINE + Altezza - (p.Y - MinY) / (MaxY - MinY) * Altezza)

                _Area.Children.Add(New Line With {.X1 = MARGINE_ETICHETTE, .Y1 = MARGINE, .X2 = MARGINE_ETICHETTE, .Y2 = MARGINE + Altezza, .Stroke = Brushes.Black})
                _Area.Children.Add(New Line With {.X1 = MARGINE_ETICHETTE, .Y1 = MARGINE + Altezza, .X2 = MARGINE_ETICHETTE + Larghezza, .Y2 = MARGINE + Altezza, .Stroke = Brushes.Black})
                AggiungiEtichetta(MaxY, 0, MARGINE)
                AggiungiEtichetta(MinY, 0, MARGINE + Altezza - 14)
                AggiungiEtichetta(MinX, MARGINE_ETICHETTE, MARGINE + Altezza + 2)
                AggiungiEtichetta(MaxX, MARGINE_ETICHETTE + Larghezza - 40, MARGINE + Altezza + 2)

                For Each Serie As ChartPrimitive In _Primitives
                    Dim Linea As New Polyline With {.Stroke = New SolidColorBrush(Serie.Color), .StrokeThickness = 2}
                    For Each Punto As Point In Serie.Punti
                        Linea.Points.Add(Scala(Punto))
                    Next
                    _Area.Children.Add(Linea)
                Next
            End If

            For Each Serie As ChartPrimitive In _Primitives.Where(Function(p) p.ShowInLegend)
                Dim Voce As New StackPanel With {.Orientation = Orientation.Horizontal, .Margin = New Thickness(6, 0, 6, 0)}
                Voce.Children.Add(New Rectangle With {.Width = 16, .Height = 3, .Fill = New SolidColorBrush(Serie.Color), .Margin = New Thickness(0, 0, 4, 0)})
                Voce.Children.Add(New TextBlock With {.Text = Serie.Label})
                _Legenda.Children.Add(Voce)
            Next
        End Sub

        Private Sub AggiungiEtichetta(ByVal Valore As Double, ByVal X As Double, ByVal Y As Double)
            Dim Etichetta As New TextBlock With {.Text = Valore.ToString("#,##0.##", CultureInfo.CurrentCulture), .FontSize = 10}
            Canvas.SetLeft(Etichetta, X)
            Canvas.SetTop(Etichetta, Y)
            _Area.Children.Add(Etichetta)
        End Sub

#End Region

    End Class

End Namespace
