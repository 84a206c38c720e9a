' Holds a cell's display text in the lblValore label and a separate numeric value, which changing
' the text does not update.
Imports System.Windows.Controls
Imports TorreNex.Business

Public Class GridCellControl

    Private _ValoreNumerico As Double

    Property Valore As String
        Get
            Return Me.lblValore.Content
        End Get
        Set(ByVal value As String)
            Me.lblValore.Content = value
        End Set
    End Property

    Public Property ValoreNumerico As Double
        Get
            Return _ValoreNumerico
        End Get
        Set(ByVal value As Double)
            _ValoreNumerico = value
        End Set
    End Property

End Class
