Imports Framework.DataAccess
Imports Framework.DataAccess.Utility
Imports Framework.Parameters
Imports TorreNex.Parameters
Imports TorreNex.DataAccess.DBProvider


''' <summary>
''' Classe che si occupa di gestire gli accessi al database (tabella Predecessore).
''' Questa classe eredita da <see cref="TableDataAccess" /> sovrascrivendo o implementando i metodi per l'esecuzione dei vari comandi SQL
''' </summary>
Public Class PredecessoreTableDA
    Inherits TableDataAccess

    Public Sub New(ByVal dpdtPredecessore As PredecessoreTableBaseParameter)
        MyBase.New(dpdtPredecessore)
    End Sub

#Region "Functions"

    ''' <summary>
    ''' Funzione richiamata per ottenere il comando SQL di selezione dei dati nella tabella. Deve essere implementata dalla classe figlia
    ''' </summary>
    ''' <returns>Ritorna il comando SQL che recupera i dati dalla tabella in base ai parametri impostati</returns>
    Protected Overrides Function GetSelectCommand() As OleDb.OleDbCommand
        Dim oleCmd As OleDb.OleDbCommand = Nothing

        ' Without a parameter no command is built. An unlisted parameter type matches no block
        ' below and Nothing is returned.
        If (F_Parameter Is Nothing) Then Return Nothing
        'Codice di caricamento dei dati in base al tipo di parametro applicato
        If (F_Parameter.GetType Is GetType(PredecessoreLoadTableParameter)) Then
            oleCmd = cmdGeneraCommand("SELECT * FROM Predecessore", CommandType.Text)
        End If
        If (F_Parameter.GetType Is GetType(PredecessoreLoadByIdPredecessoreTableParameter)) Then
            oleCmd = cmdGeneraCommand("SELECT * FROM Predecessore WHERE IDPredecessore = @IDPredecessore", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDPredecessore", CType(F_Parameter, PredecessoreLoadByIdPredecessoreTableParameter).intIDPredecessore)
        End If
        If (F_Parameter.GetType Is GetType(PredecessoreLoadByIDItemPredecessoreTableParameter)) Then
            oleCmd = cmdGeneraCommand("SELECT * FROM Predecessore WHERE IDItemPredecessore = @IDItemPredecessore", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDItemPredecessore", CType(F_Parameter, PredecessoreLoadByIDItemPredecessoreTableParameter).intIDItemPredecessore)
        End If
        If (F_Parameter.GetType Is GetType(PredecessoreLoadByIDItemTableParameter)) Then
            ' This filters on IDItem, so it returns the predecessors of the given item. The
            ' descriptive columns come from the item in Predecessore.IDItemPredecessore, the
            ' one it depends on.
            oleCmd = cmdGeneraCommand("SELECT Predecessore.*, Item.Codice, Item.CodiceCliente, Item.Descrizione FROM Predecessore INNER JOIN Item ON Predecessore.IDItemPredecessore = Item.IDItem WHERE Predecessore.IDItem = @IDItem", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDItem", CType(F_Parameter, PredecessoreLoadByIDItemTableParameter).intIDItem)
        End If
        If (F_Parameter.GetType Is GetType(PredecessoreLoadByIDSubitem1TableParameter)) Then
            ' Codice and Descrizione describe the predecessor, joining Item through
            ' IDItemPredecessore and Subitem1 through IDSubitem1Predecessore. For example,
            ' Item code A1 and Subitem1 code 03 give Codice "A1.03", while descriptions are
            ' joined with '-'. If either part is NULL, the concatenation with + is NULL.
            oleCmd = cmdGeneraCommand("SELECT Predecessore.*, Item.Codice + '.' + Subitem1.Codice AS Codice, Subitem1.CodiceCliente, Item.Descrizione + '-' + Subitem1.Descrizione AS Descrizione FROM (Predecessore INNER JOIN Subitem1 ON Predecessore.IDSubitem1Predecessore = Subitem1.IDSubitem1) INNER JOIN Item ON Predecessore.IDItemPredecessore = Item.IDItem WHERE Predecessore.IDSubitem1 = @IDSubitem1", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDSubitem1", CType(F_Parameter, PredecessoreLoadByIDSubitem1TableParameter).intIDSubitem1)
        End If
        If (F_Parameter.GetType Is GetType(PredecessoreLoadByIDSubitem1PredecessoreTableParameter)) Then
            oleCmd = cmdGeneraCommand("SELECT * FROM Predecessore WHERE IDSubitem1Predecessore = @IDSubitem1Predecessore", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDSubitem1Predecessore", CType(F_Parameter, PredecessoreLoadByIDSubitem1PredecessoreTableParameter).intIDSubitem1Predecessore)
        End If
        If (F_Parameter.GetType Is GetType(PredecessoreLoadByIDSubitem2TableParameter)) Then
            ' This builds a three-part code such as "A1.03.2" from the predecessor's Item,
            ' Subitem1 and Subitem2, with descriptions joined by '.'. All three joins are
            ' inner, so a link whose predecessor lacks any of these ids is not returned.
            oleCmd = cmdGeneraCommand("SELECT Predecessore.*, Item.Codice + '.' + Subitem1.Codice + '.' + Subitem2.Codice AS Codice, Subitem2.CodiceCliente, Item.Descrizione + '.' + Subitem1.Descrizione + '.' + Subitem2.Descrizione AS Descrizione FROM ((Predecessore INNER JOIN Subitem2 ON Predecessore.IDSubitem2Predecessore = Subitem2.IDSubitem2) INNER JOIN Subitem1 ON Predecessore.IDSubitem1Predecessore = Subitem1.IDSubitem1) INNER JOIN Item ON Predecessore.IDItemPredecessore = Item.IDItem WHERE Predecessore.IDSubitem2 = @IDSubitem2", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDSubitem2", CType(F_Parameter, PredecessoreLoadByIDSubitem2TableParameter).intIDSubitem2)
        End If
        If (F_Parameter.GetType Is GetType(PredecessoreLoadByIDSubitem2PredecessoreTableParameter)) Then
            oleCmd = cmdGeneraCommand("SELECT * FROM Predecessore WHERE IDSubitem2Predecessore = @IDSubitem2Predecessore", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDSubitem2Predecessore", CType(F_Parameter, PredecessoreLoadByIDSubitem2PredecessoreTableParameter).intIDSubitem2Predecessore)
        End If
        If (F_Parameter.GetType Is GetType(PredecessoreLoadByIDProgettoTableParameter)) Then
            ' The three branches collect links attached to an item, to a Subitem1, or to a
            ' Subitem2 of the project's items. UNION requires every branch to return the same
            ' number of columns in the same order, and the column names come from the first
            ' branch. UNION also removes rows that are identical across branches.
            oleCmd = cmdGeneraCommand("SELECT Predecessore.*, Item.Codice, Item.CodiceCliente, Item.Descrizione FROM Item INNER JOIN Predecessore ON Predecessore.IDItem= Item.IDItem WHERE Item.IDProgetto = @IDProgetto UNION (SELECT Predecessore.*, Item.Codice + '.' + Subitem1.Codice AS Codice, Subitem1.CodiceCliente, Item.Descrizione + '-' + Subitem1.Descrizione AS Descrizione FROM (Item INNER JOIN Subitem1 ON Item.IDItem = Subitem1.IDItem) INNER JOIN Predecessore ON Predecessore.IDSubitem1= Subitem1.IDSubitem1 WHERE Item.IDProgetto = @IDProgetto) UNION (SELECT Predecessore.*, Item.Codice + '.' + Subitem1.Codice + '.' + Subitem2.Codice AS Codice, Subitem2.CodiceCliente, Item.Descrizione + '.' + Subitem1.Descrizione + '.' + Subitem2.Descrizione AS Descrizione FROM ((Item INNER JOIN Subitem1 ON Item.IDItem = Subitem1.IDItem) INNER JOIN Subitem2 ON Subitem1.IDSubitem1=Subitem2.IDSubitem1) INNER JOIN Predecessore ON Predecessore.IDSubitem2= Subitem2.IDSubitem2 WHERE Item.IDProgetto = @IDProgetto)", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDProgetto", CType(F_Parameter, PredecessoreLoadByIDProgettoTableParameter).intIDProgetto)
        End If
        If (F_Parameter.GetType Is GetType(PredecessoreLoadSingoloTableParameter)) Then
            ' A zero in any of the six ids disables that filter. For example, IDItem = 5 with
            ' all others 0 returns every link whose IDItem is 5, and all zeros return the
            ' whole table. The LEFT JOIN keeps links with no IDItem, with NULL item columns.
            oleCmd = cmdGeneraCommand("SELECT Predecessore.*, Item.Codice, Item.CodiceCliente, Item.Descrizione FROM Predecessore LEFT JOIN Item ON Predecessore.IDItem = Item.IDItem " & _
                                      " WHERE ((Predecessore.IDItem = @IDItem) OR (@IDItem = 0)) " & _
                                      "AND ((Predecessore.IDSubitem1 = @IDSubitem1) OR (@IDSubitem1 = 0)) " & _
                                      "AND ((Predecessore.IDSubitem2 = @IDSubitem2) OR (@IDSubitem2 = 0)) " & _
                                      "AND ((Predecessore.IDItemPredecessore = @IDItemPredecessore) OR (@IDItemPredecessore = 0)) " & _
                                      "AND ((Predecessore.IDSubitem1Predecessore = @IDSubitem1Predecessore) OR (@IDSubitem1Predecessore = 0)) " & _
                                      "AND ((Predecessore.IDSubitem2Predecessore = @IDSubitem2Predecessore) OR (@IDSubitem2Predecessore = 0))", CommandType.Text)
            ' OleDb binds by position, so the parameters are added in the order each name
            ' first appears in the SQL above.
            oleCmd.Parameters.AddWithValue("@IDItem", CType(F_Parameter, PredecessoreLoadSingoloTableParameter).intIDItem)
            oleCmd.Parameters.AddWithValue("@IDSubitem1", CType(F_Parameter, PredecessoreLoadSingoloTableParameter).intIDSubitem1)
            oleCmd.Parameters.AddWithValue("@IDSubitem2", CType(F_Parameter, PredecessoreLoadSingoloTableParameter).intIDSubitem2)
            oleCmd.Parameters.AddWithValue("@IDItemPredecessore", CType(F_Parameter, PredecessoreLoadSingoloTableParameter).intIDItemPredecessore)
            oleCmd.Parameters.AddWithValue("@IDSubitem1Predecessore", CType(F_Parameter, PredecessoreLoadSingoloTableParameter).intIDSubitem1Predecessore)
            oleCmd.Parameters.AddWithValue("@IDSubitem2Predecessore", CType(F_Parameter, PredecessoreLoadSingoloTableParameter).intIDSubitem2Predecessore)
        End If

        Return oleCmd
    End Function

    ''' <summary>
    ''' Funzione richiamata per ottenere il comando SQL di cancellazione dei dati nella tabella. Deve essere implementata dalla classe figlia
    ''' </summary>
    ''' <returns>Ritorna il comando SQL che cancella i dati dalla tabella in base ai parametri impostati</returns>
    Protected Overrides Function GetDeleteCommand() As OleDb.OleDbCommand
        Dim oleCmd As OleDb.OleDbCommand = Nothing

        Return oleCmd
    End Function

    ''' <summary>
    ''' Funzione richiamata per ottenere il comando SQL di modifica dei dati nella tabella. Deve essere implementata dalla classe figlia
    ''' </summary>
    ''' <returns>Ritorna il comando SQL che modifica i dati dalla tabella in base ai parametri impostati</returns>
    Protected Overrides Function GetUpdateCommand() As OleDb.OleDbCommand
        Dim oleCmd As OleDb.OleDbCommand = Nothing

        Return oleCmd
    End Function

    ''' <summary>
    ''' Funzione richiamata per ottenere il comando SQL di inserimento dei dati nella tabella. Deve essere implementata dalla classe figlia
    ''' </summary>
    ''' <returns>Ritorna il comando SQL che inserisci i dati nella tabella in base ai parametri impostati</returns>
    Protected Overrides Function GetInsertCommand() As OleDb.OleDbCommand
        Dim oleCmd As OleDb.OleDbCommand = Nothing

        Return oleCmd
    End Function

    Protected Overrides Sub Init()
        ' This is set to a plain select over the whole Predecessore table, without the joined
        ' Item and Subitem columns of the load queries.
        Me.F_SqlGeneratingUpdateCommand = "SELECT * FROM Predecessore"
    End Sub

#End Region

End Class
