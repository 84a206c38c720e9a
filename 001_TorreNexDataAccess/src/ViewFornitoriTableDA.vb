' Builds the OleDb read command over ViewFornitori, returning all rows or only those of one
' IDProgetto. The exact runtime type of F_Parameter decides which, and a null or unlisted
' parameter gives Nothing. The delete, update and insert builders return Nothing, and Init stores
' the unfiltered select.
Imports Framework.DataAccess
Imports TorreNex.Parameters
Imports System.Data.OleDb

Public Class ViewFornitoriTableDA
	Inherits TableDataAccess


	Public Sub New(ByVal dpdtViewFornitori As ViewFornitoriTableBaseParameter)
		MyBase.New(dpdtViewFornitori)

	End Sub

	Protected Overrides Function GetSelectCommand() As OleDbCommand
		Dim cmdCommand As OleDbCommand = Nothing

		' Returning early avoids calling GetType on a null parameter.
		If F_Parameter Is Nothing Then Return Nothing

		'	SqlCommand per elenco di View
		If F_Parameter.GetType Is GetType(ViewFornitoriLoadTableParameter) Then
			cmdCommand = cmdGeneraCommand("SELECT * FROM ViewFornitori", CommandType.Text)
		End If

		'	SqlCommand per il caricamento di ViewFornitori per idProgetto
		If F_Parameter.GetType Is GetType(ViewFornitoriLoadByIDProgettoTableParameter) Then
			cmdCommand = cmdGeneraCommand("SELECT * FROM ViewFornitori WHERE IDProgetto = @IDProgetto", CommandType.Text)
			' The value is read from intIDProgetto after the exact type check, so the cast
			' succeeds. OleDb binds it by position to the only placeholder.
			cmdCommand.Parameters.AddWithValue("@IDProgetto", CType(F_Parameter, ViewFornitoriLoadByIDProgettoTableParameter).intIDProgetto)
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
		F_SqlGeneratingUpdateCommand = "SELECT * FROM ViewFornitori"
	End Sub

End Class
