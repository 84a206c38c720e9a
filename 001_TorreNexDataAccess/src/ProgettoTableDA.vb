Imports TorreNex.Parameters
Imports Framework.DataAccess
Imports System.Data.OleDb

''' <summary>
''' Classe Progetto
''' </summary>
Public Class ProgettoTableDA
    Inherits TableDataAccess

    ''' <summary>
    ''' Costruttore della classe
    ''' </summary>
    ''' <param name="dpdtProgetto">Parametro che incapsula il datatable di Progetto</param>
    Public Sub New(ByVal dpdtProgetto As ProgettoTableBaseParameter)
        MyBase.New(dpdtProgetto)
    End Sub

    ''' <summary>
    ''' Funzione di generazione della SelectCommand
    ''' </summary>
    ''' <returns>Il comando che effettua una Select su database del datatable di Progetto</returns>
    Protected Overrides Function GetSelectCommand() As OleDbCommand
        Dim cmdSelect As OleDbCommand = Nothing
        If F_Parameter Is Nothing Then
            Return Nothing
        End If

        ' GetType Is compares exact types, so an unlisted parameter type returns Nothing. Every
        ' load reads the stored Progetto columns only; the table has no computed columns.
        ' The project list leaves out the ModelloBase template, as the Item and Subitem2 lists do.
        ' A project whose flag is Null is not the template, so it is listed.
        If F_Parameter.GetType Is GetType(ProgettoLoadTableParameter) Then cmdSelect = cmdGeneraCommand("SELECT * FROM Progetto WHERE ModelloBase IS NULL OR ModelloBase = False", CommandType.Text)
        If F_Parameter.GetType Is GetType(ProgettoLoadByIdProgettoTableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM Progetto WHERE IDProgetto = @IDProgetto", CommandType.Text)
            cmdSelect.Parameters.AddWithValue("@IDProgetto", DirectCast(F_Parameter, ProgettoLoadByIdProgettoTableParameter).intIDProgetto)
        End If
        ' This is the complement of the list: only the template project.
        If F_Parameter.GetType Is GetType(ProgettoLoadModelloBaseTableParameter) Then cmdSelect = cmdGeneraCommand("SELECT * FROM Progetto WHERE ModelloBase = True", CommandType.Text)

        ' The loads below find the one project above a sub-item, macro order or certificate.
        ' An unknown id makes the subquery Null, so no row is returned.
        If F_Parameter.GetType Is GetType(ProgettoLoadByIDSubitem1TableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT Progetto.* FROM Progetto WHERE Progetto.IDProgetto = (SELECT Item.IDProgetto FROM Item INNER JOIN Subitem1 ON Item.IDItem = Subitem1.IDItem WHERE Subitem1.IDSubitem1 = @IDSubitem1)", CommandType.Text)
            cmdSelect.Parameters.AddWithValue("@IDSubitem1", DirectCast(F_Parameter, ProgettoLoadByIDSubitem1TableParameter).intIDSubitem1)
        End If
        If F_Parameter.GetType Is GetType(ProgettoLoadByIDSubitem2TableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT Progetto.* FROM Progetto WHERE Progetto.IDProgetto = (SELECT Item.IDProgetto FROM (Item INNER JOIN Subitem1 ON Item.IDItem = Subitem1.IDItem) INNER JOIN Subitem2 ON Subitem1.IDSubitem1 = Subitem2.IDSubitem1 WHERE Subitem2.IDSubitem2 = @IDSubitem2)", CommandType.Text)
            cmdSelect.Parameters.AddWithValue("@IDSubitem2", DirectCast(F_Parameter, ProgettoLoadByIDSubitem2TableParameter).intIDSubitem2)
        End If
        If F_Parameter.GetType Is GetType(ProgettoLoadByIDMacroOrdineTableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT Progetto.* FROM Progetto WHERE Progetto.IDProgetto = (SELECT MacroOrdine.IDProgetto FROM MacroOrdine WHERE MacroOrdine.IDMacroOrdine = @IDMacroOrdine)", CommandType.Text)
            cmdSelect.Parameters.AddWithValue("@IDMacroOrdine", DirectCast(F_Parameter, ProgettoLoadByIDMacroOrdineTableParameter).intIDMacroOrdine)
        End If
        If F_Parameter.GetType Is GetType(ProgettoLoadByIDCertificatoTableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT Progetto.* FROM Progetto WHERE Progetto.IDProgetto = (SELECT MacroOrdine.IDProgetto FROM MacroOrdine INNER JOIN Certificato ON MacroOrdine.IDMacroOrdine = Certificato.IDMacroOrdine WHERE Certificato.IDCertificato = @IDCertificato)", CommandType.Text)
            cmdSelect.Parameters.AddWithValue("@IDCertificato", DirectCast(F_Parameter, ProgettoLoadByIDCertificatoTableParameter).intIDCertificato)
        End If

        Return cmdSelect
    End Function

    ''' <summary>
    ''' Funzione di generazione della DeleteCommand
    ''' </summary>
    ''' <returns>Il comando che effettua un Delete su database del datatable di Progetto</returns>
    Protected Overrides Function GetDeleteCommand() As OleDbCommand
        Dim cmdDelete As OleDbCommand = Nothing

        Return cmdDelete
    End Function

    ''' <summary>
    ''' Funzione di generazione della UpdateCommand
    ''' </summary>
    ''' <returns>Il comando che effettua un Update su database del datatable di Progetto</returns>
    Protected Overrides Function GetUpdateCommand() As OleDbCommand
        Dim cmdUpdate As OleDbCommand = Nothing

        Return cmdUpdate
    End Function

    ''' <summary>
    ''' Funzione di generazione della InsertCommand
    ''' </summary>
    ''' <returns>Il comando che effettua un Insert su database del datatable di Progetto</returns>
    Protected Overrides Function GetInsertCommand() As OleDbCommand
        Dim cmdInsert As OleDbCommand = Nothing

        Return cmdInsert
    End Function

    Protected Overrides Sub Init()
        F_SqlGeneratingUpdateCommand = "SELECT * FROM Progetto"
    End Sub
End Class
