' Reads the ViewSpalmaturaSILSoloEsterno view through the TableDataAccess base. The exact runtime
' type of the constructor's parameter picks between two SELECTs: every row, or rows tied to one
' project through the Subitem1, Subitem2 and Item tables. The delete, update and insert commands
' are all Nothing.
Imports Framework.DataAccess
Imports Framework.Data
Imports Framework.Parameters
Imports TorreNex.Parameters
Imports System.Data.OleDb

Public Class ViewSpalmaturaSILSoloEsternoTableDA
	Inherits TableDataAccess

#Region "Constructors"

	Public Sub New(ByVal dpdtViewSpalmaturaSILSoloEsterno As ViewSpalmaturaSILSoloEsternoTableBaseParameter)
		MyBase.New(dpdtViewSpalmaturaSILSoloEsterno)
	End Sub

#End Region

#Region "Methods"

	Protected Overrides Function GetSelectCommand() As OleDbCommand
		Dim cmd As OleDbCommand = Nothing

		If F_Parameter Is Nothing Then Return Nothing

		If F_Parameter.GetType Is GetType(ViewSpalmaturaSILSoloEsternoLoadTableParameter) Then
			cmd = cmdGeneraCommand("SELECT * FROM ViewSpalmaturaSILSoloEsterno" _
				, CommandType.Text)
		End If

		If F_Parameter.GetType Is GetType(ViewSpalmaturaSILSoloEsternoLoadByIDProgettoTableParameter) Then
			' A row is kept when IDSubitem1 points to a Subitem1 whose Item has the given
			' IDProgetto. It is also kept when IDSubitem2 points to a Subitem2 whose parent
			' Subitem1 has such an Item. A match on either column is enough.
			cmd = cmdGeneraCommand("SELECT ViewSpalmaturaSILSoloEsterno.* FROM ViewSpalmaturaSILSoloEsterno WHERE ViewSpalmaturaSILSoloEsterno.IDSubitem1 IN (SELECT Subitem1.IDSubitem1 FROM Subitem1 INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Item.IDProgetto = @IDProgetto) OR ViewSpalmaturaSILSoloEsterno.IDSubitem2 IN (SELECT Subitem2.IDSubitem2 FROM (Subitem2 INNER JOIN Subitem1 ON Subitem2.IDSubitem1 = Subitem1.IDSubitem1) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Item.IDProgetto = @IDProgetto)", CommandType.Text)
               cmd.Parameters.AddWithValue("@IDProgetto", DirectCast(F_Parameter, ViewSpalmaturaSILSoloEsternoLoadByIDProgettoTableParameter).intIDProgetto)
		End If

		' Stays Nothing if the parameter is of neither expected type, including a subclass of one
		' of them.
		Return cmd

	End Function

	Protected Overrides Function GetDeleteCommand() As OleDbCommand
		Dim cmd As OleDbCommand = Nothing
		Return cmd
	End Function

	Protected Overrides Function GetUpdateCommand() As OleDbCommand
		Dim cmd As OleDbCommand = Nothing
		Return cmd
	End Function

	Protected Overrides Function GetInsertCommand() As OleDbCommand
		Dim cmd As OleDbCommand = Nothing
		Return cmd
	End Function

	Protected Overrides Sub Init()
		' Stores the unfiltered select text in F_SqlGeneratingUpdateCommand, independent of the
		' parameter type.
		F_SqlGeneratingUpdateCommand = "SELECT * FROM ViewSpalmaturaSILSoloEsterno"
	End Sub

#End Region

End Class
