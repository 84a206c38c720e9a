' Builds the OleDb SELECT command for the Finanziario table, picking one query from the exact
' runtime type of F_Parameter. Rows can be read all together, by ID, by order, by either sub-item
' level, or by project, where the project filter climbs through Subitem2, Subitem1 and Item.
' Filter values come from the parameter object and are attached as command parameters. The delete,
' update and insert hooks return Nothing, and Init sets a whole-table SELECT in
' F_SqlGeneratingUpdateCommand.
Imports Framework.DataAccess
Imports System.Data.OleDb
Imports TorreNex.Parameters

Public Class FinanziarioTableDA
    Inherits TableDataAccess

    Public Sub New(ByVal dpdtFinanziario As FinanziarioTableBaseParameter)
        MyBase.New(dpdtFinanziario)
    End Sub

    ''' <summary>
    ''' Each If compares the exact runtime type, so only one branch can match; a type not listed,
    ''' including a subclass, leaves the result Nothing.
    ''' </summary>
    Protected Overrides Function GetSelectCommand() As OleDbCommand
        ' ******************************************************
        ' Restituisce il comando da utilizzare per una SELECT
        ' ******************************************************
        Dim cmdSelect As OleDbCommand = Nothing
        ' Nothing is returned when no parameter object is present.
        If F_Parameter Is Nothing Then Return Nothing

        'SELECT
        If F_Parameter.GetType Is GetType(FinanziarioLoadTableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM Finanziario", CommandType.Text)
        End If

        If F_Parameter.GetType Is GetType(FinanziarioLoadByIdFinanziarioTableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM Finanziario WHERE IDFinanziario = @IDFinanziario", CommandType.Text)
            ' Creo i parametri
            cmdSelect.Parameters.AddWithValue("@IDFinanziario", CType(F_Parameter, FinanziarioLoadByIdFinanziarioTableParameter).intIDFinanziario)
        End If

        If F_Parameter.GetType Is GetType(FinanziarioLoadByIDOrdineTableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM Finanziario WHERE IDOrdine = @IDOrdine", CommandType.Text)
            ' Creo i parametri
            cmdSelect.Parameters.AddWithValue("@IDOrdine", CType(F_Parameter, FinanziarioLoadByIDOrdineTableParameter).intIDOrdine)
        End If

        ' A row is found by the sub-item level its key sits on; a lookup by IDSubitem2 does not
        ' return rows linked only through IDSubitem1.
        If F_Parameter.GetType Is GetType(FinanziarioLoadByIDSubitem2TableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM Finanziario WHERE IDSubitem2 = @IDSubitem2", CommandType.Text)
            ' Creo i parametri
            cmdSelect.Parameters.AddWithValue("@IDSubitem2", CType(F_Parameter, FinanziarioLoadByIDSubitem2TableParameter).intIDSubitem2)
        End If

        If F_Parameter.GetType Is GetType(FinanziarioLoadByIDSubitem1TableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM Finanziario WHERE IDSubitem1 = @IDSubitem1", CommandType.Text)
            ' Creo i parametri
            cmdSelect.Parameters.AddWithValue("@IDSubitem1", CType(F_Parameter, FinanziarioLoadByIDSubitem1TableParameter).intIDSubitem1)
        End If

        If F_Parameter.GetType Is GetType(FinanziarioLoadByIDProgettoTableParameter) Then
            ' A row matches through either sub-item key: IDSubitem1 under an Item of the project,
            ' or IDSubitem2 whose Subitem1 lies under such an Item. Example: project 2 with Item
            ' 5, Subitem1 8 and its Subitem2 13 returns rows with IDSubitem1 8 or IDSubitem2 13.
            ' Access SQL needs the nested join in parentheses. The query text names @IDProgetto
            ' twice, and one value is added.
            cmdSelect = cmdGeneraCommand("SELECT Finanziario.* FROM Finanziario WHERE Finanziario.IDSubitem1 IN (SELECT Subitem1.IDSubitem1 FROM Subitem1 INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Item.IDProgetto = @IDProgetto) OR Finanziario.IDSubitem2 IN (SELECT Subitem2.IDSubitem2 FROM (Subitem2 INNER JOIN Subitem1 ON Subitem2.IDSubitem1 = Subitem1.IDSubitem1) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Item.IDProgetto = @IDProgetto)", CommandType.Text)
            ' Creo i parametri
            cmdSelect.Parameters.AddWithValue("@IDProgetto", CType(F_Parameter, FinanziarioLoadByIDProgettoTableParameter).intIDProgetto)
        End If

        ' Returns the single command built, or Nothing when no listed type matched.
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
        ' This unfiltered SELECT reads every column of the Finanziario table.
        F_SqlGeneratingUpdateCommand = "SELECT * FROM Finanziario"
    End Sub

End Class
