Imports Xunit

''' <summary>
''' Saves, validates, edits and cancels shift requests through the page, checking both the rendered
''' fields and the shift_requests rows.
''' </summary>
Public Class RequestTests

    Private Shared Function OpenSecondAdmission() As SiteClient
        Dim site As SiteClient = SiteClient.SignedIn()
        site.Open(SiteClient.IpQuery("PT0000002", "IP0002", "D002", "Private Room"))
        Return site
    End Function

    ''' <summary>
    ''' Fills the hidden fields that picking a room in the search box would set, with the ICU flag
    ''' fixed at "N".
    ''' </summary>
    Private Shared Sub ChooseRoom(site As SiteClient, rtCode As String, rtName As String, rcCode As String, rcName As String)
        site.Fields("Hid_Room_Type") = rtCode
        site.Fields("hidRtype") = rtName
        site.Fields("hidRTypeICU") = "N"
        site.Fields("Hid_Room_CategoryCode") = rcCode
        site.Fields("HidRcategory") = rcName
    End Sub

    ''' <summary>Stores a pending request for IP0002's patient bed at H01 and returns its number.</summary>
    Private Shared Function StoreRequest(remarks As String) As String
        ' Stored straight into the table, outside the page, with remarks passed as a named value;
        ' returning req_no hands back the number the database assigned.
        Return SiteClient.Sql("insert into shift_requests (pt_no, ip_no, bd_code, ns_code, rc_code, rt_code, occup_by, req_rt_code, " &
                              "req_rc_code, req_icu, remarks, do_code, user_code, ho_code, req_date) values ('PT0000002', 'IP0002', " &
                              "'B201', 'NS2', 'RC02', 'RT03', 'P', 'RT01', 'RC03', 'N', :'remarks', 'D002', 'NURSE2', 'H01', now()) returning req_no", ("remarks", remarks))
    End Function

    ''' <summary>The row prefix (RptItemDetails$ctlNN) of the previous request with this number.</summary>
    Private Shared Function RowOf(site As SiteClient, reqNo As String) As String
        ' First throws if no previous-request row carries this number, which fails the test.
        Return site.Fields.First(Function(f) f.Key.EndsWith("$hidreqNo") AndAlso f.Value = reqNo).Key.Replace("$hidreqNo", "")
    End Function

    Private Shared Function Count(where As String) As String
        ' The condition is pasted into the SQL text, so only fixed conditions written in the tests
        ' are passed here.
        Return SiteClient.Sql("select count(*) from shift_requests where " & where)
    End Function

    <Fact>
    Public Sub SavesANewRequest()
        ' NURSE7 is used by no other test, so the stored row can be found by its user code.
        Dim site As SiteClient = SiteClient.SignedIn("NURSE7")
        site.Open(SiteClient.IpQuery("PT0000001", "IP0001", "D001", "Semi Private Room"))
        ChooseRoom(site, "RT03", "Private Room", "RC03", "Corporate")
        site.Fields("txtremarks") = "Family asked for a private room"

        ' A full postback instead of a partial one, so both render paths are exercised.
        site.PostBack("btSave", inPart:=False)

        Assert.Contains("ShowError('Info','Data Saved Successfully');", site.Html)
        ' A successful save clears the room and remarks fields.
        Assert.Equal("", site.Fields("Hid_Room_Type"))
        Assert.Equal("", site.Fields("txtremarks"))
        ' The request just saved has the highest req_no.
        Dim row As String = RowOf(site, SiteClient.Sql("select max(req_no) from shift_requests"))
        Assert.Equal("P", site.Fields(row & "$hidShiftStatus"))
        Assert.Equal("Private Room", site.Fields(row & "$HidRoomTypeName"))
        Assert.Equal("Corporate", site.Fields(row & "$hidRoomCatName"))
        Assert.Equal("Family asked for a private room", site.Fields(row & "$hidRemarks"))
        Assert.Contains("NURSE7", site.Html)
        ' The fields are bed, station, category, type, occupant, doctor, hospital, ip status,
        ' assessment and cancel flag, which is IP0001's held patient bed B101 plus 'P' pending
        ' statuses. concat_ws skips nulls, so a null column would shift every later value.
        Assert.Equal("B101|NS1|RC01|RT02|P|D001|H01|P|P|N", SiteClient.Sql("select concat_ws('|', bd_code, ns_code, rc_code, rt_code, occup_by, " &
                     "do_code, ho_code, ip_status, assess_status, cancel_stat) from shift_requests where user_code = 'NURSE7'"))
    End Sub

    <Fact>
    Public Sub ChecksTheFormBeforeSaving()
        ' The total is taken before any attempt, so the final comparison proves that no refused
        ' save stored a row.
        Dim before As String = Count("true")
        Dim site As SiteClient = OpenSecondAdmission()
        ChooseRoom(site, "RT01", "General Ward", "RC01", "General")
        site.PostBack("btSave")
        Assert.Contains("ShowError('Warning','Please Select Bed');", site.Html)
        ' With two beds and none chosen, the warning border is set on the checkbox of the second
        ' row.
        Assert.Contains("$('#rptBedList_ctl02_ChkSel_1').css('border','1px solid red')", site.Html)

        ' Checking both beds is refused as well, so exactly one bed must be chosen.
        site.Check("rptBedList$ctl01$ChkSel", True)
        site.Check("rptBedList$ctl02$ChkSel", True)
        site.PostBack("btSave")
        Assert.Contains("ShowError('Warning','Please Select Bed');", site.Html)

        site.Check("rptBedList$ctl02$ChkSel", False)
        site.Fields("Hid_Room_Type") = ""
        site.PostBack("btSave")
        Assert.Contains("ShowError('Warning','Please Select Room Type')", site.Html)

        ChooseRoom(site, "RT01", "General Ward", "", "")
        site.PostBack("btSave")
        Assert.Contains("ShowError('Warning','Please Select Admission Category')", site.Html)

        ' RT09 has no room_types row, so the insert fails and the database's foreign key message
        ' reaches the page through SaveBedShiftRequest.
        ChooseRoom(site, "RT09", "No Such Room", "RC01", "General")
        site.PostBack("btSave")
        Assert.Matches("ShowError\('Warning','[^']*foreign key[^']*'\)", site.Html)
        Assert.Equal(before, Count("true"))
    End Sub

    <Fact>
    Public Sub RefusesADischargedAdmission()
        Dim site As SiteClient = SiteClient.SignedIn()
        ' IP0003 is a discharged admission.
        site.Open(SiteClient.IpQuery("PT0000003", "IP0003", "D001", "Semi Private Room"))
        ChooseRoom(site, "RT01", "General Ward", "RC01", "General")
        site.PostBack("btSave")
        Assert.Contains("ShowError('Warning','Patient Already Discharged');", site.Html)
        ' The discharge check runs before anything is stored.
        Assert.Equal("0", Count("ip_no = 'IP0003'"))
    End Sub

    <Fact>
    Public Sub ViewPreviousListsTheAdmissionsRequests()
        Dim site As SiteClient = OpenSecondAdmission()
        ' Stored after the page was opened, so it can only appear if View reads from the database
        ' again.
        Dim reqNo As String = StoreRequest("Stored after the page was opened")
        site.Press("btnView")
        Assert.Equal("Stored after the page was opened", site.Fields(RowOf(site, reqNo) & "$hidRemarks"))
    End Sub

    <Fact>
    Public Sub EditsAPendingRequest()
        Dim reqNo As String = StoreRequest("To be edited")
        Dim site As SiteClient = OpenSecondAdmission()
        ' The edit icon loads the stored request back into the form.
        site.ClickImage(RowOf(site, reqNo) & "$imgView")

        Assert.Equal("RT01", site.Fields("Hid_Room_Type"))
        Assert.Equal("General Ward", site.Fields("hidRtype"))
        Assert.Equal("RC03", site.Fields("Hid_Room_CategoryCode"))
        Assert.Equal("Corporate", site.Fields("HidRcategory"))
        Assert.Equal("To be edited", site.Fields("txtremarks"))
        ' While editing, only the request's own bed is listed and it comes checked; the second row
        ' is absent.
        Assert.Equal("on", site.Fields("rptBedList$ctl01$ChkSel"))
        Assert.False(site.Fields.ContainsKey("rptBedList$ctl02$ChkSel"))
        Assert.Contains("id=""btnCancel""", site.Html)

        ChooseRoom(site, "RT04", "Medical ICU", "RC02", "Insurance")
        site.Fields("txtremarks") = "Edited"
        site.PostBack("btSave")
        Assert.Contains("ShowError('Info','Data Saved Successfully');", site.Html)
        Assert.Equal("Edited", site.Fields(RowOf(site, reqNo) & "$hidRemarks"))
        ' The existing row is changed in place; no new row is stored.
        Assert.Equal("RT04|RC02|Edited", SiteClient.Sql("select concat_ws('|', req_rt_code, req_rc_code, remarks) from shift_requests where req_no = :'req_no'", ("req_no", reqNo)))
        Assert.Equal("0", Count("remarks = 'To be edited'"))
    End Sub

    <Fact>
    Public Sub CancelsAPendingRequest()
        Dim reqNo As String = StoreRequest("To be cancelled")
        Dim site As SiteClient = OpenSecondAdmission()
        site.ClickImage(RowOf(site, reqNo) & "$imgView")
        site.Press("btnCancel")

        Assert.Contains("ShowError('Info','Request Cancelled Successfully');", site.Html)
        Dim row As String = RowOf(site, reqNo)
        ' The cancel sets the shift status to 'X', so the row no longer shows as pending.
        Assert.NotEqual("P", site.Fields(row & "$hidShiftStatus"))
        Assert.DoesNotContain(row & "$imgView", site.Html)
        Assert.Matches("Cancelled\s*</td>", site.Html)

        ' The In-Patient module may open the page without the doctor code.
        reqNo = StoreRequest("Cancelled without a doctor code")
        ' Removing the empty DoCode pair leaves the query string without a doctor code at all.
        site.Open(SiteClient.IpQuery("PT0000002", "IP0002", "", "Private Room").Replace("&DoCode=", ""))
        site.ClickImage(RowOf(site, reqNo) & "$imgView")
        site.Press("btnCancel")
        Assert.Contains("ShowError('Info','Request Cancelled Successfully');", site.Html)
        ' The cancel flag stored is "Y".
        Assert.Equal("Y", SiteClient.Sql("select cancel_stat from shift_requests where req_no = :'req_no'", ("req_no", reqNo)))
    End Sub
End Class
