' Window code-behind whose only handler closes the window when a routed event fires.
Imports System.Windows
Imports System.Windows.Controls

Public Class InformazioniWindow

  Private Sub btnOK_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
    Close()
  End Sub

End Class
