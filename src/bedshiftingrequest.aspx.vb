#Region "References"
Imports System

Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Cylaza.Sysatro.CAS.Domain
Imports System.Web.UI.HtmlControls

Imports Cylaza.Sysatro.CAS.Core
Imports Cylaza.Sysatro.CAS.Utility

Partial Public Class NS_BedShiftingRequest
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' One business-layer instance per page request, shared by the bed list, the request list, the
    ''' assessment flag lookup and the save call.
    ''' </summary>
    Private _InPatBll As New Cylaza.Sysatro.CAS.Domain.InPatientBLL
    ''' <summary>
    ''' Holds the bed rows last bound to rptBedList by LoadBedDetails; LoadViewTable declares a
    ''' local of the same name and does not touch this field.
    ''' </summary>
    Private _DataList As New DataTable
    Private _genFun As New GenFunction

    ''' <summary>
    ''' Filled by SaveShiftRequest or CancelShiftRequest from the single checked bed row plus the
    ''' form fields, then handed to SaveBedShiftRequest; a new page instance is built for each
    ''' request, so nothing carries over between postbacks.
    ''' </summary>
    Private BedShiftReqDto As New BedShiftRequestDto
#End Region
    ''' <summary>
    ''' Runs on every request: the session check comes first, then the patient header is rebuilt,
    ''' because header divs such as Div_IP_Number are read later by LoadBedDetails and the discharge
    ''' check in btSave_Click.
    ''' </summary>
    Protected Sub Page_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        'Validate Session
        Dim InfoObject As New GenFunction
        Dim strCallFrom As String = ""
        InfoObject.CheckSession()
        ' The "from" query value picks the mode used throughout the page: "CA" means the user
        ' types a patient ID into txtPatientId; any other value means the patient, IP number and
        ' doctor come from the query string.
        strCallFrom = Request("from")
        LoadPatientInfo(strCallFrom)

        ' Only the first load binds the bed list and request list; on postbacks the repeaters
        ' rebuild from view state, so checkbox choices made by the user survive.
        If Not IsPostBack Then
            LoadBedDetails()
            LoadViewTable()
            Div_BedShift_Room_Category.Disabled = True
            LoadViewTable()
            RptItemDetails.Visible = True

        Else

            ' Plain div text is not posted back, and LoadPatientInfo has just overwritten the room
            ' category and type divs from bed info or the query string, so the chosen values are
            ' put back from their hidden fields here, after that call.
            If (HidRcategory.Value <> "") Then
                Div_BedShift_Room_Category.InnerText = HidRcategory.Value
            End If

            If hidRtype.Value <> "" Then

                Div_BedShift_Room_Type.InnerText = hidRtype.Value
            End If

        End If

        ' Both the server Visible flags and client scripts are set so that exactly one patient ID
        ' control shows: the editable textbox in "CA" mode, the read-only div otherwise, with the
        ' Clear button hidden in that case.
        If strCallFrom = "CA" Then
            InfoObject.RunScript(Me, "$('#Div_Patient_ID').css('display','none');", True)
            InfoObject.RunScript(Me, "$('#txtPatientId').focus();", True)
            Me.Div_Patient_ID.Visible = False
            Me.txtPatientId.Visible = True
        Else
            InfoObject.RunScript(Me, "$('#txtPatientId').css('display','none');", True)
            InfoObject.RunScript(Me, "$('#ClearButton').hide();", True)
            Me.txtPatientId.Visible = False
            Me.Div_Patient_ID.Visible = True
        End If

    End Sub
    ''' <summary>
    ''' Any non-empty result from CheckDischarge for the IP number in the header blocks the save
    ''' with a warning; an empty result lets the request through to SaveShiftRequest.
    ''' </summary>
    Protected Sub btSave_Click(sender As Object, e As EventArgs) Handles btSave.Click
        Dim IP_Obj As New Cylaza.Sysatro.CAS.Domain.IPDischargeBLL()
        Dim DisStatus As String = String.Empty
        DisStatus = IP_Obj.CheckDischarge(Div_IP_Number.InnerText)

        If DisStatus <> "" Then
            _genFun.RunScript(Me, "ShowError('Warning','Patient Already Discharged');", False)
            Exit Sub
        Else
            SaveShiftRequest()
        End If

    End Sub
    ''' <summary>
    ''' Rebinds the existing shift requests for the current patient, which in "CA" mode picks up a
    ''' newly typed patient ID.
    ''' </summary>
    Protected Sub btnView_Click(sender As Object, e As EventArgs) Handles btnView.Click

        LoadViewTable()
        RptItemDetails.Visible = True

    End Sub
    ''' <summary>
    ''' Rebinds the bed list for the IP number currently in the header, clearing any checked boxes
    ''' unless exactly one bed is returned.
    ''' </summary>
    Protected Sub btnload_click(sender As Object, e As EventArgs) Handles LoadButton.Click
        LoadBedDetails()
    End Sub
    ''' <summary>
    ''' "ViewRow" loads an existing request into the form for editing: the requested room category
    ''' and type go into both the hidden fields, which ValidatePage and the save read, and the
    ''' visible divs, and hidMode "E" marks the next save or cancel as acting on request
    ''' hidRequestNo.
    ''' </summary>
    Protected Sub RptItemDetails_ItemCommand(source As Object, e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles RptItemDetails.ItemCommand
        Select Case e.CommandName

            Case "ViewRow"

                Dim _reqNumber As String = CType(e.Item.FindControl("hidreqNo"), HtmlInputHidden).Value
                Dim _CurrentBDCode As String = CType(e.Item.FindControl("hidBedCode"), HtmlInputHidden).Value
                Dim _CurrentRtypeCode As String = CType(e.Item.FindControl("hidRTCode"), HtmlInputHidden).Value
                Dim _CurrentRCatCode As String = CType(e.Item.FindControl("hidRCCode"), HtmlInputHidden).Value
                Dim _ReqRtCode As String = CType(e.Item.FindControl("hidReqRtCode"), HtmlInputHidden).Value
                Dim _ReqRcCode As String = CType(e.Item.FindControl("hidReqRcCode"), HtmlInputHidden).Value
                Dim _Occupytype As String = CType(e.Item.FindControl("hidOccupType"), HtmlInputHidden).Value
                Dim _ReqRtName As String = CType(e.Item.FindControl("HidRoomTypeName"), HtmlInputHidden).Value
                Dim _ReqRcName As String = CType(e.Item.FindControl("hidRoomCatName"), HtmlInputHidden).Value
                Dim _ReqRemarks As String = CType(e.Item.FindControl("hidRemarks"), HtmlInputHidden).Value
                Dim _paCode As String = CType(e.Item.FindControl("hidPaCode"), HtmlInputHidden).Value

                Hid_Room_CategoryCode.Value = _ReqRcCode
                Hid_Room_Type.Value = _ReqRtCode
                HidRcategory.Value = _ReqRcName
                hidRtype.Value = _ReqRtName
                Div_BedShift_Room_Category.InnerText = _ReqRcName
                Div_BedShift_Room_Type.InnerText = _ReqRtName
                txtremarks.Value = _ReqRemarks
                hidRequestNo.Value = _reqNumber
                hidMode.Value = "E"
                hidPaCode.Value = _paCode
                Dim _CurBCode As String
                Dim _CurRCatCode As String
                Dim _CurRTcode As String
                Dim _chk As CheckBox
                ' A bed row is checked only when its bed, room category and room type codes all
                ' equal the request's current ones; every other row is unchecked. If no row
                ' matches, nothing is checked and ValidatePage will reject a save until the user
                ' picks a bed.
                For i As Integer = 0 To rptBedList.Items.Count - 1
                    With rptBedList
                        _CurBCode = CType(.Items(i).FindControl("HidBedCode"), HtmlInputHidden).Value
                        _CurRCatCode = CType(.Items(i).FindControl("hidCategoryCode"), HtmlInputHidden).Value
                        _CurRTcode = CType(.Items(i).FindControl("HidRoomTypeCode"), HtmlInputHidden).Value
                        _chk = CType(.Items(i).FindControl("ChkSel"), CheckBox)

                        If _CurBCode.Equals(_CurrentBDCode) AndAlso _CurRCatCode.Equals(_CurrentRCatCode) AndAlso _CurRTcode.Equals(_CurrentRtypeCode) Then
                            _chk.Checked = True
                        Else
                            _chk.Checked = False
                        End If
                    End With
                Next
                btnCancel.Visible = True

        End Select

    End Sub
    ''' <summary>
    ''' The assessment flag is fetched for every bound item, header included, so rows and header
    ''' always agree on whether the assessment column is shown.
    ''' </summary>
    Protected Sub RptItemDetails_ItemDataBound(sender As Object, e As RepeaterItemEventArgs) Handles RptItemDetails.ItemDataBound
        Dim AssessEnabled As String = _InPatBll.GetAssessmentEnabled()
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then

            Dim _AssetStatus As String = CType(e.Item.FindControl("hidAssetStatus"), HtmlInputHidden).Value
            Dim _IpStatus As String = CType(e.Item.FindControl("hidIPStatus"), HtmlInputHidden).Value
            Dim _shiftStatus As String = CType(e.Item.FindControl("hidShiftStatus"), HtmlInputHidden).Value

            ' With assessment enabled, the edit icon needs the asset, IP and shift statuses all
            ' "P". Example: statuses P, P, A hide it. With assessment off, only the IP and shift
            ' statuses must be "P".
            Select Case AssessEnabled
                Case "Y"

                    If _AssetStatus = "P" AndAlso _IpStatus = "P" AndAlso _shiftStatus = "P" Then
                        e.Item.FindControl("imgView").Visible = True
                    Else
                        e.Item.FindControl("imgView").Visible = False
                    End If
                    e.Item.FindControl("tdAssessment").Visible = True

                Case Else

                    If _IpStatus = "P" AndAlso _shiftStatus = "P" Then
                        e.Item.FindControl("imgView").Visible = True
                    Else
                        e.Item.FindControl("imgView").Visible = False
                    End If
                    e.Item.FindControl("tdAssessment").Visible = False
            End Select

        End If
        ' The header's assessment cell follows the same flag as the data rows so the column stays
        ' aligned.
        If e.Item.ItemType = ListItemType.Header Then
            Select Case AssessEnabled
                Case "Y"
                    e.Item.FindControl("tdAssessment").Visible = True
                Case Else
                    e.Item.FindControl("tdAssessment").Visible = False
            End Select
        End If
    End Sub
    Protected Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        CancelShiftRequest()

    End Sub
#Region "Methods"

    ''' <summary>
    ''' Builds the patient header from one of two sources. In "CA" mode it uses the typed ID, looked
    ''' up through GetPatientIPDetails. Otherwise it reads Pt_No, IpNo, AdmitDate, DoCode and
    ''' roomType from the query string. It then fills name, age and bed details from the patient and
    ''' IP lookups.
    ''' </summary>
    Private Sub LoadPatientInfo(ByVal _CallFrom As String)
        Dim sIPNo As String = ""
        Dim sPatientNo As String = ""
        Dim sAdmissionDate As String = ""
        Dim sGender As String = ""

        Dim sDoctorCode As String

        Dim sDoctorName As String

        Dim _GenFunction As New GenFunction()
        Dim Pat_Obj As New PatientBLL()
        Dim IpObj As New InPatientBLL()

        Dim dtPatient As New DataTable
        Dim dtIpBed As New DataTable
        Dim _PatientDetails As New DataTable


        If _CallFrom = "CA" Then

            If Not txtPatientId.Value.Trim() = "" Then

                Dim _PatientBLL As New PatientBLL
                ' The typed ID is normalised through PatientNumberConvert and written back to the
                ' textbox both server-side and by script, so later lookups in SaveShiftRequest,
                ' LoadViewTable and CancelShiftRequest use the converted value.
                txtPatientId.Value = _PatientBLL.PatientNumberConvert(txtPatientId.Value.Trim())
                _GenFunction.RunScript(Me, "$('#txtPatientId').val('" & txtPatientId.Value & "');", True)

                _PatientDetails = Pat_Obj.GetPatientIPDetails(txtPatientId.Value.Trim())

                If _PatientDetails.Rows.Count > 0 Then
                    sPatientNo = _PatientDetails.Rows(0)("PT_NO")
                    sIPNo = _PatientDetails.Rows(0)("IP_NO")
                    sAdmissionDate = _genFun.GetDateString(CDate(_PatientDetails.Rows(0)("IPD_DATE")), "dd/MM/yyyy hh:mm:ss tt")
                    sDoctorCode = _PatientDetails.Rows(0)("DO_CODE")
                Else
                    ' On an unknown ID, ClearControls in "CA" mode empties txtPatientId and calls
                    ' this method again; that call takes the empty-ID branch, which blanks the
                    ' header, so the recursion stops after one level.
                    _GenFunction.RunScript(Me, "ShowError('Warning','Invalid patient ID');", True)
                    ClearControls()
                    _GenFunction.RunScript(Me, "$('#txtPatientId').val('');", True)
                End If
            Else
                Div_Patient_ID.InnerText = ""
                Div_Admission_Date.InnerText = ""
                Div_IP_Number.InnerText = ""
                Div_Patient_Name.InnerHtml = ""
                Div_Doctor_Code.Value = String.Empty
                Div_Admission_Date.InnerText = String.Empty
                Div_Doctor_Name.InnerText = String.Empty
                Div_BedShift_Shift_Date.InnerText = String.Empty
            End If
        Else
            ' A missing query value yields Nothing here; the Length check below then throws, and
            ' the Catch only logs it, leaving the header partly filled.
            sPatientNo = Request("Pt_No")
            sIPNo = Request("IpNo")
            sAdmissionDate = Request("AdmitDate")
            sDoctorCode = Request("DoCode")
            Dim sRoomType As String = Request("roomType")
            Div_BedShift_Room_Type.InnerText = sRoomType
        End If

        Try
            ' GetPatientById is expected to return at least one row; an empty table makes Rows(0)
            ' throw, and that is caught and logged below.
            If sPatientNo.Length > 0 Then
                dtPatient = Pat_Obj.GetPatientById(sPatientNo, "", "", "", "")

                'Patient Number
                Div_Patient_ID.InnerText = sPatientNo

                'Patient Name
                Dim ptName = StrConv((dtPatient.Rows(0)("PTC_PTNAME")).ToString().Replace("..", "."), VbStrConv.ProperCase)

                'Admission Date
                Div_Admission_Date.InnerText = sAdmissionDate

                'Ip Number
                Div_IP_Number.InnerText = sIPNo

                ' Gender
                sGender = dtPatient.Rows(0)("Gender") + "/"

                If dtPatient.Rows(0)("PTN_YEARAGE") > 0 Then
                    If sGender <> "" Then
                        sGender = sGender + " "
                    End If
                    sGender = sGender & dtPatient.Rows(0)("PTN_YEARAGE") & "Y"
                End If

                If dtPatient.Rows(0)("PTN_MONTHAGE") > 0 Then
                    If sGender <> "" Then
                        sGender = sGender + " "
                    End If
                    sGender = sGender & dtPatient.Rows(0)("PTN_MONTHAGE") & "M"
                End If

                If dtPatient.Rows(0)("PTN_DAYAGE") > 0 Then
                    If sGender <> "" Then
                        sGender = sGender + " "
                    End If
                    sGender = sGender & dtPatient.Rows(0)("PTN_DAYAGE") & "D"
                End If

                Div_Patient_Name.InnerHtml = ptName & "&nbsp;,&nbsp;  " & "<span>" & sGender & "</span>"

            End If

            Dim _dateGenFunction As New GenFunction
            Dim _AdmissionDate As DateTime = Nothing
            Dim _boolOccupied As Boolean = False

            ' Bed info overrides the admission date taken from the query string or the IPD_DATE
            ' lookup, and supplies the doctor code used as a fallback when DoCode is absent from
            ' the query.
            If sIPNo.Length > 0 Then
                dtIpBed = IpObj.GetPatientBedInfoById(sIPNo, "")

                If dtIpBed.Rows.Count > 0 Then

                    'Doctor code
                    Div_Doctor_Code.Value = dtIpBed.Rows(0)("Doctor_Code")

                    'Admission Date
                    sAdmissionDate = dtIpBed.Rows(0)("Admission_Date")

                    Div_Admission_Date.InnerText = _dateGenFunction.GetDateString(dtIpBed.Rows(0)("Admission_Date"), "dd/MM/yyyy hh:mm:ss tt")

                    'Doctor Name
                    sDoctorName = dtIpBed.Rows(0)("Doctor_Name")
                    Div_Doctor_Name.InnerText = "Dr. " + sDoctorName

                    'Location
                    Dim NursingStation As String = dtIpBed.Rows(0)("Nursing_Station")
                    ' A null room category description is shown as empty text rather than failing
                    ' the conversion.
                    Div_BedShift_Room_Category.InnerHtml = IIf(IsDBNull(dtIpBed.Rows(0)("RCC_DESC")), "", dtIpBed.Rows(0)("RCC_DESC"))

                    'Bed Number
                    Dim BedNo As String = dtIpBed.Rows(0)("Bed_Number")
                    Dim RoomType As String = dtIpBed.Rows(0)("Room_Type")
                    Dim OccupyBy As String = dtIpBed.Rows(0)("Occupy_By")
                    If OccupyBy.Equals("P") Then
                    End If
                    Dim OcuppyDate As String = dtIpBed.Rows(0)("Occupy_DATE")

                End If

                ' The shift date is the server's current time, written in the same pattern that
                ' SaveShiftRequest and CancelShiftRequest pass to ConvertToDate, so the two format
                ' strings must stay identical.
                Div_BedShift_Shift_Date.InnerText = DateTime.Now.ToString("dd/MM/yyyy hh:mm:ss tt")
            End If

        Catch ex As Exception
            Dim _LogFunction = New GenFunction
            _LogFunction.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub
    ''' <summary>
    ''' Reads the IP number from the header div, so it must run after LoadPatientInfo in the same
    ''' request. An empty IP number still goes to the lookup.
    ''' </summary>
    Private Sub LoadBedDetails()

        Dim _CurrentIPNo As String = ""
        _CurrentIPNo = Div_IP_Number.InnerText
        Try
            _DataList = _InPatBll.GetBedDetailsOfPatientByIpNo(_CurrentIPNo)
            rptBedList.DataSource = _DataList
            rptBedList.DataBind()

            ' With exactly one bed row, that row is pre-checked so ValidatePage's one-bed rule is
            ' already met; with several rows the user must choose.
            If rptBedList.Items.Count = 1 Then
                For i As Integer = 0 To rptBedList.Items.Count - 1
                    With rptBedList
                        CType(.Items(i).FindControl("ChkSel"), CheckBox).Checked = True
                    End With
                Next
            End If
            If Request("from") <> "IP" Then
                txtsearch.Focus()
            End If
        Catch ex As Exception
            Dim _GenFunction = New GenFunction
            _GenFunction.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' An empty message clears and hides divMessage; otherwise the text is shown and, when
    ''' bAutoHide is set, fades out after 6000 ms. The message is inserted into the script as-is.
    ''' </summary>
    Private Sub ShowMessage(ByVal sMessage As String, Optional ByVal bAutoHide As Boolean = True)
        Dim InfoObject As New GenFunction
        Dim _Script As String

        If sMessage = "" Then
            _Script = "$('#divMessage').html('').hide();"
        Else
            _Script = "$('#divMessage').html('" & sMessage & "');$('#divMessage').show();"
            If bAutoHide Then
                _Script += "$('#divMessage').delay(6000).fadeOut('slow');"
            End If
        End If

        InfoObject.RunScript(Me, _Script, False)
    End Sub
    ''' <summary>
    ''' Gathers patient, IP and doctor identifiers for the current mode, validates the form, copies
    ''' the checked bed row into BedShiftReqDto, then calls SaveBedShiftRequest. Any exception is
    ''' logged and its message shown as a warning.
    ''' </summary>
    Private Sub SaveShiftRequest()
        Try
            Dim strCallFrom As String = ""
            Dim strRet As Object
            Dim Pat_Bll As New Cylaza.Sysatro.CAS.Domain.PatientBLL()
            Dim _dtPatDetail As New DataTable
            Dim patId As String = ""
            Dim ipnum As String = ""
            Dim doCode As String = ""
            strCallFrom = Request("from")

            ' In "CA" mode, an ID with no IP details leaves patId, ipnum and doCode empty, yet
            ' saving still proceeds once ValidatePage passes.
            If strCallFrom = "CA" Then
                _dtPatDetail = Pat_Bll.GetPatientIPDetails(txtPatientId.Value.Trim())
                If (_dtPatDetail.Rows.Count > 0) Then
                    patId = txtPatientId.Value.Trim()
                    ipnum = _dtPatDetail.Rows(0)("IP_NO")
                    doCode = _dtPatDetail.Rows(0)("DO_CODE")
                End If

            Else
                ' Outside "CA" mode, Pt_No and IpNo must be in the query string; if either is
                ' missing, Trim throws and the Catch below reports it. DoCode falls back to the
                ' doctor code that LoadPatientInfo stored from the bed info.
                patId = Request("Pt_No").Trim()
                ipnum = Request("IpNo").Trim()
                If Request("DoCode") Is Nothing Then
                    doCode = Div_Doctor_Code.Value
                Else
                    doCode = Request("DoCode").Trim()
                End If
            End If

            If ValidatePage() Then
                Dim ChkSel As CheckBox

                ' ValidatePage has ensured exactly one checked box, so only that row's codes end
                ' up in the DTO.
                For i As Integer = 0 To rptBedList.Items.Count - 1

                    With rptBedList
                        ChkSel = CType(.Items(i).FindControl("ChkSel"), CheckBox)

                        If ChkSel.Checked = True Then
                            BedShiftReqDto.PatientNo = patId
                            BedShiftReqDto.IpNumber = ipnum
                            BedShiftReqDto.CurrentBDCode = CType(.Items(i).FindControl("HidBedCode"), HtmlInputHidden).Value.Trim()
                            BedShiftReqDto.CurrentNSCode = CType(.Items(i).FindControl("HidNurCode"), HtmlInputHidden).Value.Trim()
                            BedShiftReqDto.CurrentRCategoryCode = CType(.Items(i).FindControl("hidCategoryCode"), HtmlInputHidden).Value.Trim()
                            BedShiftReqDto.CurrentRTypeCode = CType(.Items(i).FindControl("HidRoomTypeCode"), HtmlInputHidden).Value
                            BedShiftReqDto.CancelStat = "N"
                            BedShiftReqDto.AllocationType = CType(.Items(i).FindControl("hidOccupyBy"), HtmlInputHidden).Value.Trim()

                            BedShiftReqDto.IpAppStatus = "P"
                            ' Session keys HoCode and UserCode must be set; a missing one throws
                            ' on ToString and ends in the Catch.
                            BedShiftReqDto.MultiHospitalCode = Session("HoCode").ToString().Trim()
                            BedShiftReqDto.RequiredRCategoryCode = Hid_Room_CategoryCode.Value
                            BedShiftReqDto.RequiredRTypeCode = Hid_Room_Type.Value
                            BedShiftReqDto.RoomICU = hidRTypeICU.Value
                            BedShiftReqDto.UserCode = Session("UserCode").ToString().Trim()
                            BedShiftReqDto.ShiftStatus = "P"
                            BedShiftReqDto.Remarks = txtremarks.Value
                            BedShiftReqDto.DoCode = doCode
                            _genFun.ConvertToDate(Div_BedShift_Shift_Date.InnerText, BedShiftReqDto.ReqDate, "dd/MM/yyyy hh:mm:ss tt")
                        End If
                    End With

                Next

                ' Edit mode, set by the ViewRow command, sends the existing request number and the
                ' row's hidPaCode value so the business layer acts on that request rather than
                ' adding a new one.
                If hidMode.Value = "E" Then
                    BedShiftReqDto.SerialNo = hidRequestNo.Value.Trim()
                    BedShiftReqDto.EditMode = "E"
                    BedShiftReqDto.PACode = hidPaCode.Value.Trim()
                End If
                ' PdcSlno and Cmodule are optional query values, copied only when present.
                If (Request("PdcSlno") <> Nothing) Then
                    BedShiftReqDto.Pdc_slno = Request("PdcSlno")
                End If
                If Request("Cmodule") <> Nothing Then
                    BedShiftReqDto.pagefrom = Request("Cmodule").Trim()
                End If

                strRet = _InPatBll.SaveBedShiftRequest(BedShiftReqDto)

                ' Only the exact text "Success" counts as saved; any other returned text is shown
                ' to the user as the warning message.
                If strRet = "Success" Then
                    _genFun.RunScript(Me, "ShowError('Info','Data Saved Successfully');", False)
                    ' ClearControls runs before the rebinds so edit mode and the hidden room
                    ' choices are reset, and the refreshed lists then show the new request and the
                    ' reset bed selection.
                    ClearControls()
                    LoadViewTable()
                    LoadBedDetails()
                    btnCancel.Visible = False
                    If Request("from") = "IP" Then
                        ' Relies on the generated client ID of the first bed checkbox being
                        ' rptBedList_ChkSel_0.
                        _genFun.RunScript(Me, "$('#rptBedList_ChkSel_0').focus();", False)
                    End If
                Else

                    _genFun.RunScript(Me, "ShowError('Warning','" + strRet + "')", False)
                End If
            End If
        Catch ex As Exception
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & System.Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFun.RunScript(Me, "ShowError('Warning','" + ex.Message + "')", False)
        End Try

    End Sub
    ''' <summary>
    ''' Checks run in a fixed order, and the first failure shows its warning and returns False:
    ''' patient ID (only in "CA" mode), then exactly one checked bed, then room type, then room
    ''' category.
    ''' </summary>
    Private Function ValidatePage() As Boolean

        Dim strCallFrom As String = ""

        strCallFrom = Request("from")
        If strCallFrom = "CA" Then
            If txtPatientId.Value = "" Then
                _genFun.RunScript(Me, "ShowError('Warning','Enter Patient ID')", False)
                txtPatientId.Focus()
                Return False
            End If
        End If

        Dim _RowCount As New ArrayList
        With rptBedList
            ' Counts every CheckBox that GetAllControlsByTypes returns for rptBedList; zero or two
            ' or more checked both fail. Example: two boxes checked gives a count of 2 and the
            ' "Please Select Bed" warning.
            For Each _chk As CheckBox In ExtensionsList.GetAllControlsByTypes(Of CheckBox)(rptBedList)
                If _chk.Checked = True Then
                    _RowCount.Add(1)

                End If
            Next
            If _RowCount.Count <> 1 Then

                _genFun.RunScript(Me, "ShowError('Warning','Please Select Bed');", False)
                If .Items.Count > 0 Then
                    Dim _CurCheck As CheckBox = CType(.Items(0).FindControl("ChkSel"), CheckBox)
                    _CurCheck.Focus()
                End If
                Dim _Ccheck As CheckBox

                ' Every bed checkbox is outlined in red by script, not just the first one that
                ' receives focus.
                For i As Integer = 0 To rptBedList.Items.Count - 1
                    With rptBedList
                        _Ccheck = CType(.Items(i).FindControl("ChkSel"), CheckBox)

                        _genFun.RunScript(Me, "$('#" & _Ccheck.ClientID & "').css('border','1px solid red')", False)
                    End With
                Next
                Return False
            End If
        End With

        If Hid_Room_Type.Value = "" Then
            _genFun.RunScript(Me, "ShowError('Warning','Please Select Room Type')", False)
            _genFun.RunScript(Me, "$('#Div_BedShift_Room_Type').css('border',' 1px solid red')", False)
            _genFun.RunScript(Me, "$('#Div_BedShift_Room_Category').css('border',' 1px solid red')", False)

            txtsearch.Focus()
            Return False

        End If

        If Hid_Room_CategoryCode.Value = "" Then

            _genFun.RunScript(Me, "ShowError('Warning','Please Select Admission Category')", False)

            txtsearch.Focus()
            Return False

        End If


        Return True
    End Function

    ''' <summary>
    ''' Resets the room choice, remarks, edit mode and bed checkboxes. In "CA" mode it also empties
    ''' the typed patient ID and reloads the header with it, which blanks the patient details.
    ''' </summary>
    Public Sub ClearControls()

        Hid_Room_CategoryCode.Value = String.Empty
        Hid_Room_Type.Value = String.Empty
        txtremarks.Value = String.Empty

        HidRcategory.Value = String.Empty
        hidRtype.Value = String.Empty
        hidRTypeICU.Value = String.Empty
        Div_BedShift_Room_Category.InnerText = String.Empty
        Div_BedShift_Room_Type.InnerText = String.Empty

        hidMode.Value = ""
        hidRequestNo.Value = ""
        Dim _Ccheck As CheckBox

        For i As Integer = 0 To rptBedList.Items.Count - 1
            With rptBedList
                _Ccheck = CType(.Items(i).FindControl("ChkSel"), CheckBox)
                _Ccheck.Checked = False
            End With
        Next

        If Request("from") = "CA" Then
            Dim clobj As New GenFunction
            clobj.RunScript(Me, "$('#Div_Patient_ID').css('display','none');", True)
            clobj.RunScript(Me, "$('#txtPatientId').focus();", True)
            Me.txtPatientId.Value = String.Empty

            LoadPatientInfo("CA")
        End If

    End Sub
    ''' <summary>
    ''' Binds RptItemDetails to the existing shift requests for the current patient and IP number.
    ''' In "CA" mode, an ID with no IP details passes empty strings to GetDetailsForShiftRequest;
    ''' outside it, Pt_No and IpNo must be in the query string or Trim throws.
    ''' </summary>
    Private Sub LoadViewTable()
        Dim strCallFrom As String = ""
        Dim patId As String = ""
        Dim ipnum As String = ""
        Dim _dtPatDetail As New DataTable
        Dim Pat_Bll As New Cylaza.Sysatro.CAS.Domain.PatientBLL()
        strCallFrom = Request("from")
        If strCallFrom = "CA" Then

            _dtPatDetail = Pat_Bll.GetPatientIPDetails(txtPatientId.Value.Trim())
            If (_dtPatDetail.Rows.Count > 0) Then
                patId = txtPatientId.Value.Trim()
                ipnum = _dtPatDetail.Rows(0)("IP_NO")
            End If

        Else
            patId = Request("Pt_No").Trim()
            ipnum = Request("IpNo").Trim()
        End If

        Dim _DataList As New DataTable
        _DataList = _InPatBll.GetDetailsForShiftRequest(patId, ipnum, Session("HoCode"))
        RptItemDetails.DataSource = _DataList
        RptItemDetails.DataBind()

    End Sub
    ''' <summary>
    ''' Sends the same DTO shape as SaveShiftRequest through SaveBedShiftRequest, but with
    ''' CancelStat "Y" and CancelMode "C". The button is shown after a "ViewRow" command has loaded
    ''' a request, and it is hidden again after a successful save or cancel.
    ''' </summary>
    Private Sub CancelShiftRequest()
        Dim strCallFrom As String = ""
        Dim Pat_Bll As New Cylaza.Sysatro.CAS.Domain.PatientBLL()
        Dim _dtPatDetail As New DataTable
        Dim patId As String = ""
        Dim ipnum As String = ""
        Dim doCode As String = ""

        strCallFrom = Request("from")

        ' Unlike SaveShiftRequest, no Try block surrounds this method, so an exception from the
        ' lookups, session reads or save propagates out of btnCancel_Click.
        If strCallFrom = "CA" Then
            _dtPatDetail = Pat_Bll.GetPatientIPDetails(txtPatientId.Value.Trim())

            If (_dtPatDetail.Rows.Count > 0) Then
                patId = txtPatientId.Value.Trim()
                ipnum = _dtPatDetail.Rows(0)("IP_NO")
                doCode = _dtPatDetail.Rows(0)("DO_CODE")
            End If
        Else
            patId = Request("Pt_No").Trim()
            ipnum = Request("IpNo").Trim()
            If Request("DoCode") Is Nothing Then
                doCode = Div_Doctor_Code.Value
            Else
                doCode = Request("DoCode").Trim()
            End If
        End If

        ' ValidatePage also applies here, so cancelling needs the room type and category, which
        ' the "ViewRow" command fills from the selected request.
        If ValidatePage() Then
            Dim ChkSel As CheckBox

            For i As Integer = 0 To rptBedList.Items.Count - 1
                With rptBedList
                    ChkSel = CType(.Items(i).FindControl("ChkSel"), CheckBox)
                    If ChkSel.Checked = True Then
                        BedShiftReqDto.PatientNo = patId
                        BedShiftReqDto.IpNumber = ipnum
                        BedShiftReqDto.CurrentBDCode = CType(.Items(i).FindControl("HidBedCode"), HtmlInputHidden).Value.Trim()
                        BedShiftReqDto.CurrentNSCode = CType(.Items(i).FindControl("HidNurCode"), HtmlInputHidden).Value.Trim()
                        BedShiftReqDto.CurrentRCategoryCode = CType(.Items(i).FindControl("hidCategoryCode"), HtmlInputHidden).Value.Trim()
                        BedShiftReqDto.CurrentRTypeCode = CType(.Items(i).FindControl("HidRoomTypeCode"), HtmlInputHidden).Value
                        BedShiftReqDto.CancelStat = "Y"
                        BedShiftReqDto.AllocationType = CType(.Items(i).FindControl("hidOccupyBy"), HtmlInputHidden).Value.Trim()
                        BedShiftReqDto.IpAppStatus = "P"
                        BedShiftReqDto.MultiHospitalCode = Session("HoCode").ToString().Trim()
                        BedShiftReqDto.RequiredRCategoryCode = Hid_Room_CategoryCode.Value
                        BedShiftReqDto.RequiredRTypeCode = Hid_Room_Type.Value
                        BedShiftReqDto.UserCode = Session("UserCode").ToString().Trim()
                        BedShiftReqDto.ShiftStatus = "P"
                        BedShiftReqDto.Remarks = txtremarks.Value
                        _genFun.ConvertToDate(Div_BedShift_Shift_Date.InnerText, BedShiftReqDto.ReqDate, "dd/MM/yyyy hh:mm:ss tt")
                    End If
                End With
            Next
            ' The request number and hidPaCode value from the "ViewRow" command identify which
            ' existing request is cancelled.
            If hidMode.Value = "E" Then
                BedShiftReqDto.SerialNo = hidRequestNo.Value.Trim()
                BedShiftReqDto.EditMode = "E"
                BedShiftReqDto.PACode = hidPaCode.Value.Trim()
            End If

            BedShiftReqDto.CancelMode = "C"
            Dim strRet As Object = _InPatBll.SaveBedShiftRequest(BedShiftReqDto)

            ' As with saving, only the exact text "Success" is treated as done; the lists are then
            ' rebound and the form reset.
            If (strRet = "Success") Then

                _genFun.RunScript(Me, "ShowError('Info','Request Cancelled Successfully');", False)
                ClearControls()
                LoadViewTable()
                LoadBedDetails()
                btnCancel.Visible = False
            Else
                _genFun.RunScript(Me, "ShowError('Warning','" + strRet + "')", False)
            End If
        End If
    End Sub

#End Region


End Class
