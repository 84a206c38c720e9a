' Extends the library's predecessor link with LagInDays, which reads and writes the inherited Lag
' TimeSpan as a day count, so 1.5 days is stored as 36 hours. A PropertyChanged event is declared
' for bindings.
Imports DlhSoft.Windows.Data
Imports System.ComponentModel

Public Class CustomPredecessorItem
    Inherits PredecessorItem
    Implements INotifyPropertyChanged
#Region "Property"

    Public Property LagInDays As Double
        Get
            Return Me.Lag.TotalHours / 24
        End Get
        Set(value As Double)
            Lag = TimeSpan.FromHours(value * 24)
        End Set
    End Property
#End Region

#Region "INotifyPropertyChanged Members"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Private Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub

#End Region


End Class
