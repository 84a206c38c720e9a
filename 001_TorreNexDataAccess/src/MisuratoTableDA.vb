' Builds the OleDb SELECT commands that load Misurato rows, choosing the SQL from the exact
' runtime type of F_Parameter. Most variants join each row through its Ordine to Subitem1, an
' optional Subitem2 and the Item. This adds the order's three amounts and the three descriptions,
' so each row arrives with its context. Filters follow Misurato's own keys, a certificate, a date
' threshold on the certificate, a MacroOrdine reached through Certificato, or a project reached
' through two paths. Init sets F_SqlGeneratingUpdateCommand to a plain table SELECT.
Imports TorreNex.Parameters
Imports Framework.DataAccess
Imports System.Data.OleDb

''' <summary>
''' Classe Misurato
''' </summary>
Public Class MisuratoTableDA
    Inherits TableDataAccess

    ''' <summary>
    ''' Costruttore della classe
    ''' </summary>
    ''' <param name="dpdtMisurato">Parametro che incapsula il datatable di Misurato</param>
    Public Sub New(ByVal dpdtMisurato As MisuratoTableBaseParameter)
        ' Passes the parameter to the base constructor; its concrete subclass later picks the
        ' query in GetSelectCommand.
        MyBase.New(dpdtMisurato)
    End Sub

    ''' <summary>
    ''' Funzione di generazione della SelectCommand
    ''' </summary>
    ''' <returns>Il comando che effettua una Select su database del datatable di Misurato</returns>
    Protected Overrides Function GetSelectCommand() As OleDbCommand
        Dim cmdSelect As OleDbCommand = Nothing
        ' Without a parameter no query can be chosen, so no command is built.
        If F_Parameter Is Nothing Then
            Return Nothing
        End If

        ' Access SQL needs each extra join wrapped in parentheses, which gives the nested form.
        ' The joins to Ordine, Subitem1 and Item are INNER, so a Misurato row drops out if any
        ' link is missing. Subitem2 is a LEFT JOIN, so orders without one still appear, with
        ' DescrizioneSubitem2 NULL.
        If F_Parameter.GetType Is GetType(MisuratoLoadTableParameter) Then cmdSelect = cmdGeneraCommand("SELECT Misurato.*, Ordine.ValoreOrdine, Ordine.ValoreVariante, Ordine.ValoreScorporo, Item.Descrizione AS DescrizioneItem, Subitem1.Descrizione AS DescrizioneSubitem1, Subitem2.Descrizione AS DescrizioneSubitem2 FROM (((Misurato INNER JOIN Ordine ON Misurato.IDOrdine = Ordine.IDOrdine) " & _
                                                                                               " INNER JOIN Subitem1 ON Ordine.IDSubitem1 = Subitem1.IDSubitem1) LEFT JOIN Subitem2 ON Ordine.IDSubitem2 = Subitem2.IDSubitem2) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem" & vbNewLine, CommandType.Text)
        If F_Parameter.GetType Is GetType(MisuratoLoadByIdMisuratoTableParameter) Then
            ' Same joined projection, filtered to a single Misurato key.
            cmdSelect = cmdGeneraCommand("SELECT Misurato.*, Ordine.ValoreOrdine, Ordine.ValoreVariante, Ordine.ValoreScorporo, Item.Descrizione AS DescrizioneItem, Subitem1.Descrizione AS DescrizioneSubitem1, Subitem2.Descrizione AS DescrizioneSubitem2 FROM (((Misurato INNER JOIN Ordine ON Misurato.IDOrdine = Ordine.IDOrdine) " & _
                                          " INNER JOIN Subitem1 ON Ordine.IDSubitem1 = Subitem1.IDSubitem1) LEFT JOIN Subitem2 ON Ordine.IDSubitem2 = Subitem2.IDSubitem2) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Misurato.IDMisurato = @IDMisurato", CommandType.Text)
            cmdSelect.Parameters.AddWithValue("@IDMisurato", DirectCast(F_Parameter, MisuratoLoadByIdMisuratoTableParameter).intIDMisurato)
        End If
        If F_Parameter.GetType Is GetType(MisuratoLoadByIDOrdineTableParameter) Then
            ' Same joined projection, returning every measurement recorded against one order.
            cmdSelect = cmdGeneraCommand("SELECT Misurato.*, Ordine.ValoreOrdine, Ordine.ValoreVariante, Ordine.ValoreScorporo, Item.Descrizione AS DescrizioneItem, Subitem1.Descrizione AS DescrizioneSubitem1, Subitem2.Descrizione AS DescrizioneSubitem2 FROM (((Misurato INNER JOIN Ordine ON Misurato.IDOrdine = Ordine.IDOrdine) " & _
                                          " INNER JOIN Subitem1 ON Ordine.IDSubitem1 = Subitem1.IDSubitem1) LEFT JOIN Subitem2 ON Ordine.IDSubitem2 = Subitem2.IDSubitem2) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Misurato.IDOrdine = @IDOrdine", CommandType.Text)
            cmdSelect.Parameters.AddWithValue("@IDOrdine", DirectCast(F_Parameter, MisuratoLoadByIDOrdineTableParameter).intIDOrdine)
        End If
        If F_Parameter.GetType Is GetType(MisuratoLoadByIDCertificatoTableParameter) Then
            ' Same joined projection, returning the measurements attached to one certificate.
            cmdSelect = cmdGeneraCommand("SELECT Misurato.*, Ordine.ValoreOrdine, Ordine.ValoreVariante, Ordine.ValoreScorporo, Item.Descrizione AS DescrizioneItem, Subitem1.Descrizione AS DescrizioneSubitem1, Subitem2.Descrizione AS DescrizioneSubitem2 FROM (((Misurato INNER JOIN Ordine ON Misurato.IDOrdine = Ordine.IDOrdine) " & _
                                          " INNER JOIN Subitem1 ON Ordine.IDSubitem1 = Subitem1.IDSubitem1) LEFT JOIN Subitem2 ON Ordine.IDSubitem2 = Subitem2.IDSubitem2) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Misurato.IDCertificato = @IDCertificato", CommandType.Text)
            cmdSelect.Parameters.AddWithValue("@IDCertificato", DirectCast(F_Parameter, MisuratoLoadByIDCertificatoTableParameter).intIDCertificato)
        End If
        If F_Parameter.GetType Is GetType(MisuratoLoadByIDMacroOrdineTableParameter) Then
            ' Reaches the MacroOrdine through Certificato: every measurement whose certificate
            ' belongs to it is included. A Misurato row with no IDCertificato cannot match the IN
            ' list.
            cmdSelect = cmdGeneraCommand("SELECT Misurato.*, Ordine.ValoreOrdine, Ordine.ValoreVariante, Ordine.ValoreScorporo, Item.Descrizione AS DescrizioneItem, Subitem1.Descrizione AS DescrizioneSubitem1, Subitem2.Descrizione AS DescrizioneSubitem2 FROM (((Misurato INNER JOIN Ordine ON Misurato.IDOrdine = Ordine.IDOrdine) " & _
                                          " INNER JOIN Subitem1 ON Ordine.IDSubitem1 = Subitem1.IDSubitem1) LEFT JOIN Subitem2 ON Ordine.IDSubitem2 = Subitem2.IDSubitem2) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem WHERE Misurato.IDCertificato IN (SELECT Certificato.IDCertificato FROM Certificato WHERE Certificato.IDMacroOrdine = @IDMacroOrdine)" & vbNewLine, CommandType.Text)
            cmdSelect.Parameters.AddWithValue("@IDMacroOrdine", DirectCast(F_Parameter, MisuratoLoadByIDMacroOrdineTableParameter).intIDMacroOrdine)
        End If
        If F_Parameter.GetType Is GetType(MisuratoLoadByIDOrdineDopoDataTableParameter) Then
            ' A fifth INNER JOIN brings in Certificato so its Data can be tested. The test is
            ' inclusive: a certificate dated exactly @Data is kept. A measurement with no
            ' certificate is dropped by the inner join.
            cmdSelect = cmdGeneraCommand("SELECT Misurato.*, Ordine.ValoreOrdine, Ordine.ValoreVariante, Ordine.ValoreScorporo, Item.Descrizione AS DescrizioneItem, Subitem1.Descrizione AS DescrizioneSubitem1, Subitem2.Descrizione AS DescrizioneSubitem2 FROM ((((Misurato INNER JOIN Ordine ON Misurato.IDOrdine = Ordine.IDOrdine) " & _
                                          " INNER JOIN Subitem1 ON Ordine.IDSubitem1 = Subitem1.IDSubitem1) LEFT JOIN Subitem2 ON Ordine.IDSubitem2 = Subitem2.IDSubitem2) INNER JOIN Item ON Subitem1.IDItem = Item.IDItem) INNER JOIN Certificato ON Misurato.IDCertificato = Certificato.IDCertificato WHERE Misurato.IDOrdine = @IDOrdine AND Certificato.Data >= @Data", CommandType.Text)
            cmdSelect.Parameters.AddWithValue("@IDOrdine", DirectCast(F_Parameter, MisuratoLoadByIDOrdineDopoDataTableParameter).intIDOrdine)
            ' Bound second because OleDb matches parameters by position, and @Data follows
            ' @IDOrdine in the SQL text.
            cmdSelect.Parameters.AddWithValue("@Data", DirectCast(F_Parameter, MisuratoLoadByIDOrdineDopoDataTableParameter).dttmData)
        End If
        If F_Parameter.GetType Is GetType(MisuratoLoadByIDProgettoTableParameter) Then
            ' Returns only Misurato's own columns, with no joined amounts or descriptions. A row
            ' is included if its order, or its certificate, belongs to a MacroOrdine of the
            ' project, so either link alone is enough.
            cmdSelect = cmdGeneraCommand("SELECT Misurato.* FROM Misurato WHERE Misurato.IDOrdine IN (SELECT Ordine.IDOrdine FROM Ordine INNER JOIN MacroOrdine ON Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine WHERE MacroOrdine.IDProgetto = @IDProgetto) OR Misurato.IDCertificato IN (SELECT Certificato.IDCertificato FROM Certificato INNER JOIN MacroOrdine ON Certificato.IDMacroOrdine = MacroOrdine.IDMacroOrdine WHERE MacroOrdine.IDProgetto = @IDProgetto)", CommandType.Text)
            cmdSelect.Parameters.AddWithValue("@IDProgetto", DirectCast(F_Parameter, MisuratoLoadByIDProgettoTableParameter).intIDProgetto)
        End If

        ' Nothing is returned here when no branch matched the parameter's exact type.
        Return cmdSelect
    End Function

    ''' <summary>
    ''' Funzione di generazione della DeleteCommand
    ''' </summary>
    ''' <returns>Il comando che effettua un Delete su database del datatable di Misurato</returns>
    Protected Overrides Function GetDeleteCommand() As OleDbCommand
        Dim cmdDelete As OleDbCommand = Nothing

        Return cmdDelete
    End Function

    ''' <summary>
    ''' Funzione di generazione della UpdateCommand
    ''' </summary>
    ''' <returns>Il comando che effettua un Update su database del datatable di Misurato</returns>
    Protected Overrides Function GetUpdateCommand() As OleDbCommand
        Dim cmdUpdate As OleDbCommand = Nothing

        Return cmdUpdate
    End Function

    ''' <summary>
    ''' Funzione di generazione della InsertCommand
    ''' </summary>
    ''' <returns>Il comando che effettua un Insert su database del datatable di Misurato</returns>
    Protected Overrides Function GetInsertCommand() As OleDbCommand
        Dim cmdInsert As OleDbCommand = Nothing

        Return cmdInsert
    End Function

    Protected Overrides Sub Init()
        ' Holds a SELECT of Misurato's own columns, without the joined Ordine amounts and
        ' descriptions that the load queries add.
        F_SqlGeneratingUpdateCommand = "SELECT * FROM Misurato"
    End Sub
End Class
