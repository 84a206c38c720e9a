' Turns three values from a MultiBinding into a WPF Color, reading them in order as the red, green
' and blue bytes.
Imports System.Windows.Data
Public Class RgbConverter
    Implements IMultiValueConverter
#Region "IMultiValueConverter Membri di"
    Public Function Convert(ByVal values() As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IMultiValueConverter.Convert
        ' Each value goes through Convert.ToByte, so 255 passes, 256 throws OverflowException, and
        ' 12.6 rounds to 13.
        Return System.Windows.Media.Color.FromRgb(System.Convert.ToByte(values(0)), System.Convert.ToByte(values(1)), System.Convert.ToByte(values(2)))
    End Function
    Public Function ConvertBack(ByVal value As Object, ByVal targetTypes() As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object() Implements System.Windows.Data.IMultiValueConverter.ConvertBack
        Throw New NotImplementedException
    End Function
#End Region
End Class
