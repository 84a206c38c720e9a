' Gives read access to the ViewSpalmaturaOrdinato view through the TableDataAccess base. The exact
' runtime type of the parameter object passed to the constructor decides which SELECT is built,
' and the delete, update and insert commands are all Nothing.
Imports Framework.DataAccess
Imports Framework.Data
Imports Framework.Parameters
Imports TorreNex.Parameters
Imports System.Data.OleDb

Public Class ViewSpalmaturaOrdinatoTableDA
	Inherits TableDataAccess

#Region "Constructors"

	Public Sub New(ByVal dpdtViewSpalmaturaOrdinato As ViewSpalmaturaOrdinatoTableBaseParameter)
		MyBase.New(dpdtViewSpalmaturaOrdinato)
	End Sub

#End Region

#Region "Methods"

	Protected Overrides Function GetSelectCommand() As OleDbCommand
		Dim cmd As OleDbCommand = Nothing

		If F_Parameter Is Nothing Then Return Nothing

		' The check compares exact types, so a subclass of either parameter type matches neither
		' branch, and the method returns Nothing.
		If F_Parameter.GetType Is GetType(ViewSpalmaturaOrdinatoLoadTableParameter) Then
			cmd = cmdGeneraCommand("SELECT * FROM ViewSpalmaturaOrdinato" _
				, CommandType.Text)
		End If

		If F_Parameter.GetType Is GetType(ViewSpalmaturaOrdinatoLoadByIDProgettoTableParameter) Then
			cmd = cmdGeneraCommand("SELECT * FROM ViewSpalmaturaOrdinato WHERE IDProgetto=@IDProgetto", CommandType.Text)
               ' For a parameter whose intIDProgetto is 5, the command returns only the view rows
               ' with IDProgetto = 5.
               cmd.Parameters.AddWithValue("@IDProgetto", DirectCast(F_Parameter, ViewSpalmaturaOrdinatoLoadByIDProgettoTableParameter).intIDProgetto)
		End If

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
		F_SqlGeneratingUpdateCommand = "SELECT * FROM ViewSpalmaturaOrdinato"
	End Sub

#End Region

End Class
