Imports System.Configuration
Imports System.Globalization
Imports System.IO
Imports System.Web
Imports System.Web.UI

''' <summary>
''' Helpers shared by the hospital pages: the session check, scripts sent to the browser, the log
''' file and date text.
''' </summary>
Public Class GenFunction

    ''' <summary>
    ''' Sends the browser to the sign-in page (the LoginUrl setting) when nobody is signed in; the
    ''' sign-in page returns to the current address.
    ''' </summary>
    Public Sub CheckSession()
        Dim context As HttpContext = HttpContext.Current
        If context.Session("UserCode") Is Nothing OrElse context.Session("HoCode") Is Nothing Then
            Dim loginUrl As String = VirtualPathUtility.ToAbsolute(ConfigurationManager.AppSettings("LoginUrl"))
            context.Response.Redirect(loginUrl & "?ReturnUrl=" & HttpUtility.UrlEncode(context.Request.RawUrl), True)
        End If
    End Sub

    ''' <summary>
    ''' Runs the script in the browser once the page or the update panel has been rendered, after
    ''' full and partial postbacks alike; the same script is sent once. With onReady the script
    ''' waits for the document to be ready.
    ''' </summary>
    Public Sub RunScript(ByVal page As Page, ByVal script As String, ByVal onReady As Boolean)
        If onReady Then
            script = "$(function(){" & script & "});"
        End If
        ScriptManager.RegisterStartupScript(page, page.GetType(), script, script, True)
    End Sub

    ''' <summary>
    ''' Appends the message, the exception and any details to the log file that the LogFile setting
    ''' names.
    ''' </summary>
    Public Sub AddToLogFile(ByVal message As String, ByVal ex As Exception, ByVal detail1 As String, ByVal detail2 As String)
        Dim path As String = HttpContext.Current.Server.MapPath(ConfigurationManager.AppSettings("LogFile"))
        Dim text As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & " " & message
        If detail1 <> "" Then text &= " " & detail1
        If detail2 <> "" Then text &= " " & detail2
        If ex IsNot Nothing Then text &= Environment.NewLine & ex.ToString()
        SyncLock GetType(GenFunction)
            File.AppendAllText(path, text & Environment.NewLine)
        End SyncLock
    End Sub

    Public Function GetDateString(ByVal value As DateTime, ByVal format As String) As String
        Return value.ToString(format, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>
    ''' Reads text written in the given format into value; returns False, leaving value as it was,
    ''' when the text does not fit the format.
    ''' </summary>
    Public Function ConvertToDate(ByVal text As String, ByRef value As DateTime, ByVal format As String) As Boolean
        Dim parsed As DateTime
        If DateTime.TryParseExact(text, format, CultureInfo.InvariantCulture, DateTimeStyles.None, parsed) Then
            value = parsed
            Return True
        End If
        Return False
    End Function
End Class
