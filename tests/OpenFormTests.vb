Imports System.Net
Imports System.Net.Http
Imports Xunit

''' <summary>
''' Opens the bed shift page for the sample admissions through the In-Patient query string. It
''' checks the patient fields, the bed list and the previous requests the page renders.
''' </summary>
Public Class OpenFormTests

    ''' <summary>The sample's PT0000002 and IP0002 as the page's patient fields show them.</summary>
    Friend Shared Sub AssertShowsTheSecondAdmission(site As SiteClient)
        ' Only the years are required in the age; months and days may be absent because the age
        ' depends on the day the test runs. &nbsp; and the span appear because the field's raw
        ' HTML is compared.
        Assert.Matches("^Sara\.Thomas&nbsp;,&nbsp;  <span>Female/ \d+Y( \d+M)?( \d+D)?$", site.TextOf("Div_Patient_Name"))
        Assert.Equal("Dr. Meera Nair", site.TextOf("Div_Doctor_Name"))
        Assert.Equal("IP0002", site.TextOf("Div_IP_Number"))
        ' The admission time is shown on a 12-hour clock with seconds and AM/PM.
        Assert.Equal("12/12/2026 02:05:09 PM", site.TextOf("Div_Admission_Date"))
        ' Only the day is compared, since the time part of the shift date moves while the test
        ' runs.
        Assert.StartsWith(DateTime.Now.ToString("dd/MM/yyyy"), site.TextOf("Div_BedShift_Shift_Date"))
    End Sub

    ''' <summary>
    ''' Runs against the seeded database and a signed-in session at hospital H01.
    ''' </summary>
    <Fact>
    Public Sub OpensTheAdmissionFromTheInPatientModule()
        Dim site As SiteClient = SiteClient.SignedIn()
        ' The query string carries the patient number, admission number, doctor code and current
        ' room type name.
        site.Open(SiteClient.IpQuery("PT0000002", "IP0002", "D002", "Private Room"))

        Assert.Equal("PT0000002", site.TextOf("Div_Patient_ID"))
        AssertShowsTheSecondAdmission(site)
        Assert.Equal("Private Room", site.TextOf("Div_BedShift_Room_Type"))
        Assert.Equal("Insurance", site.TextOf("Div_BedShift_Room_Category"))

        ' Both beds the admission holds, the patient's and the bystander's; neither comes checked.
        Assert.Equal("201", site.TextOf("rptBedList_ctl01_lblBedNo_0"))
        ' Row ctl01 is the patient bed, which GetBedDetailsOfPatientByIpNo lists first because it
        ' was allocated first.
        Assert.Equal("Patient", site.TextOf("rptBedList_ctl01_lblAllocatedFor_0"))
        ' The allocation date is shown without its time.
        Assert.Equal("12/12/2026", site.TextOf("rptBedList_ctl01_lblAllocatedDate_0"))
        Assert.Equal("Second Floor Ward", site.TextOf("rptBedList_ctl01_lblNurStation_0"))
        Assert.Equal("201-BY", site.TextOf("rptBedList_ctl02_lblBedNo_1"))
        Assert.Equal("By Stander", site.TextOf("rptBedList_ctl02_lblAllocatedFor_1"))
        ' "checked" must not occur anywhere after the first checkbox id, which covers the second
        ' checkbox too.
        Assert.DoesNotContain("checked", site.Html.Substring(site.Html.IndexOf("rptBedList_ctl01_ChkSel_0")))

        ' The requests made at H01 with the assessment column: the confirmed one has no edit icon.
        Assert.Contains("Assessment Status", site.Html)
        ' Requests are listed by req_no, so ctl01 is the older, confirmed request.
        Assert.Equal("Confirmed", site.TextOf("RptItemDetails_ctl01_tdAssessment_0"))
        Assert.Equal("Pending", site.TextOf("RptItemDetails_ctl02_tdAssessment_1"))
        Assert.Contains("13/12/2026 10:15:00 AM", site.Html)
        Assert.Contains("Medical ICU", site.Html)
        Assert.Contains("NURSE2", site.Html)
        ' A confirmed request gets no edit icon, while the pending one below it does.
        Assert.DoesNotContain("RptItemDetails_ctl01_imgView_0", site.Html)
        Assert.Contains("RptItemDetails_ctl02_imgView_1", site.Html)
        ' This request is stored for another hospital code and is filtered out because the
        ' session's hospital is H01.
        Assert.DoesNotContain("Made at the other hospital", site.Html)
    End Sub

    <Fact>
    Public Sub ALoneBedComesChecked()
        Dim site As SiteClient = SiteClient.SignedIn()
        site.Open(SiteClient.IpQuery("PT0000001", "IP0001", "D001", "Semi Private Room"))
        ' With only one held bed, its checkbox posts "on" without the user touching it.
        Assert.Equal("on", site.Fields("rptBedList$ctl01$ChkSel"))
        Assert.StartsWith("John Mathew&nbsp;,&nbsp;  <span>Male/", site.TextOf("Div_Patient_Name"))
    End Sub

    <Fact>
    Public Sub WithoutTheAssessmentSettingTheColumnIsLeftOut()
        ' The setting lives in the shared database, so Finally restores 'Y' even when an assertion
        ' fails, and later tests still see the column.
        SiteClient.Sql("update settings set value = 'N' where name = 'ASSESSMENT_ENABLED'")
        Try
            Dim site As SiteClient = SiteClient.SignedIn()
            site.Open(SiteClient.IpQuery("PT0000002", "IP0002", "D002", "Private Room"))
            Assert.DoesNotContain("Assessment Status", site.Html)
            Assert.DoesNotContain("tdAssessment", site.Html)
            ' Without the column, the pending request keeps its edit icon.
            Assert.Contains("RptItemDetails_ctl02_imgView_1", site.Html)
        Finally
            SiteClient.Sql("update settings set value = 'Y' where name = 'ASSESSMENT_ENABLED'")
        End Try
    End Sub

    <Fact>
    Public Sub SendsWhoeverIsNotSignedInToSignInAndBack()
        Dim query As String = SiteClient.IpQuery("PT0000001", "IP0001", "D001", "Semi Private Room")
        ' Redirects are not followed, so the 302 response and its Location header can be
        ' inspected.
        Dim site As New SiteClient(followRedirects:=False)
        site.Send(HttpMethod.Get, SiteClient.PagePath & query, Nothing)
        Assert.Equal(HttpStatusCode.Found, site.LastResponse.StatusCode)
        Dim signIn As String = site.LastResponse.Headers.Location.OriginalString
        Assert.StartsWith("/SignIn.aspx?ReturnUrl=", signIn)

        ' Everything after the first '=' is the encoded ReturnUrl; decoding it gives back the page
        ' path with its query.
        Dim returnUrl As String = WebUtility.UrlDecode(signIn.Substring(signIn.IndexOf("="c) + 1))
        site.Send(HttpMethod.Post, "/SignIn.aspx", New Dictionary(Of String, String) From {{"UserCode", "NURSE1"}, {"HoCode", "H01"}, {"ReturnUrl", returnUrl}})
        ' Signing in sends the browser back to exactly the address that was asked for.
        Assert.Equal(SiteClient.PagePath & query, site.LastResponse.Headers.Location.OriginalString)
        site.Open(query)
        Assert.Equal(HttpStatusCode.OK, site.LastResponse.StatusCode)
        Assert.Equal("PT0000001", site.TextOf("Div_Patient_ID"))
    End Sub
End Class
