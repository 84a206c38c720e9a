' Builds the OleDb SELECT commands that load MacroOrdine rows, choosing the SQL from the exact
' runtime type of the parameter object in F_Parameter. Each branch binds the values that parameter
' carries, and most add per-row totals that correlated subqueries compute over the Ordine rows
' sharing the same IDMacroOrdine. The rows can be filtered by IDMacroOrdine, by IDProgetto, by a
' Certificato's IDMacroOrdine, or by Fornitore together with IDProgetto. Init sets
' F_SqlGeneratingUpdateCommand to a SELECT of the table's own columns only.
Imports TorreNex.Parameters
Imports Framework.DataAccess
Imports System.Data.OleDb

''' <summary>
''' Classe MacroOrdine
''' </summary>
Public Class MacroOrdineTableDA
    Inherits TableDataAccess

    ''' <summary>
    ''' Costruttore della classe
    ''' </summary>
    ''' <param name="dpdtMacroOrdine">Parametro che incapsula il datatable di MacroOrdine</param>
    Public Sub New(ByVal dpdtMacroOrdine As MacroOrdineTableBaseParameter)
        ' Passes the parameter to the base constructor; GetSelectCommand later branches on the
        ' exact type of F_Parameter, so the concrete subclass passed here decides which query
        ' runs.
        MyBase.New(dpdtMacroOrdine)
    End Sub

    ''' <summary>
    ''' Funzione di generazione della SelectCommand
    ''' </summary>
    ''' <returns>Il comando che effettua una Select su database del datatable di MacroOrdine</returns>
    Protected Overrides Function GetSelectCommand() As OleDbCommand
        Dim cmdSelect As OleDbCommand = Nothing
        ' With no parameter object there is nothing to branch on, so no command is built and the
        ' caller receives Nothing.
        If F_Parameter Is Nothing Then
            Return Nothing
        End If
        ' Each test compares exact types with Is, so a subclass of one of these parameter types
        ' matches none of them. The tested types are all different, so at most one branch assigns
        ' cmdSelect. Any other type leaves it Nothing.
        If F_Parameter.GetType Is GetType(MacroOrdineLoadTableParameter) Then
            ' Each Ordine row adds ValoreOrdine plus ValoreVariante minus ValoreScorporo, and IIF
            ' turns a NULL amount into 0 so one empty field does not void the row. For example,
            ' 1000, NULL and 200 give 1000 + 0 - 200 = 800. A MacroOrdine with no Ordine rows gets
            ' NULL totals, because SUM over no rows yields NULL. The other three columns sum each
            ' amount on its own.
            cmdSelect = cmdGeneraCommand("SELECT MacroOrdine.*," & _
                                         " (SELECT SUM(IIF(Ordine.ValoreOrdine IS NULL,0,Ordine.ValoreOrdine)" & _
                                         " + IIF(Ordine.ValoreVariante IS NULL,0,Ordine.ValoreVariante)" & _
                                         " - IIF(Ordine.ValoreScorporo IS NULL,0,Ordine.ValoreScorporo))" & _
                                         " FROM Ordine WHERE Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine) AS Totale, " & _
                                         " (SELECT SUM(IIF(Ordine.ValoreOrdine IS NULL,0,Ordine.ValoreOrdine))" & _
                                         " FROM Ordine WHERE Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine) AS TotaleOrdinato," & _
                                         " (SELECT SUM(IIF(Ordine.ValoreVariante IS NULL,0,Ordine.ValoreVariante))" & _
                                         " FROM Ordine WHERE Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine) AS TotaleVarianti," & _
                                         " (SELECT SUM(IIF(Ordine.ValoreScorporo IS NULL,0,Ordine.ValoreScorporo))" & _
                                         " FROM Ordine WHERE Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine) AS TotaleScorpori" & _
                                         " FROM MacroOrdine", CommandType.Text)
        End If
        ' This lookup by key returns only the combined Totale column. TotaleOrdinato,
        ' TotaleVarianti and TotaleScorpori are absent from its rows.
        If F_Parameter.GetType Is GetType(MacroOrdineLoadByIdMacroOrdineTableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT MacroOrdine.*," & _
                                         " (SELECT SUM(IIF(Ordine.ValoreOrdine IS NULL,0,Ordine.ValoreOrdine)" & _
                                         " + IIF(Ordine.ValoreVariante IS NULL,0,Ordine.ValoreVariante)" & _
                                         " - IIF(Ordine.ValoreScorporo IS NULL,0,Ordine.ValoreScorporo))" & _
                                         " FROM Ordine WHERE Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine) AS Totale" & _
                                         " FROM MacroOrdine WHERE MacroOrdine.IDMacroOrdine = @IDMacroOrdine", CommandType.Text)
            ' The id is read from the parameter after a DirectCast, which cannot fail here because
            ' the branch test already matched this exact type.
            cmdSelect.Parameters.AddWithValue("@IDMacroOrdine", DirectCast(F_Parameter, MacroOrdineLoadByIdMacroOrdineTableParameter).intIDMacroOrdine)
        End If
        If F_Parameter.GetType Is GetType(MacroOrdineLoadByIDProgettoTableParameter) Then
            ' Same four total columns as the unfiltered load, restricted to MacroOrdine rows whose
            ' IDProgetto equals the bound value.
            cmdSelect = cmdGeneraCommand("SELECT MacroOrdine.*," & _
                                         " (SELECT SUM(IIF(Ordine.ValoreOrdine IS NULL,0,Ordine.ValoreOrdine)" & _
                                         " + IIF(Ordine.ValoreVariante IS NULL,0,Ordine.ValoreVariante)" & _
                                         " - IIF(Ordine.ValoreScorporo IS NULL,0,Ordine.ValoreScorporo))" & _
                                         " FROM Ordine WHERE Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine) AS Totale, " & _
                                         " (SELECT SUM(IIF(Ordine.ValoreOrdine IS NULL,0,Ordine.ValoreOrdine))" & _
                                         " FROM Ordine WHERE Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine) AS TotaleOrdinato," & _
                                         " (SELECT SUM(IIF(Ordine.ValoreVariante IS NULL,0,Ordine.ValoreVariante))" & _
                                         " FROM Ordine WHERE Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine) AS TotaleVarianti," & _
                                         " (SELECT SUM(IIF(Ordine.ValoreScorporo IS NULL,0,Ordine.ValoreScorporo))" & _
                                         " FROM Ordine WHERE Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine) AS TotaleScorpori" & _
                                         " FROM MacroOrdine WHERE MacroOrdine.IDProgetto = @IDProgetto", CommandType.Text)
            cmdSelect.Parameters.AddWithValue("@IDProgetto", DirectCast(F_Parameter, MacroOrdineLoadByIDProgettoTableParameter).intIDProgetto)
        End If
        If F_Parameter.GetType Is GetType(MacroOrdineLoadByIDCertificatoTableParameter) Then
            ' The certificate is resolved to its IDMacroOrdine by a scalar subquery, and TOP 1
            ' keeps it to one value. If no Certificato has that id, the subquery gives NULL, the
            ' equality is never true, and the result is empty.
            cmdSelect = cmdGeneraCommand("SELECT MacroOrdine.*," & _
                                         " (SELECT SUM(IIF(Ordine.ValoreOrdine IS NULL,0,Ordine.ValoreOrdine)" & _
                                         " + IIF(Ordine.ValoreVariante IS NULL,0,Ordine.ValoreVariante)" & _
                                         " - IIF(Ordine.ValoreScorporo IS NULL,0,Ordine.ValoreScorporo))" & _
                                         " FROM Ordine WHERE Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine) AS Totale, " & _
                                         " (SELECT SUM(IIF(Ordine.ValoreOrdine IS NULL,0,Ordine.ValoreOrdine))" & _
                                         " FROM Ordine WHERE Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine) AS TotaleOrdinato," & _
                                         " (SELECT SUM(IIF(Ordine.ValoreVariante IS NULL,0,Ordine.ValoreVariante))" & _
                                         " FROM Ordine WHERE Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine) AS TotaleVarianti," & _
                                         " (SELECT SUM(IIF(Ordine.ValoreScorporo IS NULL,0,Ordine.ValoreScorporo))" & _
                                         " FROM Ordine WHERE Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine) AS TotaleScorpori" & _
                                         " FROM MacroOrdine WHERE MacroOrdine.IDMacroOrdine = (SELECT TOP 1 Certificato.IDMacroOrdine FROM Certificato WHERE Certificato.IDCertificato = @IDCertificato)", CommandType.Text)
            cmdSelect.Parameters.AddWithValue("@IDCertificato", DirectCast(F_Parameter, MacroOrdineLoadByIDCertificatoTableParameter).intIDCertificato)
        End If
        If F_Parameter.GetType Is GetType(MacroOrdineLoadByFornitoreAndIDProgettoTableParameter) Then
            ' Both filters must hold, so a MacroOrdine row is returned only when Fornitore and
            ' IDProgetto both match.
            cmdSelect = cmdGeneraCommand("SELECT MacroOrdine.*," & _
                                         " (SELECT SUM(IIF(Ordine.ValoreOrdine IS NULL,0,Ordine.ValoreOrdine)" & _
                                         " + IIF(Ordine.ValoreVariante IS NULL,0,Ordine.ValoreVariante)" & _
                                         " - IIF(Ordine.ValoreScorporo IS NULL,0,Ordine.ValoreScorporo))" & _
                                         " FROM Ordine WHERE Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine) AS Totale, " & _
                                         " (SELECT SUM(IIF(Ordine.ValoreOrdine IS NULL,0,Ordine.ValoreOrdine))" & _
                                         " FROM Ordine WHERE Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine) AS TotaleOrdinato," & _
                                         " (SELECT SUM(IIF(Ordine.ValoreVariante IS NULL,0,Ordine.ValoreVariante))" & _
                                         " FROM Ordine WHERE Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine) AS TotaleVarianti," & _
                                         " (SELECT SUM(IIF(Ordine.ValoreScorporo IS NULL,0,Ordine.ValoreScorporo))" & _
                                         " FROM Ordine WHERE Ordine.IDMacroOrdine = MacroOrdine.IDMacroOrdine) AS TotaleScorpori" & _
                                         " FROM MacroOrdine WHERE MacroOrdine.Fornitore = @Fornitore" & _
                                         " AND MacroOrdine.IDProgetto = @IDProgetto", CommandType.Text)
            ' OleDb binds parameters by position, not by name, so these two AddWithValue calls
            ' must stay in the same order as @Fornitore and @IDProgetto appear in the SQL text.
            cmdSelect.Parameters.AddWithValue("@Fornitore", DirectCast(F_Parameter, MacroOrdineLoadByFornitoreAndIDProgettoTableParameter).strFornitore)
            cmdSelect.Parameters.AddWithValue("@IDProgetto", DirectCast(F_Parameter, MacroOrdineLoadByFornitoreAndIDProgettoTableParameter).intIDProgetto)
        End If

        ' Nothing is returned here when the parameter type matched no branch.
        Return cmdSelect
    End Function

    ''' <summary>
    ''' Funzione di generazione della DeleteCommand
    ''' </summary>
    ''' <returns>Il comando che effettua un Delete su database del datatable di MacroOrdine</returns>
    Protected Overrides Function GetDeleteCommand() As OleDbCommand
        Dim cmdDelete As OleDbCommand = Nothing

        Return cmdDelete
    End Function

    ''' <summary>
    ''' Funzione di generazione della UpdateCommand
    ''' </summary>
    ''' <returns>Il comando che effettua un Update su database del datatable di MacroOrdine</returns>
    Protected Overrides Function GetUpdateCommand() As OleDbCommand
        Dim cmdUpdate As OleDbCommand = Nothing

        Return cmdUpdate
    End Function

    ''' <summary>
    ''' Funzione di generazione della InsertCommand
    ''' </summary>
    ''' <returns>Il comando che effettua un Insert su database del datatable di MacroOrdine</returns>
    Protected Overrides Function GetInsertCommand() As OleDbCommand
        Dim cmdInsert As OleDbCommand = Nothing

        Return cmdInsert
    End Function

    Protected Overrides Sub Init()
        ' Holds a SELECT of MacroOrdine's own columns. Unlike the load queries, it has none of the
        ' computed total columns.
        F_SqlGeneratingUpdateCommand = "SELECT * FROM MacroOrdine"
    End Sub
End Class
