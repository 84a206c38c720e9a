''' <summary>
''' Base of every typed row. After the DataRow is built it calls InizializzaOggetti, where the row
''' creates its four helpers (typed items, raw items, IsNull and SetNull).
''' </summary>
Public MustInherit Class clsDataRow
    Inherits DataRow

    Protected F_TypedRow As clsDataRowTypedItems
    Protected F_NoTypedRow As clsDataRowItems
    Protected F_IsNullItem As DataRowIsNullItem
    Protected F_SetNullItem As DataRowSetNullItem

    Protected Sub New(ByVal builder As DataRowBuilder)
        MyBase.New(builder)
        InizializzaOggetti()
    End Sub

    Protected Overridable Sub InizializzaOggetti()
    End Sub

End Class

''' <summary>
''' Common base of the helpers bound to one row.
''' </summary>
Public MustInherit Class clsDataRowItem

    Protected F_Record As DataRow

    Protected Sub New()
    End Sub

    Protected Sub New(ByVal dtrwRecord As DataRow)
        F_Record = dtrwRecord
    End Sub

End Class

Public MustInherit Class clsDataRowTypedItems
    Inherits clsDataRowItem

    Protected Sub New()
    End Sub

    Protected Sub New(ByVal dtrwRecord As DataRow)
        MyBase.New(dtrwRecord)
    End Sub

    '''<summary>
    '''Valore del campo; se il campo è DBNull restituisce objValoreSeNullo (di norma Nothing, cioè il
    '''valore predefinito del tipo dopo la conversione).
    '''</summary>
    Protected Function RestituisciValoreCampo(ByVal dtclmnColonna As DataColumn, Optional ByVal objValoreSeNullo As Object = Nothing) As Object
        Dim objValore As Object = F_Record(dtclmnColonna)
        If IsDBNull(objValore) Then Return objValoreSeNullo
        Return objValore
    End Function

End Class

Public MustInherit Class clsDataRowItems
    Inherits clsDataRowItem

    Protected Sub New()
    End Sub

    Protected Sub New(ByVal dtrwRecord As DataRow)
        MyBase.New(dtrwRecord)
    End Sub

End Class

Public MustInherit Class DataRowIsNullItem
    Inherits clsDataRowItem

    Protected Sub New()
    End Sub

    Protected Sub New(ByVal dtrwRecord As DataRow)
        MyBase.New(dtrwRecord)
    End Sub

End Class

Public MustInherit Class DataRowSetNullItem
    Inherits clsDataRowItem

    Protected Sub New()
    End Sub

    Protected Sub New(ByVal dtrwRecord As DataRow)
        MyBase.New(dtrwRecord)
    End Sub

End Class
