' Reads the ViewSpalmaturaSILInterno view through the TableDataAccess base. The exact runtime type
' of the parameter given to the constructor chooses the SELECT. A full load takes every row, while
' a load by project filters rows through the Subitem1, Subitem2 and Item tables. The delete,
' update and insert commands are all Nothing.
Imports Framework.DataAccess
Imports Framework.Data
Imports Framework.Parameters
Imports TorreNex.Parameters
Imports System.Data.OleDb

Public Class ViewSpalmaturaSILInternoTableDA
	Inherits TableDataAccess

#Region "Constructors"

	Public Sub New(ByVal dpdtViewSpalmaturaSILInterno As ViewSpalmaturaSILInternoTableBaseParameter)
		MyBase.New(dpdtViewSpalmaturaSILInterno)
	End Sub

#End Region

#Region "Methods"

	Protected Overrides Function GetSelectCommand() As OleDbCommand
		Dim cmd As OleDbCommand = Nothing

		If F_Parameter Is Nothing Then Return Nothing

		If F_Parameter.GetType Is GetType(ViewSpalmaturaSILInternoLoadTableParameter) Then
			cmd = cmdGeneraCommand("SELECT * FROM ViewSpalmaturaSILInterno" _
				, CommandType.Text)
		End If

		If F_Parameter.GetType Is GetType(ViewSpalmaturaSILInternoLoadByIDProgettoTableParameter) Then
			' A row is kept if its IDSubitem1 names a Subitem1 under an Item of the project. It is
			' also kept if its IDSubitem2 names a Subitem2 whose parent Subitem1 sits under such
			' an Item. Either link alone is enough to keep the row.
			cmd = cmdGeneraCommand("SELECT ViewSpalmaturaSILInterno.* FROM ViewSpalmaturaSILInterno WHERE ViewSpalmaturaSILInterno.IDSubitem1 IN (SELECT Subitem1.IDSubitem1 FROM Subitem1 INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Item.IDProgetto = @IDProgetto) OR ViewSpalmaturaSILInterno.IDSubitem2 IN (SELECT Subitem2.IDSubitem2 FROM (Subitem2 INNER JOIN Subitem1 ON Subitem2.IDSubitem1 = Subitem1.IDSubitem1) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Item.IDProgetto = @IDProgetto)", CommandType.Text)
               cmd.Parameters.AddWithValue("@IDProgetto", DirectCast(F_Parameter, ViewSpalmaturaSILInternoLoadByIDProgettoTableParameter).intIDProgetto)
		End If

		' Returns Nothing when the parameter's exact type matches neither branch.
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
		' Stores the unfiltered select text in F_SqlGeneratingUpdateCommand, whatever parameter
		' type was passed.
		F_SqlGeneratingUpdateCommand = "SELECT * FROM ViewSpalmaturaSILInterno"
	End Sub

#End Region

End Class
