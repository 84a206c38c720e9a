' Builds the OleDb SELECT command for the Festivo table, chosen from the exact runtime type of
' F_Parameter. Rows can be read all together, by their own ID, or by project, with the key taken
' from the parameter object and attached as a command parameter. The delete, update and insert
' hooks return Nothing, and Init sets a whole-table SELECT in F_SqlGeneratingUpdateCommand.
Imports Framework.DataAccess
Imports System.Data.OleDb
Imports TorreNex.Parameters

Public Class FestivoTableDA
    Inherits TableDataAccess

    Public Sub New(ByVal dpdtFestivo As FestivoTableBaseParameter)
        MyBase.New(dpdtFestivo)
    End Sub

    ''' <summary>
    ''' The type tests are exact and mutually exclusive, so at most one command is built; any other
    ''' parameter type returns Nothing.
    ''' </summary>
    Protected Overrides Function GetSelectCommand() As OleDbCommand
        ' ******************************************************
        ' Restituisce il comando da utilizzare per una SELECT
        ' ******************************************************
        Dim cmdSelect As OleDbCommand = Nothing
        ' A missing parameter object returns Nothing before any type test.
        If F_Parameter Is Nothing Then Return Nothing

        'SELECT
        If F_Parameter.GetType Is GetType(FestivoLoadTableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM Festivo", CommandType.Text)
        End If

        If F_Parameter.GetType Is GetType(FestivoLoadByIdFestivoTableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM Festivo WHERE IDFestivo = @IDFestivo", CommandType.Text)
            ' Creo i parametri
            cmdSelect.Parameters.AddWithValue("@IDFestivo", CType(F_Parameter, FestivoLoadByIdFestivoTableParameter).intIDFestivo)
        End If

        ' Festivo rows carry IDProgetto directly, so no join is needed; a project without entries
        ' gives an empty result.
        If F_Parameter.GetType Is GetType(FestivoLoadByIDProgettoTableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM Festivo WHERE IDProgetto = @IDProgetto", CommandType.Text)
            ' Creo i parametri
            cmdSelect.Parameters.AddWithValue("@IDProgetto", CType(F_Parameter, FestivoLoadByIDProgettoTableParameter).intIDProgetto)
        End If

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
        ' This SELECT has no WHERE clause and reads every column of Festivo.
        F_SqlGeneratingUpdateCommand = "SELECT * FROM Festivo"
    End Sub

End Class
