' Stand-in for the hospital system's sign-in page; it checks nobody. It puts the user code and
' hospital code that it is given into Session("UserCode") and Session("HoCode") and returns to
' the page that sent the user (ReturnUrl).
Imports System.Web
Imports System.Web.SessionState

Public Class SignIn
    Implements IHttpHandler, IRequiresSessionState

    Public ReadOnly Property IsReusable As Boolean Implements IHttpHandler.IsReusable
        Get
            Return True
        End Get
    End Property

    Public Sub ProcessRequest(ByVal context As HttpContext) Implements IHttpHandler.ProcessRequest
        Dim returnUrl As String = context.Request("ReturnUrl")
        If returnUrl Is Nothing OrElse Not returnUrl.StartsWith("/") Then returnUrl = "/"
        If context.Request.HttpMethod = "POST" Then
            context.Session("UserCode") = context.Request.Form("UserCode")
            context.Session("HoCode") = context.Request.Form("HoCode")
            context.Response.Redirect(returnUrl, False)
            Return
        End If
        context.Response.ContentType = "text/html"
        context.Response.Write("<!DOCTYPE html><html><head><title>Sign in</title></head><body><form method=""post"">" &
                               "<input type=""hidden"" name=""ReturnUrl"" value=""" & HttpUtility.HtmlAttributeEncode(returnUrl) & """ />" &
                               "<p>User code <input name=""UserCode"" value=""NURSE1"" /></p>" &
                               "<p>Hospital code <input name=""HoCode"" value=""H01"" /></p>" &
                               "<p><input type=""submit"" value=""Sign in"" /></p></form></body></html>")
    End Sub
End Class
