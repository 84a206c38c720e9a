' Builds the OleDb read command over ViewSAL, either unfiltered or limited to one IDProgetto,
' according to the exact runtime type of F_Parameter. A null or unlisted parameter gives Nothing,
' as do the delete, update and insert builders, and Init stores the unfiltered select.
Imports Framework.DataAccess
Imports TorreNex.Parameters
Imports System.Data.OleDb

Public Class ViewSALTableDA
	Inherits TableDataAccess


	Public Sub New(ByVal dpdtViewSAL As ViewSALTableBaseParameter)
		MyBase.New(dpdtViewSAL)

	End Sub

	Protected Overrides Function GetSelectCommand() As OleDbCommand
		Dim cmdCommand As OleDbCommand = Nothing

		' Stops before GetType is called on a null parameter.
		If F_Parameter Is Nothing Then Return Nothing

		'	SqlCommand per elenco di View
		If F_Parameter.GetType Is GetType(ViewSALLoadTableParameter) Then
			cmdCommand = cmdGeneraCommand("SELECT * FROM ViewSAL", CommandType.Text)
		End If

		'	SqlCommand per il caricamento di ViewSAL per idProgetto
		If F_Parameter.GetType Is GetType(ViewSALLoadByIDProgettoTableParameter) Then
			cmdCommand = cmdGeneraCommand("SELECT * FROM ViewSAL WHERE IDProgetto = @IDProgetto", CommandType.Text)
			' The cast matches the type already tested, and OleDb binds the value by position to
			' the only placeholder.
			cmdCommand.Parameters.AddWithValue("@IDProgetto", CType(F_Parameter, ViewSALLoadByIDProgettoTableParameter).intIDProgetto)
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
		F_SqlGeneratingUpdateCommand = "SELECT * FROM ViewSAL"
	End Sub

End Class
