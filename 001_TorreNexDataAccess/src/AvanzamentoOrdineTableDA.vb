' Builds the OleDb SELECT command for reading the AvanzamentoOrdine table, picking one query from
' the exact runtime type of F_Parameter. Each load parameter type maps to one filter: all rows,
' one progress ID, one order, every order under a macro-order, or every order reachable from a
' project through MacroOrdine. Key values are read from the parameter object and attached as
' command parameters instead of being written into the SQL text. Only SELECT commands are built
' here; the delete, update and insert hooks return Nothing, and Init sets a whole-table SELECT in
' F_SqlGeneratingUpdateCommand.
Imports Framework.DataAccess
Imports System.Data.OleDb
Imports TorreNex.Parameters

Public Class AvanzamentoOrdineTableDA
    Inherits TableDataAccess

    ''' <summary>
    ''' The argument only needs to be some AvanzamentoOrdineTableBaseParameter, but a query is
    ''' produced only for the load parameter types tested in GetSelectCommand.
    ''' </summary>
    Public Sub New(ByVal dpdtAvanzamentoOrdine As AvanzamentoOrdineTableBaseParameter)
        MyBase.New(dpdtAvanzamentoOrdine)
    End Sub

    ''' <summary>
    ''' Each check uses GetType Is, an exact type match, so a subclass of a listed parameter type
    ''' matches no branch; an unlisted type leaves cmdSelect at Nothing, which is then returned.
    ''' </summary>
    Protected Overrides Function GetSelectCommand() As OleDbCommand
        ' ******************************************************
        ' Restituisce il comando da utilizzare per una SELECT
        ' ******************************************************
        Dim cmdSelect As OleDbCommand = Nothing
        ' Without a parameter object there is nothing to dispatch on, so no command is built and
        ' callers receive Nothing.
        If F_Parameter Is Nothing Then Return Nothing

        'SELECT
        If F_Parameter.GetType Is GetType(AvanzamentoOrdineLoadTableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM AvanzamentoOrdine", CommandType.Text)
        End If

        If F_Parameter.GetType Is GetType(AvanzamentoOrdineLoadByIdAvanzamentoOrdineTableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM AvanzamentoOrdine WHERE IDAvanzamentoOrdine = @IDAvanzamentoOrdine", CommandType.Text)
            ' Creo i parametri
            cmdSelect.Parameters.AddWithValue("@IDAvanzamentoOrdine", CType(F_Parameter, AvanzamentoOrdineLoadByIdAvanzamentoOrdineTableParameter).intIDAvanzamentoOrdine)
        End If

        If F_Parameter.GetType Is GetType(AvanzamentoOrdineLoadByIDOrdineTableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM AvanzamentoOrdine WHERE IDOrdine = @IDOrdine", CommandType.Text)
            ' Creo i parametri
            cmdSelect.Parameters.AddWithValue("@IDOrdine", CType(F_Parameter, AvanzamentoOrdineLoadByIDOrdineTableParameter).intIDOrdine)
        End If

        ' The subquery turns the macro-order into its orders: if macro-order 4 owns orders 10 and
        ' 11, the rows returned are those with IDOrdine 10 or 11; an unknown macro-order yields an
        ' empty result.
        If F_Parameter.GetType Is GetType(AvanzamentoOrdineLoadByIDMacroOrdineTableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM AvanzamentoOrdine WHERE IDOrdine IN (SELECT IDOrdine FROM Ordine WHERE IDMacroOrdine = @IDMacroOrdine)", CommandType.Text)
            ' Creo i parametri
            cmdSelect.Parameters.AddWithValue("@IDMacroOrdine", CType(F_Parameter, AvanzamentoOrdineLoadByIDMacroOrdineTableParameter).intIDMacroOrdine)
        End If

        If F_Parameter.GetType Is GetType(AvanzamentoOrdineLoadByIDProgettoTableParameter) Then
            ' Project to orders takes two hops, Ordine joined to MacroOrdine filtered on
            ' IDProgetto; selecting only AvanzamentoOrdine.* keeps the columns the same as in the
            ' other branches.
            cmdSelect = cmdGeneraCommand("SELECT AvanzamentoOrdine.* FROM AvanzamentoOrdine WHERE AvanzamentoOrdine.IDOrdine IN (SELECT Ordine.IDOrdine FROM Ordine INNER JOIN MacroOrdine ON Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine WHERE MacroOrdine.IDProgetto = @IDProgetto)", CommandType.Text)
            ' Creo i parametri
            cmdSelect.Parameters.AddWithValue("@IDProgetto", CType(F_Parameter, AvanzamentoOrdineLoadByIDProgettoTableParameter).intIDProgetto)
        End If

        ' At most one branch assigns cmdSelect, because the tested types are all different and
        ' each test is exact.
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
        ' Unlike the filtered queries, this SELECT has no WHERE clause and covers every column of
        ' the table.
        F_SqlGeneratingUpdateCommand = "SELECT * FROM AvanzamentoOrdine"
    End Sub

End Class
