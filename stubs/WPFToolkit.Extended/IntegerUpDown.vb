' Stand-in for the Extended WPF Toolkit's IntegerUpDown (assembly WPFToolkit.Extended), as used by
' ModificaFestiviWindow and PredecessoreWindow. Only the members 008 uses: Value and Minimum.
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input

Namespace Microsoft.Windows.Controls

    ''' <summary>
    ''' Whole-number box with up and down buttons. Value is Nothing while the box is empty and
    ''' never falls below Minimum. Typed text is taken on Enter or when the box loses focus; text
    ''' that is not a whole number puts the previous value back.
    ''' </summary>
    Public Class IntegerUpDown
        Inherits UserControl

#Region "Proprietà di dipendenza"

        Friend Shared ReadOnly ValueProperty As DependencyProperty = DependencyProperty.Register("Value", GetType(Integer?), GetType(IntegerUpDown),
            New FrameworkPropertyMetadata(Nothing, FrameworkPropertyMetadataOptions.BindsTwoWayByDefault, AddressOf Value_Changed, AddressOf Value_Coerce))
        Friend Shared ReadOnly MinimumProperty As DependencyProperty = DependencyProperty.Register("Minimum", GetType(Integer), GetType(IntegerUpDown),
            New PropertyMetadata(Integer.MinValue, AddressOf Minimum_Changed))

#End Region

        Private ReadOnly _Testo As New TextBox With {.VerticalContentAlignment = VerticalAlignment.Center}

        Public Sub New()
            Dim Griglia As New Grid
            Griglia.ColumnDefinitions.Add(New ColumnDefinition())
            Griglia.ColumnDefinitions.Add(New ColumnDefinition() With {.Width = GridLength.Auto})
            Griglia.RowDefinitions.Add(New RowDefinition())
            Griglia.RowDefinitions.Add(New RowDefinition())

            Grid.SetRowSpan(_Testo, 2)
            Griglia.Children.Add(_Testo)
            AddHandler _Testo.LostFocus, Sub() LeggiTesto()
            AddHandler _Testo.KeyDown, Sub(sender As Object, e As KeyEventArgs)
                                           If e.Key = Key.Enter Then LeggiTesto()
                                       End Sub

            Dim Su As New RepeatButton With {.Content = "▲", .FontSize = 6, .Padding = New Thickness(3, 0, 3, 0), .Focusable = False}
            Grid.SetColumn(Su, 1)
            ' Each click steps by a fixed 1 in this stub. The toolkit's IntegerUpDown steps by its
            ' Increment property, which defaults to 1, and also has a Maximum, which this stub
            ' lacks.
            AddHandler Su.Click, Sub() Incrementa(1)
            Griglia.Children.Add(Su)

            Dim Giu As New RepeatButton With {.Content = "▼", .FontSize = 6, .Padding = New Thickness(3, 0, 3, 0), .Focusable = False}
            Grid.SetColumn(Giu, 1)
            Grid.SetRow(Giu, 1)
            AddHandler Giu.Click, Sub() Incrementa(-1)
            Griglia.Children.Add(Giu)

            Me.Content = Griglia
        End Sub

#Region "Proprietà"

        Public Property Value As Integer?
            Get
                Return CType(Me.GetValue(ValueProperty), Integer?)
            End Get
            Set(value As Integer?)
                Me.SetValue(ValueProperty, value)
            End Set
        End Property

        Public Property Minimum As Integer
            Get
                Return CInt(Me.GetValue(MinimumProperty))
            End Get
            Set(value As Integer)
                Me.SetValue(MinimumProperty, value)
            End Set
        End Property

#End Region

#Region "Gestione valore"

        Private Shared Function Value_Coerce(ByVal d As DependencyObject, ByVal value As Object) As Object
            Dim Valore As Integer? = CType(value, Integer?)
            Dim Minimo As Integer = CType(d, IntegerUpDown).Minimum
            If Valore.HasValue AndAlso Valore.Value < Minimo Then Return CType(Minimo, Integer?)
            Return Valore
        End Function

        Private Shared Sub Value_Changed(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
            CType(d, IntegerUpDown).MostraValore()
        End Sub

        Private Shared Sub Minimum_Changed(ByVal d As DependencyObject, ByVal e As DependencyPropertyChangedEventArgs)
            d.CoerceValue(ValueProperty)
        End Sub

        Private Sub MostraValore()
            If Me.Value.HasValue Then
                _Testo.Text = Me.Value.Value.ToString(CultureInfo.CurrentCulture)
            Else
                _Testo.Text = String.Empty
            End If
        End Sub

        Private Sub LeggiTesto()
            Dim Numero As Integer
            If String.IsNullOrWhiteSpace(_Testo.Text) Then
                Me.Value = Nothing
            ElseIf Integer.TryParse(_Testo.Text, NumberStyles.Integer, CultureInfo.CurrentCulture, Numero) Then
                Me.Value = Numero
            End If
            MostraValore()
        End Sub

        ''' <summary>
        ''' From an empty box the first step gives 0, or Minimum when that is higher.
        ''' </summary>
        Private Sub Incrementa(ByVal Passo As Integer)
            LeggiTesto()
            If Me.Value.HasValue Then
                Me.Value = Me.Value.Value + Passo
            Else
                Me.Value = Math.Max(0, Me.Minimum)
            End If
        End Sub

#End Region

    End Class

End Namespace
