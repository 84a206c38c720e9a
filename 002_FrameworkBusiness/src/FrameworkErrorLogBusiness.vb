' Records an exception as a new row in the in-memory error-log table, adding details of the
' current web request when one exists; the row reaches the database only when Update is called on
' this object.
Imports Framework.Parameters
Imports Framework.Data
Imports System.Web

Public Class FrameworkErrorLogBusiness
    Inherits FrameworkErrorLogBaseBusiness

    Public Sub New(ByVal parametro As FrameworkErrorLogDataSetBaseParameter)
        MyBase.New(parametro)
    End Sub

    ''' <summary>
    ''' Also works outside a web request; in that case only DateTime, Message and StackTrace are
    ''' filled.
    ''' </summary>
    Public Sub LogException(ByVal ex As System.Exception)
        Dim FrameworkErrorLog As FrameworkErrorLogTable = Me.Data.TypedTables.FrameworkErrorLog
        Dim FrameworkErrorLogTypedRow As FrameworkErrorLogTypedRow = FrameworkErrorLog.NewRow

        ' Now is the server's local time.
        FrameworkErrorLogTypedRow.TypedItems.DateTime = Now
        If Not System.Web.HttpContext.Current Is Nothing Then


            Dim CampoSingolo As String
            FrameworkErrorLogTypedRow.TypedItems.QueryString = ""
            FrameworkErrorLogTypedRow.TypedItems.RequestForm = ""

            ' Each query-string pair is appended as key = 'value' followed by CRLF; for example,
            ' id=5 becomes the line id = '5'.
            For Each CampoSingolo In System.Web.HttpContext.Current.Request.QueryString.AllKeys
                If FrameworkErrorLogTypedRow.IsNull.QueryString = True Then
                    FrameworkErrorLogTypedRow.TypedItems.QueryString = ""
                End If
                FrameworkErrorLogTypedRow.TypedItems.QueryString &= CampoSingolo & " = '" & System.Web.HttpContext.Current.Request.QueryString(CampoSingolo) & "'" + vbCrLf
            Next CampoSingolo

            Dim CampiEccezione As String()
            ' Skipped form fields are the two ASP.NET state fields, keys containing _TSM after the
            ' first character, and any key containing password in any case. For example,
            ' txtPassword and UserPASSWORD are left out, while _TSMx, whose match is at position
            ' 0, is kept.
            CampiEccezione = New [String]() {"__VIEWSTATE", "__EVENTVALIDATION"}
            For Each CampoSingolo In System.Web.HttpContext.Current.Request.Form.AllKeys


                ' Form keys can be Nothing; those entries are skipped.
                If Not CampoSingolo Is Nothing Then
                    If Not (CampiEccezione.Contains(CampoSingolo) Or CampoSingolo.IndexOf("_TSM") > 0 Or CampoSingolo.IndexOf("password", StringComparison.OrdinalIgnoreCase) >= 0) Then

                        If FrameworkErrorLogTypedRow.IsNull.RequestForm = True Then
                            FrameworkErrorLogTypedRow.TypedItems.RequestForm = ""
                        End If
                        FrameworkErrorLogTypedRow.TypedItems.RequestForm &= CampoSingolo & " = '" & System.Web.HttpContext.Current.Request.Form(CampoSingolo) & "'" + vbCrLf
                    End If
                End If
            Next CampoSingolo
            FrameworkErrorLogTypedRow.TypedItems.IP = System.Web.HttpContext.Current.Request.UserHostAddress
            ' UserName stays unset for anonymous requests, whose identity name is empty.
            If System.Web.HttpContext.Current.User.Identity.Name <> "" Then
                FrameworkErrorLogTypedRow.TypedItems.UserName = System.Web.HttpContext.Current.User.Identity.Name
            End If
            FrameworkErrorLogTypedRow.TypedItems.UserAgent = System.Web.HttpContext.Current.Request.UserAgent
            If Not System.Web.HttpContext.Current.Request.UrlReferrer Is Nothing Then
                FrameworkErrorLogTypedRow.TypedItems.Referrer = System.Web.HttpContext.Current.Request.UrlReferrer.ToString()
            End If

        End If


        ' Only the outer exception's message and stack trace are stored; InnerException is not
        ' recorded.
        FrameworkErrorLogTypedRow.TypedItems.Message = ex.Message

        If Not System.Web.HttpContext.Current Is Nothing Then
            FrameworkErrorLogTypedRow.TypedItems.Source = System.Web.HttpContext.Current.Request.Url.ToString()
        End If

        FrameworkErrorLogTypedRow.TypedItems.StackTrace = ex.StackTrace()

        FrameworkErrorLog.Rows.Add(FrameworkErrorLogTypedRow)
    End Sub

End Class
