' Builds the OleDb SELECT command for the Budget table, choosing one query from the exact runtime
' type of F_Parameter. Rows can be loaded all together, by budget ID, by one of two sub-item keys,
' or by project, where the project filter climbs through Subitem2, Subitem1 and Item. Filter
' values come from the parameter object and are attached as command parameters. The delete, update
' and insert hooks return Nothing, and Init sets a whole-table SELECT in
' F_SqlGeneratingUpdateCommand.
Imports Framework.DataAccess
Imports System.Data.OleDb
Imports TorreNex.Parameters

Public Class BudgetTableDA
    Inherits TableDataAccess

    Public Sub New(ByVal dpdtBudget As BudgetTableBaseParameter)
        MyBase.New(dpdtBudget)
    End Sub

    ''' <summary>
    ''' Dispatch is by exact type, so at most one branch runs and a parameter of any other type
    ''' returns Nothing.
    ''' </summary>
    Protected Overrides Function GetSelectCommand() As OleDbCommand
        ' ******************************************************
        ' Restituisce il comando da utilizzare per una SELECT
        ' ******************************************************
        Dim cmdSelect As OleDbCommand = Nothing
        ' A missing parameter object gives Nothing instead of a command.
        If F_Parameter Is Nothing Then Return Nothing

        'SELECT
        If F_Parameter.GetType Is GetType(BudgetLoadTableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM Budget", CommandType.Text)
        End If

        If F_Parameter.GetType Is GetType(BudgetLoadByIdBudgetTableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM Budget WHERE IDBudget = @IDBudget", CommandType.Text)
            ' Creo i parametri
            cmdSelect.Parameters.AddWithValue("@IDBudget", CType(F_Parameter, BudgetLoadByIdBudgetTableParameter).intIDBudget)
        End If

        ' Budget rows can hang from either sub-item level, so there is one lookup per level and
        ' each returns only the rows whose key matches.
        If F_Parameter.GetType Is GetType(BudgetLoadByIDSubitem1TableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM Budget WHERE IDSubitem1 = @IDSubitem1", CommandType.Text)
            ' Creo i parametri
            cmdSelect.Parameters.AddWithValue("@IDSubitem1", CType(F_Parameter, BudgetLoadByIDSubitem1TableParameter).intIDSubitem1)
        End If

        If F_Parameter.GetType Is GetType(BudgetLoadByIDSubitem2TableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM Budget WHERE IDSubitem2 = @IDSubitem2", CommandType.Text)
            ' Creo i parametri
            cmdSelect.Parameters.AddWithValue("@IDSubitem2", CType(F_Parameter, BudgetLoadByIDSubitem2TableParameter).intIDSubitem2)
        End If

        If F_Parameter.GetType Is GetType(BudgetLoadByIDProgettoTableParameter) Then
            ' A row matches if its IDSubitem1 lies under an Item of the project, or its IDSubitem2
            ' lies under a Subitem1 of such an Item; Access SQL needs the nested join in
            ' parentheses. Example: project 2 with Item 5, Subitem1 8 and its Subitem2 13 returns
            ' rows with IDSubitem1 8 or IDSubitem2 13. The query text refers to @IDProgetto in
            ' both subqueries, and a single value is added.
            cmdSelect = cmdGeneraCommand("SELECT Budget.* FROM Budget WHERE Budget.IDSubitem1 IN (SELECT Subitem1.IDSubitem1 FROM Subitem1 INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Item.IDProgetto = @IDProgetto) OR Budget.IDSubitem2 IN (SELECT Subitem2.IDSubitem2 FROM (Subitem2 INNER JOIN Subitem1 ON Subitem2.IDSubitem1 = Subitem1.IDSubitem1) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Item.IDProgetto = @IDProgetto)", CommandType.Text)
            ' Creo i parametri
            cmdSelect.Parameters.AddWithValue("@IDProgetto", CType(F_Parameter, BudgetLoadByIDProgettoTableParameter).intIDProgetto)
        End If

        ' When none of the listed parameter types match, this returns Nothing.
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
        ' This SELECT has no filter and returns every column of Budget.
        F_SqlGeneratingUpdateCommand = "SELECT * FROM Budget"
    End Sub

End Class
