''' <summary>
''' Plain holders: ComboBoxItem pairs an untyped Id with display Text, and DatiItem bundles an
''' IdItem with a LavoriFinanziarioDataSet.
''' </summary>
Public Structure ComboBoxItem
    Public Property Id

    Private _Text As String
    Public Property Text
        Get
            Return _Text
        End Get
        Set(value)
            _Text = value
        End Set
    End Property
End Structure


Public Class DatiItem
    Public Property Id As New IdItem
    Public Property Datasource As Data.LavoriFinanziarioDataSet
End Class
