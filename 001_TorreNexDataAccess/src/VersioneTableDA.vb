' Builds the OleDb read command for the Versione table. It returns either every row or the rows
' whose NumeroVersione equals the number carried by the parameter. The other command builders
' return Nothing, and Init stores a SELECT over the whole table.
Imports Framework.DataAccess
Imports TorreNex.Parameters
Imports System.Data.OleDb

Public Class VersioneTableDA
	Inherits TableDataAccess


	Public Sub New(ByVal dpdtVersione As VersioneTableBaseParameter)
		MyBase.New(dpdtVersione)

	End Sub

	Protected Overrides Function GetSelectCommand() As OleDbCommand
		Dim cmdCommand As OleDbCommand = Nothing

		' A null parameter returns Nothing before GetType is called on it, and an unlisted
		' parameter type also ends with Nothing.
		If F_Parameter Is Nothing Then Return Nothing

		'	SqlCommand per elenco di Versione
		If F_Parameter.GetType Is GetType(VersioneLoadTableParameter) Then
			cmdCommand = cmdGeneraCommand("SELECT * FROM Versione", CommandType.Text)
		End If

		'	SqlCommand per il caricamento di Versione per cod
		If F_Parameter.GetType Is GetType(VersioneLoadByIdVersioneTableParameter) Then
			cmdCommand = cmdGeneraCommand("SELECT * FROM Versione WHERE NumeroVersione = @NumeroVersione", CommandType.Text)
			' The lookup key is the NumeroVersione column, filled from intNumeroVersione. OleDb
			' binds by position, so this single value fills the single placeholder.
			cmdCommand.Parameters.AddWithValue("@NumeroVersione", CType(F_Parameter, VersioneLoadByIdVersioneTableParameter).intNumeroVersione)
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
		F_SqlGeneratingUpdateCommand = "SELECT * FROM Versione"
	End Sub

End Class
