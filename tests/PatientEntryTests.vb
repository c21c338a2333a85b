Imports Xunit

''' <summary>
''' Covers the path where the page opens with no admission and the user types a patient number,
''' which is then loaded, refused or saved against.
''' </summary>
Public Class PatientEntryTests

    Private Shared Function OpenAtTheForm() As SiteClient
        Dim site As SiteClient = SiteClient.SignedIn()
        ' "from=CA" opens the form empty, with nothing in the query string naming a patient.
        site.Open("?from=CA")
        Return site
    End Function

    Private Shared Sub EnterPatient(site As SiteClient, typed As String)
        ' LoadButton loads whatever the patient field holds.
        site.Fields("txtPatientId") = typed
        site.Press("LoadButton")
    End Sub

    <Fact>
    Public Sub EnteringAPatientIdLoadsTheAdmission()
        Dim site As SiteClient = OpenAtTheForm()
        Assert.Equal("", site.Fields("txtPatientId"))
        Assert.Contains("id=""ClearButton""", site.Html)
        Assert.DoesNotContain("$('#ClearButton').hide();", site.Html)

        ' "2" has no letters, so it becomes "PT" followed by the number zero-padded to seven
        ' digits: PT0000002.
        EnterPatient(site, "2")

        Assert.Equal("PT0000002", site.Fields("txtPatientId"))
        OpenFormTests.AssertShowsTheSecondAdmission(site)
        ' Each bed row keeps its bed code in a hidden field, patient bed first.
        Assert.Equal("B201", site.Fields("rptBedList$ctl01$HidBedCode"))
        Assert.Equal("B202", site.Fields("rptBedList$ctl02$HidBedCode"))
    End Sub

    <Fact>
    Public Sub AnIdWithNoAdmissionIsRefused()
        Dim site As SiteClient = OpenAtTheForm()
        ' PT0000004 has no undischarged admission, so the number is refused and the fields stay
        ' empty.
        EnterPatient(site, "PT0000004")
        Assert.Contains("ShowError('Warning','Invalid patient ID');", site.Html)
        Assert.Equal("", site.Fields("txtPatientId"))
        Assert.Equal("", site.TextOf("Div_IP_Number"))
        Assert.Equal("", site.TextOf("Div_Patient_Name"))
    End Sub

    <Fact>
    Public Sub SavesAgainstTheEnteredPatientsAdmission()
        Dim site As SiteClient = OpenAtTheForm()
        ' Saving before any patient is loaded is refused with a warning.
        site.PostBack("btSave")
        Assert.Contains("ShowError('Warning','Enter Patient ID')", site.Html)

        ' Lower-case "pt1" is upper-cased and padded to PT0000001.
        EnterPatient(site, "pt1")
        site.Fields("Hid_Room_Type") = "RT01"
        site.Fields("Hid_Room_CategoryCode") = "RC02"
        site.Fields("txtremarks") = "Entered at the form"
        site.PostBack("btSave")
        Assert.Contains("ShowError('Info','Data Saved Successfully');", site.Html)

        ' Reloading the same patient and pressing View reads the new request back from the
        ' database.
        EnterPatient(site, "pt1")
        site.Press("btnView")
        Assert.Contains(site.Fields, Function(f) f.Key.EndsWith("$hidRemarks") AndAlso f.Value = "Entered at the form")
        ' The stored row takes its patient, admission and doctor from the admission that was
        ' looked up, not from a query string.
        Assert.Equal("PT0000001|IP0001|D001", SiteClient.Sql("select concat_ws('|', pt_no, ip_no, do_code) from shift_requests where remarks = 'Entered at the form'"))
    End Sub
End Class
