Imports Framework.DataAccess
Imports Framework.DataAccess.Utility
Imports Framework.Parameters
Imports TorreNex.Parameters
Imports TorreNex.DataAccess.DBProvider


''' <summary>
''' Classe che si occupa di gestire gli accessi al database (tabella OSM).
''' Questa classe eredita da <see cref="TableDataAccess" /> sovrascrivendo o implementando i metodi per l'esecuzione dei vari comandi SQL
''' </summary>
Public Class OSMTableDA
    Inherits TableDataAccess

    Public Sub New(ByVal dpdtOSM As OSMTableBaseParameter)
        MyBase.New(dpdtOSM)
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
        'Codice di caricamento dei dati in base al tipo di parametro applicato
        If (F_Parameter.GetType Is GetType(OSMLoadTableParameter)) Then
            oleCmd = cmdGeneraCommand("SELECT * FROM OSM", CommandType.Text)
        End If
        If (F_Parameter.GetType Is GetType(OSMLoadByIdOSMTableParameter)) Then
            oleCmd = cmdGeneraCommand("SELECT * FROM OSM WHERE IDOSM = @IDOSM", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDOSM", CType(F_Parameter, OSMLoadByIdOSMTableParameter).intIDOSM)
        End If
        If (F_Parameter.GetType Is GetType(OSMLoadByIDSubitem1TableParameter)) Then
            oleCmd = cmdGeneraCommand("SELECT * FROM OSM WHERE IDSubitem1 = @IDSubitem1", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDSubitem1", CType(F_Parameter, OSMLoadByIDSubitem1TableParameter).intIDSubitem1)
        End If
        If (F_Parameter.GetType Is GetType(OSMLoadByIDSubitem2TableParameter)) Then
            oleCmd = cmdGeneraCommand("SELECT * FROM OSM WHERE IDSubitem2 = @IDSubitem2", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDSubitem2", CType(F_Parameter, OSMLoadByIDSubitem2TableParameter).intIDSubitem2)
        End If
        If (F_Parameter.GetType Is GetType(OSMLoadByIDProgettoTableParameter)) Then
            ' This matches OSM rows hanging either directly from a Subitem1 of the project's
            ' items or from a Subitem2 whose Subitem1 belongs to them. A row with both ids set
            ' is returned once, since the two conditions are joined by OR in a single select.
            oleCmd = cmdGeneraCommand("SELECT OSM.* FROM OSM WHERE OSM.IDSubitem1 IN (SELECT Subitem1.IDSubitem1 FROM Subitem1 INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Item.IDProgetto = @IDProgetto) OR OSM.IDSubitem2 IN (SELECT Subitem2.IDSubitem2 FROM (Subitem2 INNER JOIN Subitem1 ON Subitem2.IDSubitem1 = Subitem1.IDSubitem1) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Item.IDProgetto = @IDProgetto)", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDProgetto", CType(F_Parameter, OSMLoadByIDProgettoTableParameter).intIDProgetto)
        End If
        If (F_Parameter.GetType Is GetType(OSMLoadByIDSubitem1AndDataTableParameter)) Then
            ' Data is compared with =, so a row matches only when the stored value equals
            ' dttmData exactly, including any time-of-day part.
            oleCmd = cmdGeneraCommand("SELECT * FROM OSM WHERE IDSubitem1 = @IDSubitem1 AND Data = @Data", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDSubitem1", CType(F_Parameter, OSMLoadByIDSubitem1AndDataTableParameter).intIDSubitem1)
            oleCmd.Parameters.AddWithValue("@Data", CType(F_Parameter, OSMLoadByIDSubitem1AndDataTableParameter).dttmData)
        End If
        If (F_Parameter.GetType Is GetType(OSMLoadByIDSubitem2AndDataTableParameter)) Then
            ' This applies the same exact equality on Data as the Subitem1 variant.
            oleCmd = cmdGeneraCommand("SELECT * FROM OSM WHERE IDSubitem2 = @IDSubitem2 AND Data = @Data", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDSubitem2", CType(F_Parameter, OSMLoadByIDSubitem2AndDataTableParameter).intIDSubitem2)
            oleCmd.Parameters.AddWithValue("@Data", CType(F_Parameter, OSMLoadByIDSubitem2AndDataTableParameter).dttmData)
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
        ' This is set to a plain select over the whole OSM table, independent of the filtered
        ' load queries.
        Me.F_SqlGeneratingUpdateCommand = "SELECT * FROM OSM"
    End Sub

#End Region

End Class
