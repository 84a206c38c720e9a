' A reusable labelled numeric field, made of a label (lblEtichetta) and a text box (txtValore).
' Its properties wrap the label text, the bold state, the read-only state and the numeric value.
' FormatoValore controls how numbers are shown, both when Valore is set and when the box loses
' focus. Valore parses the trimmed text and falls back to 0, and IsValoreValido lets callers tell
' a real zero from invalid input.
Option Explicit On
Imports System.Windows

Public Class SILOSMControl

    ''' <summary>
    ''' Changing this format affects later formatting only; text already in the box is not
    ''' reformatted.
    ''' </summary>
    Private _FormatoValore As String = "#,##0.00"
    Private _ID As Integer = 0

#Region "Listener degli eventi"
    ''' <summary>
    ''' Only numeric text is reformatted, for example "1234,5" or "1234.5" depending on culture.
    ''' Anything else is left as typed so IsValoreValido can report it.
    ''' </summary>
    Private Sub txtValore_LostFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles txtValore.LostFocus
        If IsNumeric(txtValore.Text) Then
            txtValore.Text = CDbl(txtValore.Text).ToString(_FormatoValore)
        End If
    End Sub
#End Region
#Region "Property pubbliche"
    Public Property ID() As Integer
        Get
            Return _ID
        End Get
        Set(ByVal value As Integer)
            _ID = value
        End Set
    End Property
    Public Property Etichetta() As String
        Get
            Return CStr(lblEtichetta.Content)
        End Get
        Set(ByVal value As String)
            lblEtichetta.Content = value
        End Set
    End Property
    Public Property FormatoValore() As String
        Get
            Return _FormatoValore
        End Get
        Set(ByVal value As String)
            _FormatoValore = value
        End Set
    End Property
    Public Property IsReadOnlyValore() As Boolean
        Get
            Return txtValore.IsReadOnly
        End Get
        Set(ByVal value As Boolean)
            txtValore.IsReadOnly = value
            ' The silver background marks the box as read-only, and white marks it as editable.
            txtValore.Background = CType(IIf(value, System.Windows.Media.Brushes.Silver, System.Windows.Media.Brushes.White), System.Windows.Media.Brush)
        End Set
    End Property
    Public ReadOnly Property IsValoreValido() As Boolean
        Get
            Return IsNumeric(txtValore.Text.Trim)
        End Get
    End Property
    Public Property Valore() As Double
        Get
            ' Non-numeric text yields 0, the same result as a genuine zero, so check
            ' IsValoreValido first when that difference matters.
            If IsNumeric(txtValore.Text.Trim) Then
                Return CDbl(txtValore.Text.Trim)
            Else
                Return 0
            End If
        End Get
        Set(ByVal value As Double)
            txtValore.Text = value.ToString(_FormatoValore)
        End Set
    End Property
    ''' <summary>
    ''' Gets or sets the raw text with no parsing or formatting applied.
    ''' </summary>
    Public Property ValoreTesto() As String
        Get
            Return txtValore.Text
        End Get
        Set(ByVal value As String)
            txtValore.Text = value
        End Set
    End Property
    Public Property IsGrassetto() As Boolean
        Get
            ' The getter reads only the label's weight, while the setter changes both the label
            ' and the text box.
            Return lblEtichetta.FontWeight = FontWeights.Bold
        End Get
        Set(ByVal value As Boolean)
            lblEtichetta.FontWeight = CType(IIf(value, FontWeights.Bold, FontWeights.Normal), FontWeight)
            txtValore.FontWeight = CType(IIf(value, FontWeights.Bold, FontWeights.Normal), FontWeight)
        End Set
    End Property
#End Region

End Class
