Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions

' The tests change the sample data, so they run one at a time.
<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' A browser's part towards the running site (./site.sh sets SITE_URL): it keeps the session
''' cookie and the page's form fields, and posts them back in full or, as the update panel does,
''' in part.
''' </summary>
Public Class SiteClient
    Public Shared ReadOnly BaseUrl As String = If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8080")
    Public Const PagePath As String = "/NS/BedShiftingRequest.aspx"

    Private ReadOnly _client As HttpClient
    Private _url As String
    ''' <summary>The form's fields as the browser would post them; a checked box holds "on".</summary>
    Public ReadOnly Fields As New Dictionary(Of String, String)
    ''' <summary>The last response's text: the whole page, or the update panel's delta.</summary>
    Public Property Html As String
    Public Property LastResponse As HttpResponseMessage

    Public Sub New(Optional followRedirects As Boolean = True)
        _client = New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer(), .AllowAutoRedirect = followRedirects}) With {.BaseAddress = New Uri(BaseUrl)}
    End Sub

    Public Shared Function SignedIn(Optional userCode As String = "NURSE1", Optional hoCode As String = "H01") As SiteClient
        Dim client As New SiteClient()
        client.Send(HttpMethod.Post, "/SignIn.aspx", New Dictionary(Of String, String) From {{"UserCode", userCode}, {"HoCode", hoCode}, {"ReturnUrl", "/SignIn.aspx"}})
        Return client
    End Function

    Public Shared Function IpQuery(ptNo As String, ipNo As String, doCode As String, roomType As String) As String
        Return "?from=IP&Pt_No=" & ptNo & "&IpNo=" & ipNo & "&AdmitDate=" & Uri.EscapeDataString("10/12/2026 09:30:00 AM") &
               "&DoCode=" & doCode & "&roomType=" & Uri.EscapeDataString(roomType)
    End Function

    Public Function Open(query As String) As String
        _url = PagePath & query
        Send(HttpMethod.Get, _url, Nothing)
        ReadFields(Html)
        Return Html
    End Function

    ''' <summary>Posts the form back with target as the control that caused it.</summary>
    Public Function PostBack(target As String, Optional inPart As Boolean = True) As String
        Dim form As New Dictionary(Of String, String)(Fields)
        form("__EVENTTARGET") = target
        form("__EVENTARGUMENT") = ""
        If inPart Then
            form("ScriptManager1") = "UpdatePanel1|" & target
            form("__ASYNCPOST") = "true"
        End If
        Send(HttpMethod.Post, _url, form, inPart)
        If inPart Then ReadDelta(Html) Else ReadFields(Html)
        Return Html
    End Function

    ''' <summary>Presses a submit button (View Previous, Cancel Request, LoadButton) in a inPart postback.</summary>
    Public Function Press(button As String) As String
        Fields(button) = button
        Try
            Return PostBack("")
        Finally
            Fields.Remove(button)
        End Try
    End Function

    ''' <summary>Clicks an image button, as the edit icon of a previous request row.</summary>
    Public Function ClickImage(name As String) As String
        Fields(name & ".x") = "5"
        Fields(name & ".y") = "5"
        Try
            Return PostBack("")
        Finally
            Fields.Remove(name & ".x")
            Fields.Remove(name & ".y")
        End Try
    End Function

    Public Sub Check(name As String, checked As Boolean)
        If checked Then Fields(name) = "on" Else Fields.Remove(name)
    End Sub

    Public Function Send(method As HttpMethod, url As String, form As Dictionary(Of String, String), Optional inPart As Boolean = False) As String
        Dim request As New HttpRequestMessage(method, url)
        If form IsNot Nothing Then request.Content = New FormUrlEncodedContent(form)
        If inPart Then request.Headers.Add("X-MicrosoftAjax", "Delta=true")
        LastResponse = _client.SendAsync(request).Result
        Html = LastResponse.Content.ReadAsStringAsync().Result
        Return Html
    End Function

    Private Sub ReadFields(html As String)
        Fields.Clear()
        AddFields(html)
    End Sub

    Private Sub AddFields(html As String)
        For Each tag As Match In Regex.Matches(html, "<input\b[^>]*>")
            Dim name As String = Attribute(tag.Value, "name")
            Dim type As String = If(Attribute(tag.Value, "type"), "text").ToLowerInvariant()
            If name Is Nothing OrElse type = "submit" OrElse type = "button" OrElse type = "image" Then Continue For
            If type = "checkbox" Then
                Check(name, tag.Value.Contains("checked=""checked"""))
            Else
                Fields(name) = If(Attribute(tag.Value, "value"), "")
            End If
        Next
        For Each area As Match In Regex.Matches(html, "<textarea\b[^>]*name=""([^""]+)""[^>]*>(.*?)</textarea>", RegexOptions.Singleline)
            Fields(area.Groups(1).Value) = WebUtility.HtmlDecode(area.Groups(2).Value)
        Next
    End Sub

    ''' <summary>Takes the update panel's new content and hidden fields from a inPart postback's answer.</summary>
    Private Sub ReadDelta(delta As String)
        Dim position As Integer = 0
        Dim kept As New Dictionary(Of String, String)
        For Each name As String In {"__VIEWSTATE", "__EVENTVALIDATION"}
            If Fields.ContainsKey(name) Then kept(name) = Fields(name)
        Next
        While position < delta.Length
            Dim length As Integer = Integer.Parse(NextPart(delta, position))
            Dim kind As String = NextPart(delta, position)
            Dim id As String = NextPart(delta, position)
            Dim content As String = delta.Substring(position, length)
            position += length + 1
            If kind = "updatePanel" Then
                Fields.Clear()
                AddFields(content)
            ElseIf kind = "hiddenField" Then
                kept(id) = content
            End If
        End While
        For Each pair In kept
            Fields(pair.Key) = pair.Value
        Next
    End Sub

    Private Shared Function NextPart(text As String, ByRef position As Integer) As String
        Dim bar As Integer = text.IndexOf("|"c, position)
        Dim part As String = text.Substring(position, bar - position)
        position = bar + 1
        Return part
    End Function

    Private Shared Function Attribute(tag As String, name As String) As String
        Dim found As Match = Regex.Match(tag, "\s" & name & "=""([^""]*)""", RegexOptions.IgnoreCase)
        Return If(found.Success, WebUtility.HtmlDecode(found.Groups(1).Value), Nothing)
    End Function

    ''' <summary>The text inside the element with this id, tags and surrounding white space removed.</summary>
    Public Function TextOf(id As String) As String
        Dim found As Match = Regex.Match(Html, "id=""" & id & """[^>]*>(.*?)</", RegexOptions.Singleline)
        Return If(found.Success, found.Groups(1).Value.Trim(), Nothing)
    End Function

    ''' <summary>
    ''' Runs SQL on the site's database, as the sample's owner, through psql; each value is a psql
    ''' variable that the SQL names as :'name'.
    ''' </summary>
    Public Shared Function Sql(command As String, ParamArray values() As (Name As String, Value As String)) As String
        Dim start As New ProcessStartInfo("psql", {"-h", "127.0.0.1", "-p", If(Environment.GetEnvironmentVariable("DB_PORT"), "5433"), "-U", "cas", "-d", "cas", "-tAq"}) With {
            .RedirectStandardInput = True, .RedirectStandardOutput = True}
        For Each value In values
            start.ArgumentList.Add("-v")
            start.ArgumentList.Add(value.Name & "=" & value.Value)
        Next
        Using psql As Process = Process.Start(start)
            psql.StandardInput.WriteLine(command & ";")
            psql.StandardInput.Close()
            Dim output As String = psql.StandardOutput.ReadToEnd()
            psql.WaitForExit()
            Return output.Trim()
        End Using
    End Function
End Class
