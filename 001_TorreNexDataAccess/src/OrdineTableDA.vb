' Builds the OleDb commands that read the Ordine table, with one SQL text for each parameter
' class. GetSelectCommand compares the exact runtime type of F_Parameter with each Ordine load
' parameter class. It then fills the matching query's placeholders from that object's fields. The
' insert, update and delete builders return Nothing. Most select variants share one column list
' that adds item and subitem descriptions plus three computed values per order, while the project
' variant returns only the Ordine columns. Init sets F_SqlGeneratingUpdateCommand to a plain
' select of the whole table.
Imports Framework.DataAccess
Imports Framework.DataAccess.Utility
Imports Framework.Parameters
Imports TorreNex.Parameters
Imports TorreNex.DataAccess.DBProvider


''' <summary>
''' Classe che si occupa di gestire gli accessi al database (tabella Ordine).
''' Questa classe eredita da <see cref="TableDataAccess" /> sovrascrivendo o implementando i metodi per l'esecuzione dei vari comandi SQL
''' </summary>
Public Class OrdineTableDA
    Inherits TableDataAccess

    ''' <summary>
    ''' The argument is typed as OrdineTableBaseParameter, so only Ordine parameter objects can
    ''' reach the base constructor.
    ''' </summary>
    Public Sub New(ByVal dpdtOrdine As OrdineTableBaseParameter)
        MyBase.New(dpdtOrdine)
    End Sub

#Region "Functions"

    ''' <summary>
    ''' Funzione richiamata per ottenere il comando SQL di selezione dei dati nella tabella. Deve essere implementata dalla classe figlia
    ''' </summary>
    ''' <returns>Ritorna il comando SQL che recupera i dati dalla tabella in base ai parametri impostati</returns>
    Protected Overrides Function GetSelectCommand() As OleDb.OleDbCommand
        ' Stays Nothing when no branch below matches, so an unrecognised parameter class yields
        ' Nothing rather than an exception.
        Dim oleCmd As OleDb.OleDbCommand = Nothing

        ' With no parameter there is no type to compare, so Nothing is returned before any GetType
        ' call.
        If (F_Parameter Is Nothing) Then Return Nothing
        'Codice di caricamento dei dati in base al tipo di parametro applicato
        If (F_Parameter.GetType Is GetType(OrdineLoadTableParameter)) Then
            ' Shared column list: Subitem1 and Item are inner joins, but Subitem2 is a LEFT JOIN,
            ' so orders without a second-level subitem are kept with a null DescrizioneSubitem2.
            ' Distribuito sums AvanzamentoOrdine.Valore for the order and is null when it has no
            ' rows. SAL and Acconto come from the Misurato row whose Certificato has the highest
            ' Codice. For example, with certificates coded 1, 2 and 3, the values measured in
            ' certificate 3 are returned.
            oleCmd = cmdGeneraCommand("SELECT Ordine.*, Item.IDItem, Item.Descrizione AS DescrizioneItem, Subitem1.Descrizione AS DescrizioneSubitem1, Subitem2.Descrizione AS DescrizioneSubitem2, (SELECT SUM(AvanzamentoOrdine.Valore) FROM AvanzamentoOrdine WHERE AvanzamentoOrdine.IDOrdine = Ordine.IDOrdine) AS Distribuito, (SELECT TOP 1 Misurato.SalAttuale FROM Misurato INNER JOIN Certificato On Certificato.IDCertificato = Misurato.IDCertificato WHERE Misurato.IDOrdine = Ordine.IDOrdine ORDER BY Certificato.Codice DESC) AS SAL, (SELECT TOP 1 Misurato.RitAccAttuale FROM Misurato INNER JOIN Certificato On Certificato.IDCertificato = Misurato.IDCertificato WHERE Misurato.IDOrdine = Ordine.IDOrdine ORDER BY Certificato.Codice DESC) AS Acconto FROM ((Ordine INNER JOIN Subitem1 ON Ordine.IDSubitem1 = Subitem1.IDSubitem1) LEFT JOIN Subitem2 ON Ordine.IDSubitem2 = Subitem2.IDSubitem2) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem", CommandType.Text)
        End If

        ' Each test uses Is on the exact type, so a subclass of one of these parameter classes
        ' matches no branch. The tests are not chained with ElseIf, but at most one can be true.
        If (F_Parameter.GetType Is GetType(OrdineLoadByIdOrdineTableParameter)) Then
            oleCmd = cmdGeneraCommand("SELECT Ordine.*, Item.IDItem, Item.Descrizione AS DescrizioneItem, Subitem1.Descrizione AS DescrizioneSubitem1, Subitem2.Descrizione AS DescrizioneSubitem2, (SELECT SUM(AvanzamentoOrdine.Valore) FROM AvanzamentoOrdine WHERE AvanzamentoOrdine.IDOrdine = Ordine.IDOrdine) AS Distribuito, (SELECT TOP 1 Misurato.SalAttuale FROM Misurato INNER JOIN Certificato On Certificato.IDCertificato = Misurato.IDCertificato WHERE Misurato.IDOrdine = Ordine.IDOrdine ORDER BY Certificato.Codice DESC) AS SAL, (SELECT TOP 1 Misurato.RitAccAttuale FROM Misurato INNER JOIN Certificato On Certificato.IDCertificato = Misurato.IDCertificato WHERE Misurato.IDOrdine = Ordine.IDOrdine ORDER BY Certificato.Codice DESC) AS Acconto FROM ((Ordine INNER JOIN Subitem1 ON Ordine.IDSubitem1 = Subitem1.IDSubitem1) LEFT JOIN Subitem2 ON Ordine.IDSubitem2 = Subitem2.IDSubitem2) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Ordine.IDOrdine = @IDOrdine", CommandType.Text)
            ' OleDb binds parameters by position, not by name, so each AddWithValue call must
            ' follow the order in which the placeholders appear in the SQL text.
            oleCmd.Parameters.AddWithValue("@IDOrdine", CType(F_Parameter, OrdineLoadByIdOrdineTableParameter).intIDOrdine)
        End If

        If (F_Parameter.GetType Is GetType(OrdineLoadByIDSubitem1TableParameter)) Then
            ' This variant and the IDSubitem2 one also inner-join MacroOrdine and add Fornitore,
            ' NumeroOrdine and DataOrdine. An order whose IDMacroOrdine has no MacroOrdine row is
            ' therefore dropped here, although the unfiltered load would still return it.
            oleCmd = cmdGeneraCommand("SELECT Ordine.*, Item.IDItem, Item.Descrizione AS DescrizioneItem, Subitem1.Descrizione AS DescrizioneSubitem1, Subitem2.Descrizione AS DescrizioneSubitem2, (SELECT SUM(AvanzamentoOrdine.Valore) FROM AvanzamentoOrdine WHERE AvanzamentoOrdine.IDOrdine = Ordine.IDOrdine) AS Distribuito, (SELECT TOP 1 Misurato.SalAttuale FROM Misurato INNER JOIN Certificato On Certificato.IDCertificato = Misurato.IDCertificato WHERE Misurato.IDOrdine = Ordine.IDOrdine ORDER BY Certificato.Codice DESC) AS SAL, (SELECT TOP 1 Misurato.RitAccAttuale FROM Misurato INNER JOIN Certificato On Certificato.IDCertificato = Misurato.IDCertificato WHERE Misurato.IDOrdine = Ordine.IDOrdine ORDER BY Certificato.Codice DESC) AS Acconto, MacroOrdine.Fornitore, MacroOrdine.NumeroOrdine, MacroOrdine.DataOrdine FROM (((Ordine INNER JOIN MacroOrdine ON Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine) INNER JOIN Subitem1 ON Ordine.IDSubitem1 = Subitem1.IDSubitem1) LEFT JOIN Subitem2 ON Ordine.IDSubitem2 = Subitem2.IDSubitem2) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Ordine.IDSubitem1 = @IDSubitem1", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDSubitem1", CType(F_Parameter, OrdineLoadByIDSubitem1TableParameter).intIDSubitem1)
        End If
        If (F_Parameter.GetType Is GetType(OrdineLoadByIDSubitem2TableParameter)) Then
            ' Same as the IDSubitem1 branch but filtered on Ordine.IDSubitem2, so orders whose
            ' IDSubitem2 is null never match.
            oleCmd = cmdGeneraCommand("SELECT Ordine.*, Item.IDItem, Item.Descrizione AS DescrizioneItem, Subitem1.Descrizione AS DescrizioneSubitem1, Subitem2.Descrizione AS DescrizioneSubitem2, (SELECT SUM(AvanzamentoOrdine.Valore) FROM AvanzamentoOrdine WHERE AvanzamentoOrdine.IDOrdine = Ordine.IDOrdine) AS Distribuito, (SELECT TOP 1 Misurato.SalAttuale FROM Misurato INNER JOIN Certificato On Certificato.IDCertificato = Misurato.IDCertificato WHERE Misurato.IDOrdine = Ordine.IDOrdine ORDER BY Certificato.Codice DESC) AS SAL, (SELECT TOP 1 Misurato.RitAccAttuale FROM Misurato INNER JOIN Certificato On Certificato.IDCertificato = Misurato.IDCertificato WHERE Misurato.IDOrdine = Ordine.IDOrdine ORDER BY Certificato.Codice DESC) AS Acconto, MacroOrdine.Fornitore, MacroOrdine.NumeroOrdine, MacroOrdine.DataOrdine FROM (((Ordine INNER JOIN MacroOrdine ON Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine) INNER JOIN Subitem1 ON Ordine.IDSubitem1 = Subitem1.IDSubitem1) LEFT JOIN Subitem2 ON Ordine.IDSubitem2 = Subitem2.IDSubitem2) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Ordine.IDSubitem2 = @IDSubitem2", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDSubitem2", CType(F_Parameter, OrdineLoadByIDSubitem2TableParameter).intIDSubitem2)
        End If
        If (F_Parameter.GetType Is GetType(OrdineLoadByIDMacroOrdineTableParameter)) Then
            ' Filters the shared query on the owning macro-order and, unlike the subitem variants,
            ' adds no MacroOrdine columns.
            oleCmd = cmdGeneraCommand("SELECT Ordine.*, Item.IDItem, Item.Descrizione AS DescrizioneItem, Subitem1.Descrizione AS DescrizioneSubitem1, Subitem2.Descrizione AS DescrizioneSubitem2, (SELECT SUM(AvanzamentoOrdine.Valore) FROM AvanzamentoOrdine WHERE AvanzamentoOrdine.IDOrdine = Ordine.IDOrdine) AS Distribuito, (SELECT TOP 1 Misurato.SalAttuale FROM Misurato INNER JOIN Certificato On Certificato.IDCertificato = Misurato.IDCertificato WHERE Misurato.IDOrdine = Ordine.IDOrdine ORDER BY Certificato.Codice DESC) AS SAL, (SELECT TOP 1 Misurato.RitAccAttuale FROM Misurato INNER JOIN Certificato On Certificato.IDCertificato = Misurato.IDCertificato WHERE Misurato.IDOrdine = Ordine.IDOrdine ORDER BY Certificato.Codice DESC) AS Acconto FROM ((Ordine INNER JOIN Subitem1 ON Ordine.IDSubitem1 = Subitem1.IDSubitem1) LEFT JOIN Subitem2 ON Ordine.IDSubitem2 = Subitem2.IDSubitem2) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Ordine.IDMacroOrdine = @IDMacroOrdine", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDMacroOrdine", CType(F_Parameter, OrdineLoadByIDMacroOrdineTableParameter).intIDMacroOrdine)
        End If
        If (F_Parameter.GetType Is GetType(OrdineLoadByIDProgettoTableParameter)) Then
            ' Returns only the Ordine columns, with no descriptions or computed values, and
            ' reaches the project through MacroOrdine.IDProgetto. Callers that read
            ' DescrizioneItem, Distribuito or SAL will not find them in this result.
            oleCmd = cmdGeneraCommand("SELECT Ordine.* FROM Ordine INNER JOIN MacroOrdine ON Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine WHERE MacroOrdine.IDProgetto = @IDProgetto", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDProgetto", CType(F_Parameter, OrdineLoadByIDProgettoTableParameter).intIDProgetto)
        End If
        If (F_Parameter.GetType Is GetType(OrdineLoadByIDCertificatoTableParameter)) Then
            ' Selects every order of the macro-order that the given certificate belongs to, not
            ' only the orders measured in that certificate. If no Certificato row has that ID, the
            ' subquery gives null and no rows come back.
            oleCmd = cmdGeneraCommand("SELECT Ordine.*, Item.IDItem, Item.Descrizione AS DescrizioneItem, Subitem1.Descrizione AS DescrizioneSubitem1, Subitem2.Descrizione AS DescrizioneSubitem2, (SELECT SUM(AvanzamentoOrdine.Valore) FROM AvanzamentoOrdine WHERE AvanzamentoOrdine.IDOrdine = Ordine.IDOrdine) AS Distribuito, (SELECT TOP 1 Misurato.SalAttuale FROM Misurato INNER JOIN Certificato On Certificato.IDCertificato = Misurato.IDCertificato WHERE Misurato.IDOrdine = Ordine.IDOrdine ORDER BY Certificato.Codice DESC) AS SAL, (SELECT TOP 1 Misurato.RitAccAttuale FROM Misurato INNER JOIN Certificato On Certificato.IDCertificato = Misurato.IDCertificato WHERE Misurato.IDOrdine = Ordine.IDOrdine ORDER BY Certificato.Codice DESC) AS Acconto FROM ((Ordine INNER JOIN Subitem1 ON Ordine.IDSubitem1 = Subitem1.IDSubitem1) LEFT JOIN Subitem2 ON Ordine.IDSubitem2 = Subitem2.IDSubitem2) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Ordine.IDMacroOrdine = (SELECT TOP 1 Certificato.IDMacroOrdine FROM Certificato WHERE Certificato.IDCertificato = @IDCertificato)", CommandType.Text)
            oleCmd.Parameters.AddWithValue("@IDCertificato", CType(F_Parameter, OrdineLoadByIDCertificatoTableParameter).intIDCertificato)
        End If
        If (F_Parameter.GetType Is GetType(OrdineLoadByFornitoreAndIDProgettoTableParameter)) Then
            oleCmd = cmdGeneraCommand("SELECT Ordine.*, Item.IDItem, Item.Descrizione AS DescrizioneItem, Subitem1.Descrizione AS DescrizioneSubitem1, Subitem2.Descrizione AS DescrizioneSubitem2, (SELECT SUM(AvanzamentoOrdine.Valore) FROM AvanzamentoOrdine WHERE AvanzamentoOrdine.IDOrdine = Ordine.IDOrdine) AS Distribuito, (SELECT TOP 1 Misurato.SalAttuale FROM Misurato INNER JOIN Certificato On Certificato.IDCertificato = Misurato.IDCertificato WHERE Misurato.IDOrdine = Ordine.IDOrdine ORDER BY Certificato.Codice DESC) AS SAL, (SELECT TOP 1 Misurato.RitAccAttuale FROM Misurato INNER JOIN Certificato On Certificato.IDCertificato = Misurato.IDCertificato WHERE Misurato.IDOrdine = Ordine.IDOrdine ORDER BY Certificato.Codice DESC) AS Acconto FROM ((Ordine INNER JOIN Subitem1 ON Ordine.IDSubitem1 = Subitem1.IDSubitem1) LEFT JOIN Subitem2 ON Ordine.IDSubitem2 = Subitem2.IDSubitem2) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Ordine.IDMacroOrdine IN (SELECT MacroOrdine.IDMacroOrdine FROM MacroOrdine WHERE MacroOrdine.Fornitore = @Fornitore AND MacroOrdine.IDProgetto = @IDProgetto)", CommandType.Text)
            ' @Fornitore comes before @IDProgetto in the text, so it must be added first. Swapping
            ' these two calls would bind the supplier value to the project filter.
            oleCmd.Parameters.AddWithValue("@Fornitore", CType(F_Parameter, OrdineLoadByFornitoreAndIDProgettoTableParameter).strFornitore)
            oleCmd.Parameters.AddWithValue("@IDProgetto", CType(F_Parameter, OrdineLoadByFornitoreAndIDProgettoTableParameter).intIDProgetto)
        End If

        ' Holds the command built by the one matching branch, or Nothing.
        Return oleCmd
    End Function

    ''' <summary>
    ''' Funzione richiamata per ottenere il comando SQL di cancellazione dei dati nella tabella. Deve essere implementata dalla classe figlia
    ''' </summary>
    ''' <returns>Ritorna il comando SQL che cancella i dati dalla tabella in base ai parametri impostati</returns>
    Protected Overrides Function GetDeleteCommand() As OleDb.OleDbCommand
        ' No delete command is built for Ordine, so Nothing is returned whatever F_Parameter
        ' holds.
        Dim oleCmd As OleDb.OleDbCommand = Nothing

        Return oleCmd
    End Function

    ''' <summary>
    ''' Funzione richiamata per ottenere il comando SQL di modifica dei dati nella tabella. Deve essere implementata dalla classe figlia
    ''' </summary>
    ''' <returns>Ritorna il comando SQL che modifica i dati dalla tabella in base ai parametri impostati</returns>
    Protected Overrides Function GetUpdateCommand() As OleDb.OleDbCommand
        ' As with delete, no update command is produced here.
        Dim oleCmd As OleDb.OleDbCommand = Nothing

        Return oleCmd
    End Function

    ''' <summary>
    ''' Funzione richiamata per ottenere il comando SQL di inserimento dei dati nella tabella. Deve essere implementata dalla classe figlia
    ''' </summary>
    ''' <returns>Ritorna il comando SQL che inserisci i dati nella tabella in base ai parametri impostati</returns>
    Protected Overrides Function GetInsertCommand() As OleDb.OleDbCommand
        ' No insert command is produced either. The only command text this class supplies is for
        ' selection.
        Dim oleCmd As OleDb.OleDbCommand = Nothing


        Return oleCmd
    End Function

    Protected Overrides Sub Init()
        ' This text has no joins or computed columns, so it covers only the physical Ordine
        ' columns, unlike the select variants that add DescrizioneItem, Distribuito, SAL and
        ' Acconto.
        Me.F_SqlGeneratingUpdateCommand = "SELECT * FROM Ordine"
    End Sub

#End Region

End Class
