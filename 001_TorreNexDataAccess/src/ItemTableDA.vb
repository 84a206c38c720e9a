Imports TorreNex.Parameters
Imports Framework.DataAccess
Imports System.Data.OleDb

''' <summary>
''' Classe Item
''' </summary>
Public Class ItemTableDA
    Inherits TableDataAccess

    ''' <summary>
    ''' Costruttore della classe
    ''' </summary>
    ''' <param name="dpdtItem">Parametro che incapsula il datatable di Item</param>
    Public Sub New(ByVal dpdtItem As ItemTableBaseParameter)
        MyBase.New(dpdtItem)
    End Sub

    ''' <summary>
    ''' Funzione di generazione della SelectCommand
    ''' </summary>
    ''' <returns>Il comando che effettua una Select su database del datatable di Item</returns>
    Protected Overrides Function GetSelectCommand() As OleDbCommand
        Dim cmdSelect As OleDbCommand = Nothing
        If F_Parameter Is Nothing Then
            Return Nothing
        End If

        ' GetType Is compares exact types, so a subclass of any parameter below matches no branch
        ' and the method returns Nothing. Ordine here is the Item sort column, not the Ordine
        ' table. Exactly one Progetto should have ModelloBase = True. With none, IDProgetto is
        ' compared against Null and no Item is returned. With several, the subquery fails at run
        ' time.
        If F_Parameter.GetType Is GetType(ItemLoadTableParameter) Then cmdSelect = cmdGeneraCommand("SELECT * FROM Item WHERE IDProgetto <> (SELECT Progetto.IDProgetto FROM Progetto WHERE Progetto.ModelloBase = True) ORDER BY Ordine", CommandType.Text)
        If F_Parameter.GetType Is GetType(ItemLoadByIdItemTableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM Item WHERE IDItem = @IDItem ORDER BY Ordine", CommandType.Text)
            cmdSelect.Parameters.AddWithValue("@IDItem", DirectCast(F_Parameter, ItemLoadByIdItemTableParameter).intIDItem)
        End If
        If F_Parameter.GetType Is GetType(ItemLoadByIDProgettoTableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM Item WHERE IDProgetto = @IDProgetto ORDER BY Ordine", CommandType.Text)
            cmdSelect.Parameters.AddWithValue("@IDProgetto", DirectCast(F_Parameter, ItemLoadByIDProgettoTableParameter).intIDProgetto)
        End If
        ' This is the complement of the first load: only the items of the ModelloBase project.
        If F_Parameter.GetType Is GetType(ItemLoadModelloBaseTableParameter) Then cmdSelect = cmdGeneraCommand("SELECT * FROM Item WHERE IDProgetto = (SELECT Progetto.IDProgetto FROM Progetto WHERE Progetto.ModelloBase = True) ORDER BY Ordine", CommandType.Text)

        If F_Parameter.GetType Is GetType(ItemLoadByIDSubitem1TableParameter) Then
            ' The subquery has no TOP 1, so it relies on IDSubitem1 being unique in Subitem1.
            cmdSelect = cmdGeneraCommand("SELECT Item.* FROM Item WHERE Item.IDItem = (SELECT Subitem1.IDItem FROM Subitem1 WHERE Subitem1.IDSubitem1 = @IDSubitem1) ORDER BY Item.Ordine", CommandType.Text)
            cmdSelect.Parameters.AddWithValue("@IDSubitem1", DirectCast(F_Parameter, ItemLoadByIDSubitem1TableParameter).intIDSubitem1)
        End If
        If F_Parameter.GetType Is GetType(ItemLoadByIDSubitem2TableParameter) Then
            ' TOP 1 keeps the inner lookup scalar for the = comparison. An unknown IDSubitem2
            ' yields Null and so no rows.
            cmdSelect = cmdGeneraCommand("SELECT Item.* FROM Item WHERE Item.IDItem = (SELECT Subitem1.IDItem FROM Subitem1 WHERE Subitem1.IDSubitem1 = (SELECT TOP 1 Subitem2.IDSubitem1 FROM Subitem2 WHERE Subitem2.IDSubitem2 = @IDSubitem2)) ORDER BY Item.Ordine", CommandType.Text)
            cmdSelect.Parameters.AddWithValue("@IDSubitem2", DirectCast(F_Parameter, ItemLoadByIDSubitem2TableParameter).intIDSubitem2)
        End If

        Return cmdSelect
    End Function

    ''' <summary>
    ''' Funzione di generazione della DeleteCommand
    ''' </summary>
    ''' <returns>Il comando che effettua un Delete su database del datatable di Item</returns>
    Protected Overrides Function GetDeleteCommand() As OleDbCommand
        Dim cmdDelete As OleDbCommand = Nothing

        Return cmdDelete
    End Function

    ''' <summary>
    ''' Funzione di generazione della UpdateCommand
    ''' </summary>
    ''' <returns>Il comando che effettua un Update su database del datatable di Item</returns>
    Protected Overrides Function GetUpdateCommand() As OleDbCommand
        Dim cmdUpdate As OleDbCommand = Nothing

        Return cmdUpdate
    End Function

    ''' <summary>
    ''' Funzione di generazione della InsertCommand
    ''' </summary>
    ''' <returns>Il comando che effettua un Insert su database del datatable di Item</returns>
    Protected Overrides Function GetInsertCommand() As OleDbCommand
        Dim cmdInsert As OleDbCommand = Nothing

        Return cmdInsert
    End Function

    Protected Overrides Sub Init()
        F_SqlGeneratingUpdateCommand = "SELECT * FROM Item"
    End Sub
End Class
