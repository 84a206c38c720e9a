Imports TorreNex.Parameters
Imports Framework.DataAccess
Imports System.Data.OleDb

''' <summary>
''' Classe NonOrdinato
''' </summary>
Public Class NonOrdinatoTableDA
    Inherits TableDataAccess

    ''' <summary>
    ''' Costruttore della classe
    ''' </summary>
    ''' <param name="dpdtNonOrdinato">Parametro che incapsula il datatable di NonOrdinato</param>
    Public Sub New(ByVal dpdtNonOrdinato As NonOrdinatoTableBaseParameter)
        MyBase.New(dpdtNonOrdinato)
    End Sub

    ''' <summary>
    ''' Funzione di generazione della SelectCommand
    ''' </summary>
    ''' <returns>Il comando che effettua una Select su database del datatable di NonOrdinato</returns>
    Protected Overrides Function GetSelectCommand() As OleDbCommand
        Dim cmdSelect As OleDbCommand = Nothing
        ' Without a parameter no command is built. Only an exact match on the concrete parameter
        ' type selects a query, and any other type returns Nothing.
        If F_Parameter Is Nothing Then
            Return Nothing
        End If
        If F_Parameter.GetType Is GetType(NonOrdinatoLoadTableParameter) Then cmdSelect = cmdGeneraCommand("SELECT * FROM NonOrdinato", CommandType.Text)
        If F_Parameter.GetType Is GetType(NonOrdinatoLoadByIdNonOrdinatoTableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM NonOrdinato WHERE IDNonOrdinato = @IDNonOrdinato", CommandType.Text)
            cmdSelect.Parameters.AddWithValue("@IDNonOrdinato", DirectCast(F_Parameter, NonOrdinatoLoadByIdNonOrdinatoTableParameter).intIDNonOrdinato)
        End If
        If F_Parameter.GetType Is GetType(NonOrdinatoLoadByIDSubitem2TableParameter) Then
            ' This filters on the row's own column only. A row linked solely through IDSubitem1 is
            ' not returned here.
            cmdSelect = cmdGeneraCommand("SELECT * FROM NonOrdinato WHERE IDSubitem2 = @IDSubitem2", CommandType.Text)
            cmdSelect.Parameters.AddWithValue("@IDSubitem2", DirectCast(F_Parameter, NonOrdinatoLoadByIDSubitem2TableParameter).intIDSubitem2)
        End If
        If F_Parameter.GetType Is GetType(NonOrdinatoLoadByIDSubitem1TableParameter) Then
            ' A row whose link is IDSubitem2 is not returned by this load, even when that Subitem2
            ' sits under the requested Subitem1.
            cmdSelect = cmdGeneraCommand("SELECT * FROM NonOrdinato WHERE IDSubitem1 = @IDSubitem1", CommandType.Text)
            cmdSelect.Parameters.AddWithValue("@IDSubitem1", DirectCast(F_Parameter, NonOrdinatoLoadByIDSubitem1TableParameter).intIDSubitem1)
        End If
        If F_Parameter.GetType Is GetType(NonOrdinatoLoadByIDProgettoTableParameter) Then
            ' A NonOrdinato belongs to the project either through IDSubitem1 directly or through
            ' IDSubitem2 via its Subitem1 and Item. The OR returns a row linked both ways only
            ' once. A row with neither link set is never returned by this load.
            cmdSelect = cmdGeneraCommand("SELECT NonOrdinato.* FROM NonOrdinato WHERE NonOrdinato.IDSubitem1 IN (SELECT Subitem1.IDSubitem1 FROM Subitem1 INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Item.IDProgetto = @IDProgetto) OR NonOrdinato.IDSubitem2 IN (SELECT Subitem2.IDSubitem2 FROM (Subitem2 INNER JOIN Subitem1 ON Subitem2.IDSubitem1 = Subitem1.IDSubitem1) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Item.IDProgetto = @IDProgetto)", CommandType.Text)
            cmdSelect.Parameters.AddWithValue("@IDProgetto", DirectCast(F_Parameter, NonOrdinatoLoadByIDProgettoTableParameter).intIDProgetto)
        End If

        Return cmdSelect
    End Function

    ''' <summary>
    ''' Funzione di generazione della DeleteCommand
    ''' </summary>
    ''' <returns>Il comando che effettua un Delete su database del datatable di NonOrdinato</returns>
    Protected Overrides Function GetDeleteCommand() As OleDbCommand
        Dim cmdDelete As OleDbCommand = Nothing

        Return cmdDelete
    End Function

    ''' <summary>
    ''' Funzione di generazione della UpdateCommand
    ''' </summary>
    ''' <returns>Il comando che effettua un Update su database del datatable di NonOrdinato</returns>
    Protected Overrides Function GetUpdateCommand() As OleDbCommand
        Dim cmdUpdate As OleDbCommand = Nothing

        Return cmdUpdate
    End Function

    ''' <summary>
    ''' Funzione di generazione della InsertCommand
    ''' </summary>
    ''' <returns>Il comando che effettua un Insert su database del datatable di NonOrdinato</returns>
    Protected Overrides Function GetInsertCommand() As OleDbCommand
        Dim cmdInsert As OleDbCommand = Nothing

        Return cmdInsert
    End Function

    Protected Overrides Sub Init()
        F_SqlGeneratingUpdateCommand = "SELECT * FROM NonOrdinato"
    End Sub
End Class
