' Builds the OleDb SELECT command for payment certificates, joined to their MacroOrdine for
' supplier and order details and enriched with totals summed from the Misurato rows of each
' certificate. The exact runtime type of F_Parameter selects the filter: all certificates, one
' certificate, a macro-order, a project, or the earlier certificates of the same macro-order as a
' given certificate. Every variant returns the same computed column list sorted by IDCertificato,
' so callers can read the results the same way whichever filter was used. The delete, update and
' insert hooks return Nothing, and Init sets a whole-table SELECT in F_SqlGeneratingUpdateCommand.
Imports Framework.DataAccess
Imports System.Data.OleDb
Imports TorreNex.Parameters

Public Class CertificatoTableDA
    Inherits TableDataAccess

    Public Sub New(ByVal dpdtCertificato As CertificatoTableBaseParameter)
        MyBase.New(dpdtCertificato)
    End Sub

    ''' <summary>
    ''' Only an exact type match builds a command; parameters of other types, and subclasses of the
    ''' listed ones, return Nothing.
    ''' </summary>
    Protected Overrides Function GetSelectCommand() As OleDbCommand
        ' ******************************************************
        ' Restituisce il comando da utilizzare per una SELECT
        ' ******************************************************
        Dim cmdSelect As OleDbCommand = Nothing
        ' Without a parameter object no query can be chosen, so Nothing is returned.
        If F_Parameter Is Nothing Then Return Nothing

        'SELECT
        If F_Parameter.GetType Is GetType(CertificatoLoadTableParameter) Then
            ' strChiuso and strSvincoloGaranzia turn the two flags into 'Sì' or 'No' text.
            ' TotaleAttuale is the sum over Misurato of SALAttuale minus RitGaranzia minus
            ' RitAccAttuale, less PenaleAttuale; TotaleCertificato also subtracts TotalePrecedente
            ' and Detrazioni. Example: rows (100,5,10) and (50,2,3) sum to 85+45=130, so with a
            ' penalty of 20 the TotaleAttuale is 110, and with 60 previous and 10 deductions the
            ' TotaleCertificato is 40, while SAL is 150. A certificate without Misurato rows gets
            ' Null sums and therefore Null totals.
            cmdSelect = cmdGeneraCommand("SELECT Certificato.*, MacroOrdine.Fornitore, MacroOrdine.NumeroOrdine, MacroOrdine.DataOrdine, IIf(Certificato.Chiuso,'Sì','No') AS strChiuso, IIf(Certificato.SvincoloGaranzia,'Sì','No') AS strSvincoloGaranzia, ((SELECT SUM(Misurato.SALAttuale - Misurato.RitGaranzia - Misurato.RitAccAttuale) FROM Misurato WHERE Misurato.IDCertificato = Certificato.IDCertificato) - Certificato.PenaleAttuale) AS TotaleAttuale, ((SELECT SUM(Misurato.SALAttuale - Misurato.RitGaranzia - Misurato.RitAccAttuale) FROM Misurato WHERE Misurato.IDCertificato = Certificato.IDCertificato) - Certificato.PenaleAttuale - Certificato.TotalePrecedente - Certificato.Detrazioni) AS TotaleCertificato, (SELECT SUM(Misurato.SALAttuale) FROM Misurato WHERE Misurato.IDCertificato = Certificato.IDCertificato) AS SAL, (SELECT SUM(Misurato.Deprezzamento) FROM Misurato WHERE Misurato.IDCertificato = Certificato.IDCertificato) AS Deprezzamenti FROM Certificato INNER JOIN MacroOrdine ON Certificato.IDMacroOrdine = MacroOrdine.IDMacroOrdine ORDER BY Certificato.IDCertificato", CommandType.Text)
        End If

        If F_Parameter.GetType Is GetType(CertificatoLoadByIdCertificatoTableParameter) Then
            ' Same column list as the full load, restricted to one certificate; the INNER JOIN
            ' drops a certificate whose IDMacroOrdine has no MacroOrdine row, giving an empty
            ' result.
            cmdSelect = cmdGeneraCommand("SELECT Certificato.*, MacroOrdine.Fornitore, MacroOrdine.NumeroOrdine, MacroOrdine.DataOrdine, IIf(Certificato.Chiuso,'Sì','No') AS strChiuso, IIf(Certificato.SvincoloGaranzia,'Sì','No') AS strSvincoloGaranzia, ((SELECT SUM(Misurato.SALAttuale - Misurato.RitGaranzia - Misurato.RitAccAttuale) FROM Misurato WHERE Misurato.IDCertificato = Certificato.IDCertificato) - Certificato.PenaleAttuale) AS TotaleAttuale, ((SELECT SUM(Misurato.SALAttuale - Misurato.RitGaranzia - Misurato.RitAccAttuale) FROM Misurato WHERE Misurato.IDCertificato = Certificato.IDCertificato) - Certificato.PenaleAttuale - Certificato.TotalePrecedente - Certificato.Detrazioni) AS TotaleCertificato, (SELECT SUM(Misurato.SALAttuale) FROM Misurato WHERE Misurato.IDCertificato = Certificato.IDCertificato) AS SAL, (SELECT SUM(Misurato.Deprezzamento) FROM Misurato WHERE Misurato.IDCertificato = Certificato.IDCertificato) AS Deprezzamenti FROM Certificato INNER JOIN MacroOrdine ON Certificato.IDMacroOrdine = MacroOrdine.IDMacroOrdine WHERE Certificato.IDCertificato = @IDCertificato ORDER BY Certificato.IDCertificato", CommandType.Text)
            ' Creo i parametri
            cmdSelect.Parameters.AddWithValue("@IDCertificato", CType(F_Parameter, CertificatoLoadByIdCertificatoTableParameter).intIDCertificato)
        End If

        If F_Parameter.GetType Is GetType(CertificatoLoadByIDMacroOrdineTableParameter) Then
            ' Filters on the certificate's own IDMacroOrdine, so the joined MacroOrdine columns
            ' are the same for every row returned.
            cmdSelect = cmdGeneraCommand("SELECT Certificato.*, MacroOrdine.Fornitore, MacroOrdine.NumeroOrdine, MacroOrdine.DataOrdine, IIf(Certificato.Chiuso,'Sì','No') AS strChiuso, IIf(Certificato.SvincoloGaranzia,'Sì','No') AS strSvincoloGaranzia, ((SELECT SUM(Misurato.SALAttuale - Misurato.RitGaranzia - Misurato.RitAccAttuale) FROM Misurato WHERE Misurato.IDCertificato = Certificato.IDCertificato) - Certificato.PenaleAttuale) AS TotaleAttuale, ((SELECT SUM(Misurato.SALAttuale - Misurato.RitGaranzia - Misurato.RitAccAttuale) FROM Misurato WHERE Misurato.IDCertificato = Certificato.IDCertificato) - Certificato.PenaleAttuale - Certificato.TotalePrecedente - Certificato.Detrazioni) AS TotaleCertificato, (SELECT SUM(Misurato.SALAttuale) FROM Misurato WHERE Misurato.IDCertificato = Certificato.IDCertificato) AS SAL, (SELECT SUM(Misurato.Deprezzamento) FROM Misurato WHERE Misurato.IDCertificato = Certificato.IDCertificato) AS Deprezzamenti FROM Certificato INNER JOIN MacroOrdine ON Certificato.IDMacroOrdine = MacroOrdine.IDMacroOrdine WHERE Certificato.IDMacroOrdine = @IDMacroOrdine ORDER BY Certificato.IDCertificato", CommandType.Text)
            ' Creo i parametri
            cmdSelect.Parameters.AddWithValue("@IDMacroOrdine", CType(F_Parameter, CertificatoLoadByIDMacroOrdineTableParameter).intIDMacroOrdine)
        End If

        If F_Parameter.GetType Is GetType(CertificatoLoadByIDProgettoTableParameter) Then
            ' The project filter applies to the joined MacroOrdine, so a certificate belongs to
            ' the projects of its macro-order.
            cmdSelect = cmdGeneraCommand("SELECT Certificato.*, MacroOrdine.Fornitore, MacroOrdine.NumeroOrdine, MacroOrdine.DataOrdine, IIf(Certificato.Chiuso,'Sì','No') AS strChiuso, IIf(Certificato.SvincoloGaranzia,'Sì','No') AS strSvincoloGaranzia, ((SELECT SUM(Misurato.SALAttuale - Misurato.RitGaranzia - Misurato.RitAccAttuale) FROM Misurato WHERE Misurato.IDCertificato = Certificato.IDCertificato) - Certificato.PenaleAttuale) AS TotaleAttuale, ((SELECT SUM(Misurato.SALAttuale - Misurato.RitGaranzia - Misurato.RitAccAttuale) FROM Misurato WHERE Misurato.IDCertificato = Certificato.IDCertificato) - Certificato.PenaleAttuale - Certificato.TotalePrecedente - Certificato.Detrazioni) AS TotaleCertificato, (SELECT SUM(Misurato.SALAttuale) FROM Misurato WHERE Misurato.IDCertificato = Certificato.IDCertificato) AS SAL, (SELECT SUM(Misurato.Deprezzamento) FROM Misurato WHERE Misurato.IDCertificato = Certificato.IDCertificato) AS Deprezzamenti FROM Certificato INNER JOIN MacroOrdine ON Certificato.IDMacroOrdine = MacroOrdine.IDMacroOrdine WHERE MacroOrdine.IDProgetto = @IDProgetto ORDER BY Certificato.IDCertificato", CommandType.Text)
            ' Creo i parametri
            cmdSelect.Parameters.AddWithValue("@IDProgetto", CType(F_Parameter, CertificatoLoadByIDProgettoTableParameter).intIDProgetto)
        End If

        If F_Parameter.GetType Is GetType(CertificatoLoadPrecedentiByIDCertificatoTableParameter) Then
            ' Returns certificates of the same macro-order with a lower ID than the given one.
            ' Example: macro-order 12 holds certificates 3, 7 and 9; passing 9 returns 3 and 7,
            ' while passing 3 returns nothing. If the given ID does not exist, the subquery yields
            ' no value and no row matches. The query text refers to @IDCertificato twice, and a
            ' single value is added.
            cmdSelect = cmdGeneraCommand("SELECT Certificato.*, MacroOrdine.Fornitore, MacroOrdine.NumeroOrdine, MacroOrdine.DataOrdine, IIf(Certificato.Chiuso,'Sì','No') AS strChiuso, IIf(Certificato.SvincoloGaranzia,'Sì','No') AS strSvincoloGaranzia, ((SELECT SUM(Misurato.SALAttuale - Misurato.RitGaranzia - Misurato.RitAccAttuale) FROM Misurato WHERE Misurato.IDCertificato = Certificato.IDCertificato) - Certificato.PenaleAttuale) AS TotaleAttuale, ((SELECT SUM(Misurato.SALAttuale - Misurato.RitGaranzia - Misurato.RitAccAttuale) FROM Misurato WHERE Misurato.IDCertificato = Certificato.IDCertificato) - Certificato.PenaleAttuale - Certificato.TotalePrecedente - Certificato.Detrazioni) AS TotaleCertificato, (SELECT SUM(Misurato.SALAttuale) FROM Misurato WHERE Misurato.IDCertificato = Certificato.IDCertificato) AS SAL, (SELECT SUM(Misurato.Deprezzamento) FROM Misurato WHERE Misurato.IDCertificato = Certificato.IDCertificato) AS Deprezzamenti FROM Certificato INNER JOIN MacroOrdine ON Certificato.IDMacroOrdine = MacroOrdine.IDMacroOrdine WHERE Certificato.IDCertificato < @IDCertificato AND Certificato.IDMacroOrdine = (SELECT C.IDMacroOrdine FROM Certificato C WHERE C.IDCertificato = @IDCertificato) ORDER BY Certificato.IDCertificato", CommandType.Text)
            ' Creo i parametri
            cmdSelect.Parameters.AddWithValue("@IDCertificato", CType(F_Parameter, CertificatoLoadPrecedentiByIDCertificatoTableParameter).intIDCertificato)
        End If

        ' Returns the one command built, or Nothing when no listed parameter type matched.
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
        ' Unlike the load queries, this SELECT reads only the Certificato table, without the join
        ' or the computed columns.
        F_SqlGeneratingUpdateCommand = "SELECT * FROM Certificato"
    End Sub

End Class
