' Produces budget rows for Subitem1. Each row carries its own CostoPrevisto, a CostoPrevistoTotale
' that adds the costs of its Subitem2 children, and Figli, the count of those children. The list,
' by-IDItem and by-IDProgetto variants wrap one derived table Table1 and differ only in the outer
' WHERE. The delete, update and insert builders return Nothing, and Init stores a plain column
' SELECT over Subitem1.
Imports Framework.DataAccess
Imports TorreNex.Parameters
Imports System.Data.OleDb

Public Class ViewBudgetSubitem1TableDA
	Inherits TableDataAccess

	Public Sub New(ByVal dpdtViewBudgetSubitem1 As ViewBudgetSubitem1TableBaseParameter)
		MyBase.New(dpdtViewBudgetSubitem1)

	End Sub

	Protected Overrides Function GetSelectCommand() As OleDbCommand
		Dim cmdCommand As OleDbCommand = Nothing

		' Returns Nothing for a null parameter before GetType is reached, and any parameter type
		' not listed below also yields Nothing.
		If F_Parameter Is Nothing Then Return Nothing

		'	SqlCommand per elenco di ViewBudgetSubitem1
		If F_Parameter.GetType Is GetType(ViewBudgetSubitem1LoadTableParameter) Then
			' CostoPrevisto is returned raw and may be NULL, while CostoPrevistoTotale counts
			' NULLs as 0. A Subitem1 with NULL cost and children costing 20 and 30 gives
			' CostoPrevisto NULL, CostoPrevistoTotale 50 and Figli 2. With no children, the total
			' is just its own cost and Figli is 0.
			cmdCommand = cmdGeneraCommand("SELECT IDSubitem1, IDItem, Descrizione, Ordine, CostoPrevisto, " _
																			+ vbCrLf + "IIF(IsNull(Subitem1.CostoPrevisto),0,Subitem1.CostoPrevisto) + IIf(IsNull(CostoPrevistoSubitem2),0,CostoPrevistoSubitem2) AS CostoPrevistoTotale, (SELECT COUNT(*) FROM Subitem2 WHERE Subitem2.IDSubitem1 = Subitem1.IDSubitem1) AS Figli" _
																			+ vbCrLf + "FROM (SELECT " _
																			+ vbCrLf + "Subitem1.*, " _
																			+ vbCrLf + "(SELECT SUM(IIF(IsNull(Subitem2.CostoPrevisto),0,Subitem2.CostoPrevisto)) FROM Subitem2 WHERE Subitem2.IDSubitem1 = Subitem1.IDSubitem1) AS CostoPrevistoSubitem2" _
																			+ vbCrLf + "FROM Subitem1" _
																			+ ")  AS Table1", CommandType.Text)
		End If

		'	SqlCommand per il caricamento dei Subitem1
		If F_Parameter.GetType Is GetType(ViewBudgetSubitem1LoadByIDItemTableParameter) Then
			' The IDItem filter is applied outside Table1, after the per-Subitem1 child totals
			' have been computed.
			cmdCommand = cmdGeneraCommand("SELECT IDSubitem1, IDItem, Descrizione, Ordine, CostoPrevisto, " _
																			+ vbCrLf + "IIF(IsNull(Subitem1.CostoPrevisto),0,Subitem1.CostoPrevisto) + IIf(IsNull(CostoPrevistoSubitem2),0,CostoPrevistoSubitem2) AS CostoPrevistoTotale, (SELECT COUNT(*) FROM Subitem2 WHERE Subitem2.IDSubitem1 = Subitem1.IDSubitem1) AS Figli" _
																			+ vbCrLf + "FROM (SELECT " _
																			+ vbCrLf + "Subitem1.*, " _
																			+ vbCrLf + "(SELECT SUM(IIF(IsNull(Subitem2.CostoPrevisto),0,Subitem2.CostoPrevisto)) FROM Subitem2 WHERE Subitem2.IDSubitem1 = Subitem1.IDSubitem1) AS CostoPrevistoSubitem2" _
																			+ vbCrLf + "FROM Subitem1" _
																			+ ")  AS Table1 WHERE IDItem = @IDItem", CommandType.Text)
			cmdCommand.Parameters.AddWithValue("@IDItem", CType(F_Parameter, ViewBudgetSubitem1LoadByIDItemTableParameter).intIDItem)
		End If

		'	SqlCommand per il caricamento dei Subitem1
		If F_Parameter.GetType Is GetType(ViewBudgetSubitem1LoadByIDProgettoTableParameter) Then
			' The Progetto is reached through Item: the IN subquery collects every IDItem of the
			' Progetto, and all Subitem1 rows of those Items are returned.
			cmdCommand = cmdGeneraCommand("SELECT IDSubitem1, IDItem, Descrizione, Ordine, CostoPrevisto, " _
																			+ vbCrLf + "IIF(IsNull(Subitem1.CostoPrevisto),0,Subitem1.CostoPrevisto) + IIf(IsNull(CostoPrevistoSubitem2),0,CostoPrevistoSubitem2) AS CostoPrevistoTotale, (SELECT COUNT(*) FROM Subitem2 WHERE Subitem2.IDSubitem1 = Subitem1.IDSubitem1) AS Figli" _
																			+ vbCrLf + "FROM (SELECT " _
																			+ vbCrLf + "Subitem1.*, " _
																			+ vbCrLf + "(SELECT SUM(IIF(IsNull(Subitem2.CostoPrevisto),0,Subitem2.CostoPrevisto)) FROM Subitem2 WHERE Subitem2.IDSubitem1 = Subitem1.IDSubitem1) AS CostoPrevistoSubitem2" _
																			+ vbCrLf + "FROM Subitem1" _
																			+ ")  AS Table1 WHERE IDItem IN (SELECT IDItem FROM Item WHERE IDProgetto = @IDProgetto)", CommandType.Text)
			' OleDb binds by position, so the value fills the single placeholder. Any further
			' filter value must be added in the order its placeholder appears.
			cmdCommand.Parameters.AddWithValue("@IDProgetto", CType(F_Parameter, ViewBudgetSubitem1LoadByIDProgettoTableParameter).intIDProgetto)
		End If

		Return cmdCommand
	End Function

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
		' The stored text lists only the plain Subitem1 columns, without CostoPrevistoTotale or
		' Figli.
		F_SqlGeneratingUpdateCommand = "SELECT IDSubitem1, IDItem,Descrizione, Ordine, CostoPrevisto FROM Subitem1"
	End Sub

End Class
