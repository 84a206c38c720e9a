' Produces one budget row per Item, with a forecast cost summed from the Item's Subitem1 rows and
' their Subitem2 rows. It can return all Items, one Item by IDItem, or every Item of one Progetto.
' All three variants share one derived table Table1 that computes the two partial totals per Item,
' and so does the text Init stores in F_SqlGeneratingUpdateCommand; they differ only in the WHERE
' applied outside it. The delete, update and insert builders return Nothing.
Imports Framework.DataAccess
Imports TorreNex.Parameters
Imports System.Data.OleDb

Public Class ViewBudgetItemTableDA
	Inherits TableDataAccess

	Public Sub New(ByVal dpdtViewBudgetItem As ViewBudgetItemTableBaseParameter)
		MyBase.New(dpdtViewBudgetItem)

	End Sub

	''' <summary>
	''' The branch is chosen by the exact runtime type of F_Parameter, and a null or unlisted
	''' parameter leaves the result Nothing.
	''' </summary>
	Protected Overrides Function GetSelectCommand() As OleDbCommand
		Dim cmdCommand As OleDbCommand = Nothing

		If F_Parameter Is Nothing Then Return Nothing

		'	SqlCommand per elenco di ViewBudgetItem
		If F_Parameter.GetType Is GetType(ViewBudgetItemLoadTableParameter) Then
			' CostoPrevisto adds the item's Subitem1 costs to the costs of every Subitem2
			' under those Subitem1. Null costs count as 0 inside each SUM. Both totals are
			' guarded again because SUM returns NULL for an item without such rows.
			' Example: Subitem1 costs 100 and 50, with Subitem2 costs 30 and NULL, give 150 +
			' 30 = 180.
			cmdCommand = cmdGeneraCommand("SELECT IDItem, IDProgetto, Descrizione, Ordine, IIf(IsNull(CostoPrevistoSubitem1),0,CostoPrevistoSubitem1) + IIf(IsNull(CostoPrevistoSubitem2),0,CostoPrevistoSubitem2) AS CostoPrevisto" _
																			+ vbCrLf + "FROM (SELECT " _
																			+ vbCrLf + "Item.*, " _
																			+ vbCrLf + "(SELECT SUM(IIF(IsNull(Subitem1.CostoPrevisto),0,Subitem1.CostoPrevisto)) FROM Subitem1 WHERE Subitem1.IDItem = Item.IDItem) AS CostoPrevistoSubitem1, " _
																			+ vbCrLf + "(SELECT SUM(IIF(IsNull(Subitem2.CostoPrevisto),0,Subitem2.CostoPrevisto)) FROM Subitem2 INNER JOIN Subitem1 ON Subitem2.IDSubitem1 = Subitem1.IDSubitem1 WHERE Subitem1.IDItem = Item.IDItem) AS CostoPrevistoSubitem2" _
																			+ vbCrLf + "FROM Item" _
																			+ ")  AS Table1", CommandType.Text)
		End If

		'	SqlCommand per il caricamento di ViewBudgetItem per IDItem
		If F_Parameter.GetType Is GetType(ViewBudgetItemLoadByIDItemTableParameter) Then
			' The filter sits outside Table1, so the subqueries total each Item's costs before the
			' single row for @IDItem is picked. An unknown IDItem gives an empty result, not a row
			' with cost 0.
			cmdCommand = cmdGeneraCommand("SELECT IDItem, IDProgetto, Descrizione, Ordine, IIf(IsNull(CostoPrevistoSubitem1),0,CostoPrevistoSubitem1) + IIf(IsNull(CostoPrevistoSubitem2),0,CostoPrevistoSubitem2) AS CostoPrevisto" _
																			+ vbCrLf + "FROM (SELECT " _
																			+ vbCrLf + "Item.*, " _
																			+ vbCrLf + "(SELECT SUM(IIF(IsNull(Subitem1.CostoPrevisto),0,Subitem1.CostoPrevisto)) FROM Subitem1 WHERE Subitem1.IDItem = Item.IDItem) AS CostoPrevistoSubitem1, " _
																			+ vbCrLf + "(SELECT SUM(IIF(IsNull(Subitem2.CostoPrevisto),0,Subitem2.CostoPrevisto)) FROM Subitem2 INNER JOIN Subitem1 ON Subitem2.IDSubitem1 = Subitem1.IDSubitem1 WHERE Subitem1.IDItem = Item.IDItem) AS CostoPrevistoSubitem2" _
																			+ vbCrLf + "FROM Item" _
																			+ ")  AS Table1 WHERE IDItem = @IDItem", CommandType.Text)
			' OleDb binds by position, so this one value fills the single placeholder whatever its
			' name. A second filter would need its value added in placeholder order.
			cmdCommand.Parameters.AddWithValue("@IDItem", CType(F_Parameter, ViewBudgetItemLoadByIDItemTableParameter).intIDItem)
		End If

		'	SqlCommand per il caricamento di ViewBudgetItem per IDProgetto
		If F_Parameter.GetType Is GetType(ViewBudgetItemLoadByIDProgettoTableParameter) Then
			' IDProgetto comes from Item.*, so every Item of the Progetto is returned, each with
			' its own total. An Item with no Subitem1 rows still appears, with CostoPrevisto 0,
			' because both partial sums are guarded against NULL.
			cmdCommand = cmdGeneraCommand("SELECT IDItem, IDProgetto, Descrizione, Ordine, IIf(IsNull(CostoPrevistoSubitem1),0,CostoPrevistoSubitem1) + IIf(IsNull(CostoPrevistoSubitem2),0,CostoPrevistoSubitem2) AS CostoPrevisto" _
																			+ vbCrLf + "FROM (SELECT " _
																			+ vbCrLf + "Item.*, " _
																			+ vbCrLf + "(SELECT SUM(IIF(IsNull(Subitem1.CostoPrevisto),0,Subitem1.CostoPrevisto)) FROM Subitem1 WHERE Subitem1.IDItem = Item.IDItem) AS CostoPrevistoSubitem1, " _
																			+ vbCrLf + "(SELECT SUM(IIF(IsNull(Subitem2.CostoPrevisto),0,Subitem2.CostoPrevisto)) FROM Subitem2 INNER JOIN Subitem1 ON Subitem2.IDSubitem1 = Subitem1.IDSubitem1 WHERE Subitem1.IDItem = Item.IDItem) AS CostoPrevistoSubitem2" _
																			+ vbCrLf + "FROM Item" _
																			+ ")  AS Table1 WHERE IDProgetto = @IDProgetto", CommandType.Text)
			' The cast to the typed parameter cannot fail here, because the branch has already
			' checked the exact type.
			cmdCommand.Parameters.AddWithValue("@IDProgetto", CType(F_Parameter, ViewBudgetItemLoadByIDProgettoTableParameter).intIDProgetto)
		End If

		Return cmdCommand
	End Function

	''' <summary>
	''' This builder returns Nothing, and so do the update and insert builders below.
	''' </summary>
	Protected Overrides Function GetDeleteCommand() As OleDbCommand
		Dim cmdCommand As OleDbCommand = Nothing

		Return cmdCommand
	End Function

	Protected Overrides Function GetUpdateCommand() As OleDbCommand
		Dim cmdCommand As OleDbCommand = Nothing

		Return cmdCommand
	End Function

	Protected Overrides Function GetInsertCommand() As OleDbCommand
		Dim cmdCommand As OleDbCommand = Nothing

		Return cmdCommand
	End Function

	Protected Overrides Sub Init()
		' Stores the same unfiltered text as the list branch, derived totals included.
		F_SqlGeneratingUpdateCommand = "SELECT IDItem, IDProgetto, Descrizione, Ordine, IIf(IsNull(CostoPrevistoSubitem1),0,CostoPrevistoSubitem1) + IIf(IsNull(CostoPrevistoSubitem2),0,CostoPrevistoSubitem2) AS CostoPrevisto" _
																			+ vbCrLf + "FROM (SELECT " _
																			+ vbCrLf + "Item.*, " _
																			+ vbCrLf + "(SELECT SUM(IIF(IsNull(Subitem1.CostoPrevisto),0,Subitem1.CostoPrevisto)) FROM Subitem1 WHERE Subitem1.IDItem = Item.IDItem) AS CostoPrevistoSubitem1, " _
																			+ vbCrLf + "(SELECT SUM(IIF(IsNull(Subitem2.CostoPrevisto),0,Subitem2.CostoPrevisto)) FROM Subitem2 INNER JOIN Subitem1 ON Subitem2.IDSubitem1 = Subitem1.IDSubitem1 WHERE Subitem1.IDItem = Item.IDItem) AS CostoPrevistoSubitem2" _
																			+ vbCrLf + "FROM Item" _
																			+ ")  AS Table1"

	End Sub

End Class
