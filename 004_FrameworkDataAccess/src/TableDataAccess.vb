' Abstract base for per-table OleDb data access. A subclass supplies select, update, delete and
' insert commands plus an Init step. The public constructor builds all of them once from a
' DataTableParameter and exposes them through read-only properties. The commands are fixed at
' construction, so a different query needs a new instance with a new parameter.
Imports Framework.Data
Imports Framework.Parameters

Public MustInherit Class TableDataAccess
    Protected F_Parameter As DataTableParameter
    Protected F_SelectCommand As OleDb.OleDbCommand
    Protected F_UpdateCommand As OleDb.OleDbCommand
    Protected F_DeleteCommand As OleDb.OleDbCommand
    Protected F_InsertCommand As OleDb.OleDbCommand
    Protected F_SqlGeneratingUpdateCommand As String


    Protected MustOverride Function GetSelectCommand() As OleDb.OleDbCommand
    Protected MustOverride Function GetUpdateCommand() As OleDb.OleDbCommand
    Protected MustOverride Function GetDeleteCommand() As OleDb.OleDbCommand
    Protected MustOverride Function GetInsertCommand() As OleDb.OleDbCommand

    ''' <summary>
    ''' Deve contenere l'inizializzazione delle variabili che poi verranno usate per il return dalle proprietà dati associati a DataSource
    ''' Ad es. l'eventuale SQL con cui generare righe tipo la seguente:
    ''' DFcmdUpdateCommand.CommandText = "SELECT * FROM Persone"
    ''' </summary>
    Protected MustOverride Sub Init()

    ''' <summary>
    ''' The parameterless constructor builds no commands and skips Init, so every field stays
    ''' Nothing.
    ''' </summary>
    Friend Sub New()

    End Sub

    Public Sub New(ByVal dpdtParametri As DataTableParameter)

        ' gestione input di tipo parametro: condizione WHERE dalla query, nome, dati ecc.
        F_Parameter = dpdtParametri
        ' The parameter must be stored before these calls because overrides read F_Parameter to
        ' pick their query. These overrides run inside the base constructor, before any
        ' derived-class field initializers.
        F_SelectCommand = GetSelectCommand()
        F_UpdateCommand = GetUpdateCommand()
        F_DeleteCommand = GetDeleteCommand()
        F_InsertCommand = GetInsertCommand()
        ' Init is called last, after all four commands exist, so it can rely on them.
        Init()
    End Sub


#Region "Properties"

    Public ReadOnly Property SelectCommand As OleDb.OleDbCommand
        Get
            Return F_SelectCommand
        End Get
    End Property

    Public ReadOnly Property UpdateCommand As OleDb.OleDbCommand
        Get
            Return F_UpdateCommand
        End Get
    End Property

    Public ReadOnly Property DeleteCommand As OleDb.OleDbCommand
        Get
            Return F_DeleteCommand
        End Get
    End Property

    Public ReadOnly Property InsertCommand As OleDb.OleDbCommand
        Get
            Return F_InsertCommand
        End Get
    End Property

    Public ReadOnly Property SqlPerGenerareUpdate() As String
        Get
            Return F_SqlGeneratingUpdateCommand
        End Get
    End Property

    Public ReadOnly Property Parameter As DataTableParameter
        Get
            Return F_Parameter
        End Get
    End Property

#End Region
    ''' <summary>
    ''' Sets only the text and the type, with no connection and no parameters, so the caller adds
    ''' those.
    ''' </summary>
    Protected Function cmdGeneraCommand(ByVal strCommandText As String, ByVal enumCommandType As CommandType) As OleDb.OleDbCommand

        Dim cmd As New OleDb.OleDbCommand
        With cmd
            .CommandText = strCommandText
            .CommandType = enumCommandType
        End With

        Return cmd
    End Function


    ''' <summary>
    ''' Maps Nothing to DBNull.Value so the result can serve as a database parameter value. Any
    ''' other value, including an empty string, passes through unchanged.
    ''' </summary>
    Protected Function GetParameter(ByVal Parametro As Object) As Object
        If Parametro Is Nothing Then
            Return DBNull.Value
        End If

        Return Parametro
    End Function

End Class
