' Reads the ViewSummary view through the TableDataAccess base. The constructor's parameter object,
' matched by exact runtime type, selects either all rows or the rows of one project. The delete,
' update and insert commands are all Nothing.
Imports Framework.DataAccess
Imports Framework.Data
Imports Framework.Parameters
Imports TorreNex.Parameters
Imports System.Data.OleDb

Public Class ViewSummaryTableDA
	Inherits TableDataAccess

#Region "Constructors"

	Public Sub New(ByVal dpdtViewSummary As ViewSummaryTableBaseParameter)
		MyBase.New(dpdtViewSummary)
	End Sub

#End Region

#Region "Methods"

	Protected Overrides Function GetSelectCommand() As OleDbCommand
		Dim cmd As OleDbCommand = Nothing

		If F_Parameter Is Nothing Then Return Nothing

		' A parameter of any other type, a subclass included, leaves cmd as Nothing.
		If F_Parameter.GetType Is GetType(ViewSummaryLoadTableParameter) Then
			cmd = cmdGeneraCommand("SELECT * FROM ViewSummary" _
				, CommandType.Text)
		End If

		If F_Parameter.GetType Is GetType(ViewSummaryLoadByIDProgettoTableParameter) Then
			' The filter is on the view's own IDProgetto column; for example, intIDProgetto 12
			' keeps only rows with IDProgetto = 12.
			cmd = cmdGeneraCommand("SELECT * FROM ViewSummary WHERE IDProgetto = @IDProgetto", CommandType.Text)
               cmd.Parameters.AddWithValue("@IDProgetto", DirectCast(F_Parameter, ViewSummaryLoadByIDProgettoTableParameter).intIDProgetto)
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
		' Stores the unfiltered select text in F_SqlGeneratingUpdateCommand, whatever parameter
		' type was passed.
		F_SqlGeneratingUpdateCommand = "SELECT * FROM ViewSummary"
	End Sub

#End Region

End Class
