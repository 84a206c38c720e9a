' Builds the OleDb SELECT command that reads the whole Impostazioni table. Only one load parameter
' type is recognised, and it adds no filter and no command parameters. The delete, update and
' insert hooks return Nothing, and Init sets the same table-wide SELECT in
' F_SqlGeneratingUpdateCommand.
Imports Framework.DataAccess
Imports System.Data.OleDb
Imports TorreNex.Parameters

Public Class ImpostazioniTableDA
    Inherits TableDataAccess

    Public Sub New(ByVal dpdtImpostazioni As ImpostazioniTableBaseParameter)
        MyBase.New(dpdtImpostazioni)
    End Sub

    ''' <summary>
    ''' Only ImpostazioniLoadTableParameter, matched by exact type, produces a command; every other
    ''' parameter type returns Nothing.
    ''' </summary>
    Protected Overrides Function GetSelectCommand() As OleDbCommand
        ' ******************************************************
        ' Restituisce il comando da utilizzare per una SELECT
        ' ******************************************************
        Dim cmdSelect As OleDbCommand = Nothing
        ' Nothing is returned when no parameter object is present.
        If F_Parameter Is Nothing Then Return Nothing

        'SELECT
        If F_Parameter.GetType Is GetType(ImpostazioniLoadTableParameter) Then
            cmdSelect = cmdGeneraCommand("SELECT * FROM Impostazioni", CommandType.Text)
        End If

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
        ' This text is the same as the only load query above.
        F_SqlGeneratingUpdateCommand = "SELECT * FROM Impostazioni"
    End Sub

End Class
