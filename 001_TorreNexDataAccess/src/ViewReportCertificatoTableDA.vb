' Builds the OleDb read command over ViewReportCertificato, returning every row or only the rows
' of one IDCertificato. The exact runtime type of the parameter chooses the variant, and a null or
' unlisted parameter returns Nothing. The delete, update and insert builders return Nothing, and
' Init stores the unfiltered select.
Imports Framework.DataAccess
Imports TorreNex.Parameters
Imports System.Data.OleDb

Public Class ViewReportCertificatoTableDA
	Inherits TableDataAccess


	Public Sub New(ByVal dpdtViewReportCertificato As ViewReportCertificatoTableBaseParameter)
		MyBase.New(dpdtViewReportCertificato)

	End Sub

	Protected Overrides Function GetSelectCommand() As OleDbCommand
		Dim cmdCommand As OleDbCommand = Nothing

		' Exits before GetType would be called on a null parameter.
		If F_Parameter Is Nothing Then Return Nothing

		'	SqlCommand per elenco di View
		If F_Parameter.GetType Is GetType(ViewReportCertificatoLoadTableParameter) Then
			cmdCommand = cmdGeneraCommand("SELECT * FROM ViewReportCertificato", CommandType.Text)
		End If

		'	SqlCommand per il caricamento di ViewReportCertificato per idCertificato
		If F_Parameter.GetType Is GetType(ViewReportCertificatoLoadByIDCertificatoTableParameter) Then
			cmdCommand = cmdGeneraCommand("SELECT * FROM ViewReportCertificato WHERE IDCertificato = @IDCertificato", CommandType.Text)
			' The key here is IDCertificato, not IDProgetto as in the sibling view classes. OleDb
			' binds the value by position to the single placeholder.
			cmdCommand.Parameters.AddWithValue("@IDCertificato", CType(F_Parameter, ViewReportCertificatoLoadByIDCertificatoTableParameter).intIDCertificato)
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
		F_SqlGeneratingUpdateCommand = "SELECT * FROM ViewReportCertificato"
	End Sub

End Class
