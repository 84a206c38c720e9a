' Builds the OleDb SELECT command for the Incasso table, choosing one query from the exact runtime
' type of F_Parameter. Rows can be read all together, by ID, by project, or by project and date
' together, with the values copied from the parameter object into command parameters. The delete,
' update and insert hooks return Nothing, and Init sets a whole-table SELECT in
' F_SqlGeneratingUpdateCommand.
Imports Framework.DataAccess
Imports System.Data.OleDb
Imports TorreNex.Parameters

Public Class IncassoTableDA
    Inherits TableDataAccess

    Public Sub New(ByVal dpdtIncasso As IncassoTableBaseParameter)
        MyBase.New(dpdtIncasso)
    End Sub

    ''' <summary>
    ''' Every type check is exact, so at most one branch builds a command; an unlisted parameter
    ''' type returns Nothing.
    ''' </summary>
    Protected Overrides Function GetSelectCommand() As OleDbCommand
        ' ******************************************************
        ' Restituisce il comando da utilizzare per una SELECT
        ' ******************************************************
        Dim cmdSelect As OleDbCommand = Nothing
        ' Without a parameter object, Nothing is returned.
        If F_Parameter Is Nothing Then Return Nothing

        'SELECT
        If F_Parameter.GetType Is GetType(IncassoLoadTableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM Incasso", CommandType.Text)
        End If

        If F_Parameter.GetType Is GetType(IncassoLoadByIdIncassoTableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM Incasso WHERE IDIncasso = @IDIncasso", CommandType.Text)
            ' Creo i parametri
            cmdSelect.Parameters.AddWithValue("@IDIncasso", CType(F_Parameter, IncassoLoadByIdIncassoTableParameter).intIDIncasso)
        End If

        If F_Parameter.GetType Is GetType(IncassoLoadByIDProgettoTableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM Incasso WHERE IDProgetto = @IDProgetto", CommandType.Text)
            ' Creo i parametri
            cmdSelect.Parameters.AddWithValue("@IDProgetto", CType(F_Parameter, IncassoLoadByIDProgettoTableParameter).intIDProgetto)
        End If

        If F_Parameter.GetType Is GetType(IncassoLoadByIDProgettoAndDataTableParameter) Then
            ' OleDb binds text-command parameters by position, so the values are added in the
            ' order they appear in the SQL: @IDProgetto first, then @Data.
            cmdSelect = cmdGeneraCommand("SELECT * FROM Incasso WHERE IDProgetto = @IDProgetto AND Data = @Data", CommandType.Text)
            ' Creo i parametri
            cmdSelect.Parameters.AddWithValue("@IDProgetto", CType(F_Parameter, IncassoLoadByIDProgettoAndDataTableParameter).intIDProgetto)
            ' Data is matched by equality, so the full stored value must be the same as dttmData,
            ' including any time part; a different time on the same day finds no row.
            cmdSelect.Parameters.AddWithValue("@Data", CType(F_Parameter, IncassoLoadByIDProgettoAndDataTableParameter).dttmData)

        End If

        ' Returns the command built by the matching branch, or Nothing.
        Return cmdSelect
    End Function


    Protected Overrides Function GetDeleteCommand() As OleDbCommand
        ' *****************************************************
        ' Restituisce il comando da utilizzare per una DELETE
        ' *****************************************************
        Dim cmdDelete As OleDbCommand = Nothing
        Return cmdDelete
    End Function

    Protected Overrides Function GetUpdateCommand() As OleDbCommand
        '****************************************************
        'Restituisce il comando da utilizzare per una UPDATE
        '****************************************************
        Dim cmdUpdate As OleDbCommand = Nothing
        Return cmdUpdate
    End Function

    Protected Overrides Function GetInsertCommand() As OleDbCommand
        ' *****************************************************
        ' Restituisce il comando da utilizzare per una INSERT
        ' *****************************************************
        Dim cmdInsert As OleDbCommand = Nothing
        Return cmdInsert
    End Function

    Protected Overrides Sub Init()
        ' This SELECT has no filter and reads every column of Incasso.
        F_SqlGeneratingUpdateCommand = "SELECT * FROM Incasso"
    End Sub

End Class
