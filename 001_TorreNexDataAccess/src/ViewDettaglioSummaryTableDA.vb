' Builds the OleDb read command over ViewDettaglioSummary, returning every row or only the rows
' whose IDProgetto matches the parameter. The exact runtime type of the parameter picks the
' variant, and a null or unlisted parameter gives Nothing. The delete, update and insert builders
' also return Nothing.
Imports Framework.DataAccess
Imports TorreNex.Parameters
Imports System.Data.OleDb

Public Class ViewDettaglioSummaryTableDA
	Inherits TableDataAccess


	Public Sub New(ByVal dpdtViewDettaglioSummary As ViewDettaglioSummaryTableBaseParameter)
		MyBase.New(dpdtViewDettaglioSummary)

	End Sub

	Protected Overrides Function GetSelectCommand() As OleDbCommand
		Dim cmdCommand As OleDbCommand = Nothing

		' The early return stops GetType from being called on a null parameter.
		If F_Parameter Is Nothing Then Return Nothing

		'	SqlCommand per elenco di View
		If F_Parameter.GetType Is GetType(ViewDettaglioSummaryLoadTableParameter) Then
			cmdCommand = cmdGeneraCommand("SELECT * FROM ViewDettaglioSummary", CommandType.Text)
		End If

		'	SqlCommand per il caricamento di ViewDettaglioSummary per idProgetto
		If F_Parameter.GetType Is GetType(ViewDettaglioSummaryLoadByIDProgettoTableParameter) Then
			cmdCommand = cmdGeneraCommand("SELECT * FROM ViewDettaglioSummary WHERE IDProgetto = @IDProgetto", CommandType.Text)
			' OleDb binds by position, so this single value fills the one placeholder regardless
			' of its name.
			cmdCommand.Parameters.AddWithValue("@IDProgetto", CType(F_Parameter, ViewDettaglioSummaryLoadByIDProgettoTableParameter).intIDProgetto)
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
		' Stores the unfiltered select of the same object in F_SqlGeneratingUpdateCommand.
		F_SqlGeneratingUpdateCommand = "SELECT * FROM ViewDettaglioSummary"
	End Sub

End Class
