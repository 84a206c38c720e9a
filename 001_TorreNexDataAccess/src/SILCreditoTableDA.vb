Imports Framework.DataAccess
Imports Framework.Parameters
Imports TorreNex.Parameters


''' <summary>
''' Classe che si occupa di gestire gli accessi al database (tabella SILCredito).
''' Questa classe eredita da <see cref="TableDataAccess" /> sovrascrivendo o implementando i metodi per l'esecuzione dei vari comandi SQL
''' </summary>
Public Class SILCreditoTableDA
    Inherits TableDataAccess

    Public Sub New(ByVal dpdtSILCredito As SILCreditoTableBaseParameter)
        MyBase.New(dpdtSILCredito)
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
        If (F_Parameter.GetType Is GetType(SILCreditoLoadByIDSubitem1TableParameter)) Then
            oleCmd = cmdGeneraCommand("SELECT * FROM SILCredito WHERE IDSubitem1 = @IDSubitem1", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDSubitem1", CType(F_Parameter, SILCreditoLoadByIDSubitem1TableParameter).intIDSubitem1)
        End If
        If (F_Parameter.GetType Is GetType(SILCreditoLoadByIDSubitem2TableParameter)) Then
            oleCmd = cmdGeneraCommand("SELECT * FROM SILCredito WHERE IDSubitem2 = @IDSubitem2", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDSubitem2", CType(F_Parameter, SILCreditoLoadByIDSubitem2TableParameter).intIDSubitem2)
        End If
        If (F_Parameter.GetType Is GetType(SILCreditoLoadByIDSubitem1AndDataTableParameter)) Then
            ' Data is compared with =, so a row matches only when the stored value equals
            ' dttmData exactly, including any time-of-day part.
            oleCmd = cmdGeneraCommand("SELECT * FROM SILCredito WHERE IDSubitem1 = @IDSubitem1 AND Data = @Data", CommandType.Text)
            ' OleDb binds by position, so @IDSubitem1 must be added before @Data.
            oleCmd.Parameters.AddWithValue("@IDSubitem1", CType(F_Parameter, SILCreditoLoadByIDSubitem1AndDataTableParameter).intIDSubitem1)
            oleCmd.Parameters.AddWithValue("@Data", CType(F_Parameter, SILCreditoLoadByIDSubitem1AndDataTableParameter).dttmData)
        End If
        If (F_Parameter.GetType Is GetType(SILCreditoLoadByIDSubitem2AndDataTableParameter)) Then
            ' This applies the same exact equality on Data as the Subitem1 variant.
            oleCmd = cmdGeneraCommand("SELECT * FROM SILCredito WHERE IDSubitem2 = @IDSubitem2 AND Data = @Data", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDSubitem2", CType(F_Parameter, SILCreditoLoadByIDSubitem2AndDataTableParameter).intIDSubitem2)
            oleCmd.Parameters.AddWithValue("@Data", CType(F_Parameter, SILCreditoLoadByIDSubitem2AndDataTableParameter).dttmData)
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
        Me.F_SqlGeneratingUpdateCommand = "SELECT * FROM SILCredito"
    End Sub

#End Region

End Class
