Imports System.Configuration

''' <summary>
''' Settings read by the data access layer. Each can be assigned; until then it is read from the
''' program's configuration: connection string "TorreNex", appSettings "LogEnabled" and "TextLogPath".
''' </summary>
Public Class BaseProjectSettings

    Private Shared _ConnectionString As String
    Private Shared _LogEnabled As Boolean?
    Private Shared _TextLogPath As String

    Public Shared Property ConnectionString() As String
        Get
            If _ConnectionString Is Nothing AndAlso ConfigurationManager.ConnectionStrings("TorreNex") IsNot Nothing Then
                _ConnectionString = ConfigurationManager.ConnectionStrings("TorreNex").ConnectionString
            End If
            Return _ConnectionString
        End Get
        Set(ByVal value As String)
            _ConnectionString = value
        End Set
    End Property

    Public Shared Property LogEnabled() As Boolean
        Get
            If Not _LogEnabled.HasValue Then _LogEnabled = (ConfigurationManager.AppSettings("LogEnabled") = "True")
            Return _LogEnabled.Value
        End Get
        Set(ByVal value As Boolean)
            _LogEnabled = value
        End Set
    End Property

    Public Shared Property TextLogPath() As String
        Get
            If _TextLogPath Is Nothing Then _TextLogPath = ConfigurationManager.AppSettings("TextLogPath")
            Return _TextLogPath
        End Get
        Set(ByVal value As String)
            _TextLogPath = value
        End Set
    End Property

End Class
