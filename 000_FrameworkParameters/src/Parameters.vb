' -----------------------------------------------------------------------------
' Base classes of every parameter that selects what a TableDataAccess,
' DataSetDataAccess or CommandDataAccess loads or runs.
' The data access layer tells them apart by their exact type.
' -----------------------------------------------------------------------------
Public MustInherit Class BaseParameter

    ''' <summary>
    ''' Name written in the error log ("Tabella Parametro: ...").
    ''' </summary>
    Public ReadOnly Property GetParameterName() As String
        Get
            Return Me.GetType().Name
        End Get
    End Property

End Class

Public MustInherit Class DataTableParameter
    Inherits BaseParameter
End Class

Public MustInherit Class DataSetParameter
    Inherits BaseParameter
End Class

Public MustInherit Class CommandParameter
    Inherits BaseParameter
End Class
