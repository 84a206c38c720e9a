' Builds the read command for the FrameworkErrorLog table, choosing the query by the exact runtime
' type of the parameter given to the base constructor. The base constructor calls GetSelectCommand
' and the other command builders, then Init. Insert, update and delete commands come back as
' Nothing, so only reading is offered.
Imports Framework.Data
Imports Framework.Parameters

Public Class FrameworkErrorLogTableDA
    Inherits TableDataAccess

    Public Sub New(ByVal dpdtFrameworkErrorLog As FrameworkErrorLogTableBaseParameter)
        MyBase.New(dpdtFrameworkErrorLog)
    End Sub

    Protected Overrides Function GetSelectCommand() As OleDb.OleDbCommand
        Dim cmdSelect As OleDb.OleDbCommand = Nothing

        If F_Parameter Is Nothing Then
            Return Nothing
        End If
        ' The exact type comparison means a subclass of either parameter type matches neither
        ' branch, and any other type leaves cmdSelect as Nothing.
        If F_Parameter.GetType() Is GetType(FrameworkErrorLogLoadTableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM FrameworkErrorLog", CommandType.Text)
        End If
        If F_Parameter.GetType Is GetType(FrameworkErrorLogLoadByIdFrameworkErrorLogTableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM FrameworkErrorLog WHERE IDFrameworkErrorLog = @IDFrameworkErrorLog", CommandType.Text)
            ' The value comes from intIDFrameworkErrorLog; for example, 7 selects only the row
            ' whose IDFrameworkErrorLog is 7.
            cmdSelect.Parameters.AddWithValue("@IDFrameworkErrorLog", DirectCast(F_Parameter, FrameworkErrorLogLoadByIdFrameworkErrorLogTableParameter).intIDFrameworkErrorLog)
        End If



        Return cmdSelect

    End Function


    Protected Overrides Function GetInsertCommand() As OleDb.OleDbCommand
        Return Nothing
    End Function

    Protected Overrides Function GetUpdateCommand() As OleDb.OleDbCommand
        Return Nothing
    End Function

    Protected Overrides Function GetDeleteCommand() As OleDb.OleDbCommand
        Return Nothing
    End Function

    Protected Overrides Sub Init()
        ' Runs after the commands are built, and the value is exposed through
        ' SqlPerGenerareUpdate.
        F_SqlGeneratingUpdateCommand = "SELECT * FROM FrameworkErrorLog"
    End Sub

End Class
