Imports Framework.DataAccess
Imports Framework.Parameters
Imports TorreNex.Parameters


''' <summary>
''' Classe che si occupa di gestire gli accessi al database (tabella SIL).
''' Questa classe eredita da <see cref="TableDataAccess" /> sovrascrivendo o implementando i metodi per l'esecuzione dei vari comandi SQL
''' </summary>
Public Class SILTableDA
    Inherits TableDataAccess

    Public Sub New(ByVal dpdtSIL As SILTableBaseParameter)
        MyBase.New(dpdtSIL)
    End Sub

#Region "Functions"

    ''' <summary>
    ''' Funzione richiamata per ottenere il comando SQL di selezione dei dati nella tabella. Deve essere implementata dalla classe figlia
    ''' </summary>
    ''' <returns>Ritorna il comando SQL che recupera i dati dalla tabella in base ai parametri impostati</returns>
    Protected Overrides Function GetSelectCommand() As OleDb.OleDbCommand
        Dim oleCmd As OleDb.OleDbCommand = Nothing

        ' Without a parameter no command is built. The exact-type checks below mean an
        ' unlisted parameter type yields Nothing.
        If (F_Parameter Is Nothing) Then Return Nothing
        ' Every load adds Fornitore, IDMacroOrdine, DataOrdine and NumeroOrdine from the order's
        ' MacroOrdine. Both joins are LEFT JOINs because IDOrdine may be NULL; such a row gets
        ' NULL in the four columns.
        Dim strSelect As String = "SELECT SIL.*, MacroOrdine.Fornitore, MacroOrdine.IDMacroOrdine, MacroOrdine.DataOrdine, MacroOrdine.NumeroOrdine FROM (SIL LEFT JOIN Ordine ON SIL.IDOrdine = Ordine.IDOrdine) LEFT JOIN MacroOrdine ON Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine"
        'Codice di caricamento dei dati in base al tipo di parametro applicato
        If (F_Parameter.GetType Is GetType(SILLoadByIDSubitem1TableParameter)) Then
            oleCmd = cmdGeneraCommand(strSelect & " WHERE SIL.IDSubitem1 = @IDSubitem1", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDSubitem1", CType(F_Parameter, SILLoadByIDSubitem1TableParameter).intIDSubitem1)
        End If
        If (F_Parameter.GetType Is GetType(SILLoadByIDSubitem2TableParameter)) Then
            oleCmd = cmdGeneraCommand(strSelect & " WHERE SIL.IDSubitem2 = @IDSubitem2", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDSubitem2", CType(F_Parameter, SILLoadByIDSubitem2TableParameter).intIDSubitem2)
        End If
        If (F_Parameter.GetType Is GetType(SILLoadByIDSubitem1AndDataTableParameter)) Then
            ' Data is compared with =, so a row matches only when the stored value equals
            ' dttmData exactly, including any time-of-day part.
            oleCmd = cmdGeneraCommand(strSelect & " WHERE SIL.IDSubitem1 = @IDSubitem1 AND SIL.Data = @Data", CommandType.Text)
            ' OleDb binds by position, so @IDSubitem1 must be added before @Data.
            oleCmd.Parameters.AddWithValue("@IDSubitem1", CType(F_Parameter, SILLoadByIDSubitem1AndDataTableParameter).intIDSubitem1)
            oleCmd.Parameters.AddWithValue("@Data", CType(F_Parameter, SILLoadByIDSubitem1AndDataTableParameter).dttmData)
        End If
        If (F_Parameter.GetType Is GetType(SILLoadByIDSubitem2AndDataTableParameter)) Then
            ' This applies the same exact equality on Data as the Subitem1 variant.
            oleCmd = cmdGeneraCommand(strSelect & " WHERE SIL.IDSubitem2 = @IDSubitem2 AND SIL.Data = @Data", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDSubitem2", CType(F_Parameter, SILLoadByIDSubitem2AndDataTableParameter).intIDSubitem2)
            oleCmd.Parameters.AddWithValue("@Data", CType(F_Parameter, SILLoadByIDSubitem2AndDataTableParameter).dttmData)
        End If
        If (F_Parameter.GetType Is GetType(SILLoadByIDProgettoTableParameter)) Then
            ' This matches SIL rows hanging from a Subitem1 of the project's items or from a
            ' Subitem2 whose Subitem1 belongs to them, with or without an order.
            oleCmd = cmdGeneraCommand(strSelect & " WHERE SIL.IDSubitem1 IN (SELECT Subitem1.IDSubitem1 FROM Subitem1 INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Item.IDProgetto = @IDProgetto) OR SIL.IDSubitem2 IN (SELECT Subitem2.IDSubitem2 FROM (Subitem2 INNER JOIN Subitem1 ON Subitem2.IDSubitem1 = Subitem1.IDSubitem1) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Item.IDProgetto = @IDProgetto)", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDProgetto", CType(F_Parameter, SILLoadByIDProgettoTableParameter).intIDProgetto)
        End If
        If (F_Parameter.GetType Is GetType(SILLoadByIDProgettoViaOrdineTableParameter)) Then
            ' Here the project is reached through the order's MacroOrdine, so rows without an
            ' order are left out.
            oleCmd = cmdGeneraCommand(strSelect & " WHERE MacroOrdine.IDProgetto = @IDProgetto", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDProgetto", CType(F_Parameter, SILLoadByIDProgettoViaOrdineTableParameter).intIDProgetto)
        End If
        If (F_Parameter.GetType Is GetType(SILLoadByIDMacroOrdineTableParameter)) Then
            oleCmd = cmdGeneraCommand(strSelect & " WHERE Ordine.IDMacroOrdine = @IDMacroOrdine", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDMacroOrdine", CType(F_Parameter, SILLoadByIDMacroOrdineTableParameter).intIDMacroOrdine)
        End If
        If (F_Parameter.GetType Is GetType(SILLoadByIDCertificatoTableParameter)) Then
            ' This loads the SIL rows of every order of the macro order the certificate belongs
            ' to. An unknown certificate id makes the subquery NULL and the result empty.
            oleCmd = cmdGeneraCommand(strSelect & " WHERE Ordine.IDMacroOrdine = (SELECT TOP 1 Certificato.IDMacroOrdine FROM Certificato WHERE Certificato.IDCertificato = @IDCertificato)", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDCertificato", CType(F_Parameter, SILLoadByIDCertificatoTableParameter).intIDCertificato)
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
        ' A plain select over SIL only, without the order columns joined by the loads above.
        Me.F_SqlGeneratingUpdateCommand = "SELECT * FROM SIL"
    End Sub

#End Region

End Class
