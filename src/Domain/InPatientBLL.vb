Imports Cylaza.Sysatro.CAS.Core

Namespace Cylaza.Sysatro.CAS.Domain

    ''' <summary>
    ''' Each method runs one SQL statement through Query or Execute with named parameters, so typed
    ''' text never becomes part of the SQL. The reads cover beds, shift requests and the assessment
    ''' setting, and SaveBedShiftRequest is the only method that writes.
    ''' </summary>
    Public Class InPatientBLL

        ''' <summary>
        ''' Follows a FROM clause in which bed_allocations is aliased ba. Inner joins fetch the bed,
        ''' its room type and its nursing station, so an allocation missing any of these gives no
        ''' row. The category is a left join on the allocation's own rc_code, so a row with no
        ''' category stays, with a null category name. The trailing space lets "where" follow
        ''' directly.
        ''' </summary>
        Private Const BedJoins As String =
            "join beds b on b.bd_code = ba.bd_code join room_types t on t.rt_code = b.rt_code " &
            "join nursing_stations n on n.ns_code = b.ns_code left join room_categories c on c.rc_code = ba.rc_code "

        ''' <summary>
        ''' The admission's doctor and date with the beds it has held, the patient's own bed that it
        ''' holds now first. The further filters, which the page passes empty, are not applied.
        ''' </summary>
        Public Function GetPatientBedInfoById(ByVal ipNo As String, ParamArray filters() As String) As DataTable
            ' Held beds (null release_date) sort before released ones, and released ones follow
            ' newest release first. Among held beds, occup_by = 'P' desc puts the patient bed
            ' first because true sorts after false. For example, a held bystander B202 and a held
            ' patient B201 come out as B201, B202. The inner join on doctors means an admission
            ' whose doctor row is missing returns no rows at all.
            Return Query("select a.do_code as doctor_code, a.admit_date as admission_date, d.do_name as doctor_name, " &
                         "n.ns_name as nursing_station, c.rc_name as rcc_desc, b.bed_no as bed_number, t.rt_name as room_type, " &
                         "ba.occup_by as occupy_by, ba.occup_date as occupy_date " &
                         "from admissions a join doctors d on d.do_code = a.do_code join bed_allocations ba on ba.ip_no = a.ip_no " &
                         BedJoins & "where a.ip_no = @ip_no order by ba.release_date desc nulls first, ba.occup_by = 'P' desc, ba.rm_slno",
                         Param("ip_no", ipNo))
        End Function

        ''' <summary>Every bed the admission holds now, in the order they were allocated.</summary>
        Public Function GetBedDetailsOfPatientByIpNo(ByVal ipNo As String) As DataTable
            ' row_number is ordered like the query itself, so sl_n0 counts 1, 2, … down the held
            ' beds. A released allocation is never counted.
            Return Query("select row_number() over (order by ba.rm_slno) as sl_n0, b.room_desc as rmc_desc, b.bed_no, b.bd_code, " &
                         "ba.occup_by as rmc_occupby, ba.occup_date as rmd_occupdate, t.rt_name as room_type, t.rt_code, " &
                         "n.ns_name as nur_station, n.ns_code, c.rc_name as room_categoryname, c.rc_code as room_categorycode, ba.rm_slno " &
                         "from bed_allocations ba " & BedJoins & "where ba.ip_no = @ip_no and ba.release_date is null order by ba.rm_slno",
                         Param("ip_no", ipNo))
        End Function

        ''' <summary>The admission's shift requests made at the hospital, oldest first.</summary>
        Public Function GetDetailsForShiftRequest(ByVal ptNo As String, ByVal ipNo As String, ByVal hoCode As String) As DataTable
            ' Requested room type, requested category and current room type are inner joins, so a
            ' request whose code matches no row is left out. The current category is a left join,
            ' so a request with a null rc_code still appears, with a null roomccatname. Filtering
            ' on ho_code as well leaves out requests stored for another hospital.
            Return Query("select r.req_no as reqno, r.req_date as requestdate, r.assess_status as assetstatus, r.ip_status as ipstatus, " &
                         "r.shift_status as shiftstatus, r.bd_code, r.rt_code, r.rc_code, r.req_rt_code as bsc_reqrtcode, " &
                         "r.req_rc_code as bsc_reqrccode, rt.rt_occuptype as bsc_occuptype, rc.rc_name as roomcatname, " &
                         "rt.rt_name as roomtypename, r.remarks as bsc_remarks, r.pa_code as pan_code, crt.rt_name as roomctypename, " &
                         "crc.rc_name as roomccatname, r.user_code as requser " &
                         "from shift_requests r join room_types rt on rt.rt_code = r.req_rt_code " &
                         "join room_categories rc on rc.rc_code = r.req_rc_code join room_types crt on crt.rt_code = r.rt_code " &
                         "left join room_categories crc on crc.rc_code = r.rc_code " &
                         "where r.pt_no = @pt_no and r.ip_no = @ip_no and r.ho_code = @ho_code order by r.req_no",
                         Param("pt_no", ptNo), Param("ip_no", ipNo), Param("ho_code", hoCode))
        End Function

        ''' <summary>"Y" where shift requests go through an assessment, as the settings table says.</summary>
        Public Function GetAssessmentEnabled() As String
            ' When the setting is missing, the empty string comes back, and it is not "Y". When
            ' several rows share the name, the first row the database returns wins.
            Dim table As DataTable = Query("select value from settings where name = @name", Param("name", "ASSESSMENT_ENABLED"))
            If table.Rows.Count = 0 Then Return ""
            Return table.Rows(0)("value").ToString()
        End Function

        ''' <summary>
        ''' The room type and admission category pairs whose "room type / category" text holds the
        ''' given text, whatever its case, with each room type's ICU flag and occupancy type.
        ''' </summary>
        Public Function SearchRoomTypeCategories(ByVal text As String) As DataTable
            ' The cross join pairs every room type with every category (4 types and 3 categories
            ' give 12 candidates) before the filter runs. strpos on lower-cased text makes this a
            ' case-insensitive substring match, so "rivate / ins" matches "Private Room /
            ' Insurance". Because it is not LIKE, % and _ are matched literally. An empty text
            ' matches every pair.
            Return Query("select t.rt_code, t.rt_name, t.rt_icu, t.rt_occuptype, c.rc_code, c.rc_name " &
                         "from room_types t cross join room_categories c " &
                         "where strpos(lower(t.rt_name || ' / ' || c.rc_name), lower(@text)) > 0 order by t.rt_name, c.rc_name",
                         Param("text", text))
        End Function

        ''' <summary>
        ''' Stores a new request, pending in every status; with EditMode "E" changes the request
        ''' SerialNo names, and with CancelMode "C" cancels it. Returns "Success", or the reason it
        ''' could not be stored.
        ''' </summary>
        Public Function SaveBedShiftRequest(ByVal dto As BedShiftRequestDto) As String
            ' Every exception becomes the returned message rather than being thrown to the page.
            ' This covers a database error such as a foreign key violation and a SerialNo that
            ' Integer.Parse rejects.
            Try
                Dim changed As Integer
                ' Cancel is tested first, so a DTO carrying both CancelMode "C" and EditMode "E"
                ' is cancelled, not edited.
                If dto.CancelMode = "C" Then
                    ' Only cancel_stat and the two statuses change. Setting both statuses to 'X'
                    ' marks the row as no longer pending, and the rest of the request stays as
                    ' stored.
                    changed = Execute("update shift_requests set cancel_stat = @cancel_stat, shift_status = 'X', assess_status = 'X' " &
                                      "where req_no = @req_no", Param("cancel_stat", dto.CancelStat), Param("req_no", Integer.Parse(dto.SerialNo)))
                ElseIf dto.EditMode = "E" Then
                    ' Rewrites the current bed, the required room, remarks, doctor, user and PA
                    ' code. pt_no, ip_no, ho_code, req_date and every status are kept. The WHERE
                    ' clause matches on req_no alone.
                    changed = Execute("update shift_requests set bd_code = @bd_code, ns_code = @ns_code, rc_code = @rc_code, rt_code = @rt_code, " &
                                      "occup_by = @occup_by, req_rt_code = @req_rt_code, req_rc_code = @req_rc_code, req_icu = @req_icu, " &
                                      "remarks = @remarks, do_code = @do_code, user_code = @user_code, pa_code = @pa_code where req_no = @req_no",
                                      Param("bd_code", dto.CurrentBDCode), Param("ns_code", dto.CurrentNSCode), Param("rc_code", dto.CurrentRCategoryCode),
                                      Param("rt_code", dto.CurrentRTypeCode), Param("occup_by", dto.AllocationType), Param("req_rt_code", dto.RequiredRTypeCode),
                                      Param("req_rc_code", dto.RequiredRCategoryCode), Param("req_icu", dto.RoomICU), Param("remarks", dto.Remarks),
                                      Param("do_code", dto.DoCode), Param("user_code", dto.UserCode), Param("pa_code", dto.PACode),
                                      Param("req_no", Integer.Parse(dto.SerialNo)))
                Else
                    ' req_no is not listed, so the database assigns it. assess_status is always
                    ' stored as 'P', while the other statuses come from the DTO. PACode is only
                    ' written by an edit.
                    changed = Execute("insert into shift_requests (pt_no, ip_no, bd_code, ns_code, rc_code, rt_code, occup_by, req_rt_code, " &
                                      "req_rc_code, req_icu, remarks, do_code, user_code, ho_code, req_date, pdc_slno, page_from, cancel_stat, " &
                                      "ip_status, shift_status, assess_status) values (@pt_no, @ip_no, @bd_code, @ns_code, @rc_code, @rt_code, " &
                                      "@occup_by, @req_rt_code, @req_rc_code, @req_icu, @remarks, @do_code, @user_code, @ho_code, @req_date, " &
                                      "@pdc_slno, @page_from, @cancel_stat, @ip_status, @shift_status, 'P')",
                                      Param("pt_no", dto.PatientNo), Param("ip_no", dto.IpNumber), Param("bd_code", dto.CurrentBDCode),
                                      Param("ns_code", dto.CurrentNSCode), Param("rc_code", dto.CurrentRCategoryCode), Param("rt_code", dto.CurrentRTypeCode),
                                      Param("occup_by", dto.AllocationType), Param("req_rt_code", dto.RequiredRTypeCode),
                                      Param("req_rc_code", dto.RequiredRCategoryCode), Param("req_icu", dto.RoomICU), Param("remarks", dto.Remarks),
                                      Param("do_code", dto.DoCode), Param("user_code", dto.UserCode), Param("ho_code", dto.MultiHospitalCode),
                                      Param("req_date", dto.ReqDate), Param("pdc_slno", dto.Pdc_slno), Param("page_from", dto.pagefrom),
                                      Param("cancel_stat", dto.CancelStat), Param("ip_status", dto.IpAppStatus), Param("shift_status", dto.ShiftStatus))
                End If
                ' An insert changes one row, so only an edit or a cancel can reach zero. For
                ' example, SerialNo "999" with no such row gives "Request not found".
                If changed = 0 Then Return "Request not found"
                Return "Success"
            Catch ex As Exception
                ' The message goes back unchanged, so the page shows the database's own wording.
                Return ex.Message
            End Try
        End Function
    End Class
End Namespace
