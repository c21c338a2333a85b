Imports Xunit

Public Class PatientEntryTests

    Private Shared Function OpenAtTheForm() As SiteClient
        Dim site As SiteClient = SiteClient.SignedIn()
        site.Open("?from=CA")
        Return site
    End Function

    Private Shared Sub EnterPatient(site As SiteClient, typed As String)
        site.Fields("txtPatientId") = typed
        site.Press("LoadButton")
    End Sub

    <Fact>
    Public Sub EnteringAPatientIdLoadsTheAdmission()
        Dim site As SiteClient = OpenAtTheForm()
        Assert.Equal("", site.Fields("txtPatientId"))
        Assert.Contains("id=""ClearButton""", site.Html)
        Assert.DoesNotContain("$('#ClearButton').hide();", site.Html)

        EnterPatient(site, "2")

        Assert.Equal("PT0000002", site.Fields("txtPatientId"))
        Assert.Matches("^Sara\.Thomas&nbsp;,&nbsp;  <span>Female/ \d+Y", site.TextOf("Div_Patient_Name"))
        Assert.Equal("Dr. Meera Nair", site.TextOf("Div_Doctor_Name"))
        Assert.Equal("IP0002", site.TextOf("Div_IP_Number"))
        Assert.Equal("12/12/2026 02:05:09 PM", site.TextOf("Div_Admission_Date"))
        Assert.StartsWith(DateTime.Now.ToString("dd/MM/yyyy"), site.TextOf("Div_BedShift_Shift_Date"))
        Assert.Equal("B201", site.Fields("rptBedList$ctl01$HidBedCode"))
        Assert.Equal("B202", site.Fields("rptBedList$ctl02$HidBedCode"))
    End Sub

    <Fact>
    Public Sub AnIdWithNoAdmissionIsRefused()
        Dim site As SiteClient = OpenAtTheForm()
        EnterPatient(site, "PT0000004")
        Assert.Contains("ShowError('Warning','Invalid patient ID');", site.Html)
        Assert.Equal("", site.Fields("txtPatientId"))
        Assert.Equal("", site.TextOf("Div_IP_Number"))
        Assert.Equal("", site.TextOf("Div_Patient_Name"))
    End Sub

    <Fact>
    Public Sub SavesAgainstTheEnteredPatientsAdmission()
        Dim site As SiteClient = OpenAtTheForm()
        site.PostBack("btSave")
        Assert.Contains("ShowError('Warning','Enter Patient ID')", site.Html)

        EnterPatient(site, "pt1")
        site.Fields("Hid_Room_Type") = "RT01"
        site.Fields("Hid_Room_CategoryCode") = "RC02"
        site.Fields("txtremarks") = "Entered at the form"
        site.PostBack("btSave")
        Assert.Contains("ShowError('Info','Data Saved Successfully');", site.Html)

        EnterPatient(site, "pt1")
        site.Press("btnView")
        Assert.Contains(site.Fields, Function(f) f.Key.EndsWith("$hidRemarks") AndAlso f.Value = "Entered at the form")
        Assert.Equal("PT0000001|IP0001|D001", SiteClient.Sql("select concat_ws('|', pt_no, ip_no, do_code) from shift_requests where remarks = 'Entered at the form'"))
    End Sub
End Class
