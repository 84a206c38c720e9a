' Builds the OleDb read command for Subitem2 rows. It picks one of five SQL texts from the exact
' runtime type of the parameter object that is passed to the constructor and kept in F_Parameter.
' Every variant returns the Subitem2 columns, three per-row order totals, and the codes of the
' parent Subitem1 and Item; the variants differ only in their WHERE filter. The delete, update and
' insert builders all return Nothing, and Init stores a plain SELECT over Subitem2 in
' F_SqlGeneratingUpdateCommand.
Imports Framework.DataAccess
Imports TorreNex.Parameters
Imports System.Data.OleDb

Public Class Subitem2TableDA
	Inherits TableDataAccess

	Public Sub New(ByVal dpdtSubitem2 As Subitem2TableBaseParameter)
		MyBase.New(dpdtSubitem2)

	End Sub

	''' <summary>
	''' Each branch compares types with Is, so only an exact match counts and a subclass of a listed
	''' parameter type selects nothing. Because the five types are distinct, at most one branch
	''' assigns cmdCommand, and an unlisted type falls through to Nothing.
	''' </summary>
	Protected Overrides Function GetSelectCommand() As OleDbCommand
		Dim cmdCommand As OleDbCommand = Nothing

		' Returning early keeps the GetType calls below from running on a null reference.
		If F_Parameter Is Nothing Then Return Nothing

		'	SqlCommand per elenco dei Subitem2
		If F_Parameter.GetType Is GetType(Subitem2LoadTableParameter) Then
			' Lists every Subitem2 whose Subitem1 is not under a Progetto with ModelloBase = True,
			' which is the complement of the modello base branch further down. Each SUM subquery
			' gives NULL, not 0, for a Subitem2 with no Ordine rows: two orders worth 100 and 40
			' give Ordinato 140, and no orders give NULL. The inner joins drop any Subitem2 whose
			' Subitem1 or Item row is missing.
			cmdCommand = cmdGeneraCommand("SELECT Subitem2.*, " _
																			+ "(SELECT SUM(Ordine.ValoreOrdine) FROM Ordine WHERE Ordine.IDSubitem2 = " _
																			+ " Subitem2.IDSubitem2 ) AS Ordinato, " _
																			+ "(SELECT SUM(Ordine.ValoreVariante) FROM Ordine WHERE Ordine.IDSubitem2 = " _
																			+ " Subitem2.IDSubitem2 ) AS Variante, " _
																			+ "(SELECT SUM(Ordine.ValoreScorporo) FROM Ordine WHERE Ordine.IDSubitem2 = " _
																			+ " Subitem2.IDSubitem2 ) AS Scorporo, " _
																			+ "Item.Codice AS CodiceItem, " _
																			+ "Subitem1.Codice AS CodiceSubitem1 " _
																			+ "FROM (Subitem2 INNER JOIN Subitem1 ON Subitem2.IDSubitem1 = Subitem1.IDSubitem1) " _
																			+ "INNER JOIN Item ON Item.IDItem = Subitem1.IDItem " & _
			"WHERE Subitem2.IDSubitem1 NOT IN " & _
			"(SELECT Subitem1.IDSubitem1 FROM (Item INNER JOIN Progetto ON Progetto.IDProgetto = Item.IDProgetto) INNER JOIN Subitem1 ON Item.IDItem = Subitem1.IDItem WHERE Progetto.ModelloBase = True) " & _
			"ORDER BY Ordine", CommandType.Text)
		End If

		'	SqlCommand per il caricamento di Subitem2 per cod
		If F_Parameter.GetType Is GetType(Subitem2LoadByIdSubitem2TableParameter) Then
			cmdCommand = cmdGeneraCommand("SELECT Subitem2.*, " _
																			+ "(SELECT SUM(Ordine.ValoreOrdine) FROM Ordine WHERE Ordine.IDSubitem2 = " _
																			+ " Subitem2.IDSubitem2 ) AS Ordinato, " _
																			+ "(SELECT SUM(Ordine.ValoreVariante) FROM Ordine WHERE Ordine.IDSubitem2 = " _
																			+ " Subitem2.IDSubitem2 ) AS Variante, " _
																			+ "(SELECT SUM(Ordine.ValoreScorporo) FROM Ordine WHERE Ordine.IDSubitem2 = " _
																			+ " Subitem2.IDSubitem2 ) AS Scorporo, " _
																			+ "Item.Codice AS CodiceItem, " _
																			+ "Subitem1.Codice AS CodiceSubitem1 " _
																			+ "FROM (Subitem2 INNER JOIN Subitem1 ON Subitem2.IDSubitem1 = Subitem1.IDSubitem1) " _
																			+ "INNER JOIN Item ON Item.IDItem = Subitem1.IDItem " _
																			+ "WHERE Subitem2.IDSubitem2 = @IDSubitem2" _
																			+ " ORDER BY Subitem2.Ordine", CommandType.Text)
			' OleDb binds parameters by position rather than by name, so a single placeholder just
			' takes this one value. Any placeholder added to the SQL needs its value added in the
			' same order it appears in the text.
			cmdCommand.Parameters.AddWithValue("@IDSubitem2", CType(F_Parameter, Subitem2LoadByIdSubitem2TableParameter).intIDSubitem2)
		End If

		'	SqlCommand per il caricamento di Subitem2 per IDSubitem1
		If F_Parameter.GetType Is GetType(Subitem2LoadByIDSubitem1TableParameter) Then
			cmdCommand = cmdGeneraCommand("SELECT Subitem2.*, " _
																			+ "(SELECT SUM(Ordine.ValoreOrdine) FROM Ordine WHERE Ordine.IDSubitem2 = " _
																			+ " Subitem2.IDSubitem2 ) AS Ordinato, " _
																			+ "(SELECT SUM(Ordine.ValoreVariante) FROM Ordine WHERE Ordine.IDSubitem2 = " _
																			+ " Subitem2.IDSubitem2 ) AS Variante, " _
																			+ "(SELECT SUM(Ordine.ValoreScorporo) FROM Ordine WHERE Ordine.IDSubitem2 = " _
																			+ " Subitem2.IDSubitem2 ) AS Scorporo, " _
																			+ "Item.Codice AS CodiceItem, " _
																			+ "Subitem1.Codice AS CodiceSubitem1 " _
																			+ "FROM (Subitem2 INNER JOIN Subitem1 ON Subitem2.IDSubitem1 = Subitem1.IDSubitem1) " _
																			+ "INNER JOIN Item ON Item.IDItem = Subitem1.IDItem " _
																			+ "WHERE Subitem2.IDSubitem1 = @IDSubitem1" _
																			+ " ORDER BY Subitem2.Ordine", CommandType.Text)
			' Filters on the parent key, so all children of one Subitem1 come back sorted by
			' Subitem2.Ordine.
			cmdCommand.Parameters.AddWithValue("@IDSubitem1", CType(F_Parameter, Subitem2LoadByIDSubitem1TableParameter).intIDSubitem1)
		End If

		'	SqlCommand per il caricamento di Subitem2 per IDProgetto
		If F_Parameter.GetType Is GetType(Subitem2LoadByIDProgettoTableParameter) Then
			' The IN subquery collects every Subitem1 under any Item of the given Progetto, so the
			' Progetto is reached through Item and not through a column of Subitem2.
			cmdCommand = cmdGeneraCommand("SELECT Subitem2.*, " _
																			+ "(SELECT SUM(Ordine.ValoreOrdine) FROM Ordine WHERE Ordine.IDSubitem2 = " _
																			+ " Subitem2.IDSubitem2 ) AS Ordinato, " _
																			+ "(SELECT SUM(Ordine.ValoreVariante) FROM Ordine WHERE Ordine.IDSubitem2 = " _
																			+ " Subitem2.IDSubitem2 ) AS Variante, " _
																			+ "(SELECT SUM(Ordine.ValoreScorporo) FROM Ordine WHERE Ordine.IDSubitem2 = " _
																			+ " Subitem2.IDSubitem2 ) AS Scorporo, " _
																			+ "Item.Codice AS CodiceItem, " _
																			+ "Subitem1.Codice AS CodiceSubitem1 " _
																			+ "FROM (Subitem2 INNER JOIN Subitem1 ON Subitem2.IDSubitem1 = Subitem1.IDSubitem1) " _
																			+ "INNER JOIN Item ON Item.IDItem = Subitem1.IDItem " _
																			+ "WHERE Subitem2.IDSubitem1 IN " _
																			+ "(SELECT Subitem1.IDSubitem1 FROM Subitem1 INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Item.IDProgetto = @IDProgetto) " _
																			+ "ORDER BY Subitem2.Ordine", CommandType.Text)
			cmdCommand.Parameters.AddWithValue("@IDProgetto", CType(F_Parameter, Subitem2LoadByIDProgettoTableParameter).intIDProgetto)
		End If

		'	SqlCommand per il caricamento del modello base
		If F_Parameter.GetType Is GetType(Subitem2LoadModelloBaseTableParameter) Then
			' Same columns as the other branches, restricted to Subitem2 rows under a Progetto
			' flagged ModelloBase = True. No parameter is added because the filter is a constant.
			cmdCommand = cmdGeneraCommand("SELECT Subitem2.*, " _
																			+ "(SELECT SUM(Ordine.ValoreOrdine) FROM Ordine WHERE Ordine.IDSubitem2 = " _
																			+ " Subitem2.IDSubitem2 ) AS Ordinato, " _
																			+ "(SELECT SUM(Ordine.ValoreVariante) FROM Ordine WHERE Ordine.IDSubitem2 = " _
																			+ " Subitem2.IDSubitem2 ) AS Variante, " _
																			+ "(SELECT SUM(Ordine.ValoreScorporo) FROM Ordine WHERE Ordine.IDSubitem2 = " _
																			+ " Subitem2.IDSubitem2 ) AS Scorporo, " _
																			+ "Item.Codice AS CodiceItem, " _
																			+ "Subitem1.Codice AS CodiceSubitem1 " _
																			+ "FROM (Subitem2 INNER JOIN Subitem1 ON Subitem2.IDSubitem1 = Subitem1.IDSubitem1) " _
																			+ "INNER JOIN Item ON Item.IDItem = Subitem1.IDItem " _
																			+ "WHERE Subitem2.IDSubitem1 IN " _
																			+ "(SELECT Subitem1.IDSubitem1 FROM (Item INNER JOIN Progetto ON Progetto.IDProgetto = Item.IDProgetto) INNER JOIN Subitem1 ON Item.IDItem = Subitem1.IDItem WHERE Progetto.ModelloBase = True) " _
																			+ "ORDER BY Subitem2.Ordine", CommandType.Text)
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

	''' <summary>
	''' Stores the bare table text, without the order totals and joined codes that the select
	''' branches add.
	''' </summary>
	Protected Overrides Sub Init()
		F_SqlGeneratingUpdateCommand = "SELECT * FROM Subitem2"
	End Sub

End Class
