Imports Framework.DataAccess
Imports TorreNex.Parameters
Imports System.Data.OleDb

''' <summary>
''' Read-only access to Subitem1 rows. Each row comes with its order totals and the code of its
''' parent Item.
''' </summary>
Public Class Subitem1TableDA
	Inherits TableDataAccess

	Public Sub New(ByVal dpdtSubitem1 As Subitem1TableBaseParameter)
		MyBase.New(dpdtSubitem1)

	End Sub

	''' <summary>
	''' The query is picked by the exact runtime type of F_Parameter. Any unlisted type leaves the
	''' result Nothing. Ordinato, Variante and Scorporo sum every order of the Subitem1, those
	''' placed on one of its Subitem2 included, and are NULL when it has no orders.
	''' </summary>
	Protected Overrides Function GetSelectCommand() As OleDbCommand
		Dim cmdCommand As OleDbCommand = Nothing

		' Checked before GetType, which would throw on a null parameter.
		If F_Parameter Is Nothing Then Return Nothing

		'	SqlCommand per il caricamento dei Subitem1 per IDProgetto
		If F_Parameter.GetType Is GetType(Subitem1LoadByIDProgettoTableParameter) Then
			cmdCommand = cmdGeneraCommand("SELECT Subitem1.*, " _
																			+ "(SELECT SUM(Ordine.ValoreOrdine) FROM Ordine WHERE Ordine.IDSubitem1 = " _
																			+ " Subitem1.IDSubitem1 ) AS Ordinato, " _
																			+ "(SELECT SUM(Ordine.ValoreVariante) FROM Ordine WHERE Ordine.IDSubitem1 = " _
																			+ " Subitem1.IDSubitem1 ) AS Variante, " _
																			+ "(SELECT SUM(Ordine.ValoreScorporo) FROM Ordine WHERE Ordine.IDSubitem1 = " _
																			+ " Subitem1.IDSubitem1 ) AS Scorporo, " _
																			+ "Item.Codice AS CodiceItem " _
																			+ "FROM Subitem1 INNER JOIN Item ON Item.IDItem = Subitem1.IDItem " _
																			+ "WHERE Item.IDProgetto = @IDProgetto" _
																			+ " ORDER BY Subitem1.Ordine", CommandType.Text)
			cmdCommand.Parameters.AddWithValue("@IDProgetto", CType(F_Parameter, Subitem1LoadByIDProgettoTableParameter).intIDProgetto)
		End If

		'	SqlCommand per il caricamento di Subitem1 per cod
		If F_Parameter.GetType Is GetType(Subitem1LoadByIdSubitem1TableParameter) Then
			cmdCommand = cmdGeneraCommand("SELECT Subitem1.*, " _
																			+ "(SELECT SUM(Ordine.ValoreOrdine) FROM Ordine WHERE Ordine.IDSubitem1 = " _
																			+ " Subitem1.IDSubitem1 ) AS Ordinato, " _
																			+ "(SELECT SUM(Ordine.ValoreVariante) FROM Ordine WHERE Ordine.IDSubitem1 = " _
																			+ " Subitem1.IDSubitem1 ) AS Variante, " _
																			+ "(SELECT SUM(Ordine.ValoreScorporo) FROM Ordine WHERE Ordine.IDSubitem1 = " _
																			+ " Subitem1.IDSubitem1 ) AS Scorporo, " _
																			+ "Item.Codice AS CodiceItem " _
																			+ "FROM Subitem1 INNER JOIN Item ON Item.IDItem = Subitem1.IDItem " _
																			+ "WHERE Subitem1.IDSubitem1 = @IDSubitem1" _
																			+ " ORDER BY Subitem1.Ordine", CommandType.Text)
			cmdCommand.Parameters.AddWithValue("@IDSubitem1", CType(F_Parameter, Subitem1LoadByIdSubitem1TableParameter).intIDSubitem1)
		End If

		'	SqlCommand per il caricamento del Subitem1 padre di un Subitem2
		If F_Parameter.GetType Is GetType(Subitem1LoadByIdSubitem2TableParameter) Then
			' TOP 1 keeps the inner lookup scalar for the = comparison. An unknown IDSubitem2
			' yields Null and so no rows.
			cmdCommand = cmdGeneraCommand("SELECT Subitem1.*, " _
																			+ "(SELECT SUM(Ordine.ValoreOrdine) FROM Ordine WHERE Ordine.IDSubitem1 = " _
																			+ " Subitem1.IDSubitem1 ) AS Ordinato, " _
																			+ "(SELECT SUM(Ordine.ValoreVariante) FROM Ordine WHERE Ordine.IDSubitem1 = " _
																			+ " Subitem1.IDSubitem1 ) AS Variante, " _
																			+ "(SELECT SUM(Ordine.ValoreScorporo) FROM Ordine WHERE Ordine.IDSubitem1 = " _
																			+ " Subitem1.IDSubitem1 ) AS Scorporo, " _
																			+ "Item.Codice AS CodiceItem " _
																			+ "FROM Subitem1 INNER JOIN Item ON Item.IDItem = Subitem1.IDItem " _
																			+ "WHERE Subitem1.IDSubitem1 = (SELECT TOP 1 Subitem2.IDSubitem1 FROM Subitem2 WHERE Subitem2.IDSubitem2 = @IDSubitem2)" _
																			+ " ORDER BY Subitem1.Ordine", CommandType.Text)
			cmdCommand.Parameters.AddWithValue("@IDSubitem2", CType(F_Parameter, Subitem1LoadByIdSubitem2TableParameter).intIDSubitem2)
		End If

		'	SqlCommand per il caricamento del modello base
		If F_Parameter.GetType Is GetType(Subitem1LoadModelloBaseTableParameter) Then
			' No parameter is needed, because the ModelloBase flag on Progetto selects the
			' rows.
			cmdCommand = cmdGeneraCommand("SELECT Subitem1.*, " _
																			+ "(SELECT SUM(Ordine.ValoreOrdine) FROM Ordine WHERE Ordine.IDSubitem1 = " _
																			+ " Subitem1.IDSubitem1 ) AS Ordinato, " _
																			+ "(SELECT SUM(Ordine.ValoreVariante) FROM Ordine WHERE Ordine.IDSubitem1 = " _
																			+ " Subitem1.IDSubitem1 ) AS Variante, " _
																			+ "(SELECT SUM(Ordine.ValoreScorporo) FROM Ordine WHERE Ordine.IDSubitem1 = " _
																			+ " Subitem1.IDSubitem1 ) AS Scorporo, " _
																			+ "Item.Codice AS CodiceItem " _
																			+ "FROM Subitem1 INNER JOIN Item ON Item.IDItem = Subitem1.IDItem " _
																			+ "WHERE Item.IDProgetto IN " _
																			+ "(SELECT Progetto.IDProgetto FROM Progetto WHERE Progetto.ModelloBase = True) " _
																			+ "ORDER BY Subitem1.Ordine", CommandType.Text)
		End If
		Return cmdCommand
	End Function

	''' <summary>
	''' Returns Nothing because this class only reads. The update and insert commands below do
	''' the same.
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
	''' Plain table query, without the order totals or the joined code that the select commands
	''' add.
	''' </summary>
	Protected Overrides Sub Init()
		F_SqlGeneratingUpdateCommand = "SELECT * FROM Subitem1"
	End Sub

End Class
