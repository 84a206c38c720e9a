''' <summary>
''' Holds an item id, a first sub-item id, and an optional second sub-item id. IdSubItem2 is
''' nullable, so its absence is Nothing, while IdSubItem1 defaults to 0.
''' </summary>
Public Class IdItem
    Private _IdItem As Integer
    Private _IdSubItem1 As Integer
    Private _IdSubItem2 As Integer?

    Property IdItem As Integer
        Get
            Return _IdItem
        End Get
        Set(value As Integer)
            _IdItem = value
        End Set
    End Property

    Property IdSubItem1 As Integer
        Get
            Return _IdSubItem1
        End Get
        Set(value As Integer)
            _IdSubItem1 = value
        End Set
    End Property

    Property IdSubItem2 As Integer?
        Get
            Return _IdSubItem2
        End Get
        Set(value As Integer?)
            _IdSubItem2 = value
        End Set
    End Property

End Class
