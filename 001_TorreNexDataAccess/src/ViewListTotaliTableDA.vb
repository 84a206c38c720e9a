' Builds the OleDb read command over ViewListTotali, either for every row or for one IDProgetto.
' The variant is chosen by the exact runtime type of the parameter, and any other case, including
' a null parameter, returns Nothing. The delete, update and insert builders return Nothing, and
' Init stores the unfiltered select.
Imports Framework.DataAccess
Imports TorreNex.Parameters
Imports System.Data.OleDb

Public Class ViewListTotaliTableDA
	Inherits TableDataAccess


	Public Sub New(ByVal dpdtViewListTotali As ViewListTotaliTableBaseParameter)
		MyBase.New(dpdtViewListTotali)

	End Sub

	Protected Overrides Function GetSelectCommand() As OleDbCommand
		Dim cmdCommand As OleDbCommand = Nothing

		' The null check must come first, because every branch below calls GetType on the
		' parameter.
		If F_Parameter Is Nothing Then Return Nothing

		'	SqlCommand per elenco dei totali
		If F_Parameter.GetType Is GetType(ViewListTotaliLoadTableParameter) Then
			cmdCommand = cmdGeneraCommand("SELECT * FROM ViewListTotali", CommandType.Text)
		End If

		' Restricts the totals to one Progetto. The exact type check guarantees that the cast on
		' the next line succeeds, and OleDb binds the value by position.
		If F_Parameter.GetType Is GetType(ViewListTotaliLoadByIDProgettoTableParameter) Then
			cmdCommand = cmdGeneraCommand("SELECT * FROM ViewListTotali WHERE IDProgetto=@IDProgetto", CommandType.Text)
			cmdCommand.Parameters.AddWithValue("@IDProgetto", CType(F_Parameter, ViewListTotaliLoadByIDProgettoTableParameter).intIDProgetto)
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
		F_SqlGeneratingUpdateCommand = "SELECT * FROM ViewListTotali"
	End Sub

End Class
