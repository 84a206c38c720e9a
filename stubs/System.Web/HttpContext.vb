' Stand-in for System.Web's HttpContext (not available on net10.0).
' This is a desktop program: there is never a web request, so Current stays Nothing
' and the framework's web-only branches (request logging, Cache/Session/Application) are not reached.
Imports System.Collections.Specialized
Imports System.Security.Principal

Namespace System.Web

    Public Class HttpContext
        Public Shared Property Current As HttpContext

        Public ReadOnly Property Cache As New Hashtable
        Public ReadOnly Property Session As New Hashtable
        Public ReadOnly Property Application As New Hashtable
        Public ReadOnly Property Request As New HttpRequest
        Public Property User As IPrincipal
        Public ReadOnly Property Server As New HttpServerUtility
    End Class

    Public Class HttpRequest
        Public ReadOnly Property QueryString As New NameValueCollection
        Public ReadOnly Property Form As New NameValueCollection
        Public Property UserHostAddress As String
        Public Property UserAgent As String
        Public Property UrlReferrer As Uri
        Public Property Url As Uri
        Public Property ApplicationPath As String = "/"
    End Class

    Public Class HttpServerUtility
        Public Function MapPath(ByVal path As String) As String
            Return IO.Path.GetFullPath(path.TrimStart("/"c, "~"c))
        End Function
    End Class

End Namespace
