' Concrete Progetto business object adding RicalcolaNonOrdinato, which sets NonOrdinato on every
' Subitem1 and Subitem2 row to CostoPrevisto divided by the row's KCalcoloOreStandard, or by the
' first Progetto row's factor when the row's own is null.
Imports Framework.Business
Public Class ProgettoBusiness
	Inherits ProgettoBaseBusiness

#Region " Metodi da personalizzare "
	Public Sub New(ByVal parametro As Parameters.ProgettoDataSetBaseParameter)
		MyBase.New(parametro)
	End Sub
#End Region

	Public Sub RicalcolaNonOrdinato()
		' The fallback factor is read once from the first Progetto row, so that row must be loaded
		' before calling.
		Dim kOreStandard As Double = Data.TypedTables.Progetto.TypedRows(0).TypedItems.KCalcoloOreStandard
		For Each r As Data.Subitem1TypedRow In Data.TypedTables.Subitem1.Rows
			' Only null falls back; a row factor of 0 is not null and gives NonOrdinato 0, not the
			' project value.
			If (r.IsNull.KCalcoloOreStandard) Then
				' A zero factor gives 0 instead of a division by zero.
				If kOreStandard = 0 Then
					If r.TypedItems.NonOrdinato <> 0 Then
						r.TypedItems.NonOrdinato = 0
					End If
				Else
					' Example: CostoPrevisto 1200 with factor 40 gives 30; the write happens only
					' when the value differs.
					If r.TypedItems.NonOrdinato <> r.TypedItems.CostoPrevisto / kOreStandard Then
						r.TypedItems.NonOrdinato = r.TypedItems.CostoPrevisto / kOreStandard
					End If
				End If
			Else
				If r.TypedItems.KCalcoloOreStandard = 0 Then
					If r.TypedItems.NonOrdinato <> 0 Then
						r.TypedItems.NonOrdinato = 0
					End If
				Else
					If r.TypedItems.NonOrdinato <> r.TypedItems.CostoPrevisto / r.TypedItems.KCalcoloOreStandard Then
						r.TypedItems.NonOrdinato = r.TypedItems.CostoPrevisto / r.TypedItems.KCalcoloOreStandard
					End If
				End If
			End If
		Next
		For Each r As Data.Subitem2TypedRow In Data.TypedTables.Subitem2.Rows
			If (r.IsNull.KCalcoloOreStandard) Then
				If kOreStandard = 0 Then
					If r.TypedItems.NonOrdinato <> 0 Then
						r.TypedItems.NonOrdinato = 0
					End If
				Else
					If r.TypedItems.NonOrdinato <> r.TypedItems.CostoPrevisto / kOreStandard Then
						r.TypedItems.NonOrdinato = r.TypedItems.CostoPrevisto / kOreStandard
					End If
				End If
			Else
				If r.TypedItems.KCalcoloOreStandard = 0 Then
					If r.TypedItems.NonOrdinato <> 0 Then
						r.TypedItems.NonOrdinato = 0
					End If
				Else
					If r.TypedItems.NonOrdinato <> r.TypedItems.CostoPrevisto / r.TypedItems.KCalcoloOreStandard Then
						r.TypedItems.NonOrdinato = r.TypedItems.CostoPrevisto / r.TypedItems.KCalcoloOreStandard
					End If
				End If
			End If
		Next
	End Sub

End Class
