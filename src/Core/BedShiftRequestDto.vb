Namespace Cylaza.Sysatro.CAS.Core

    ''' <summary>
    ''' One bed shift request as the page hands it to InPatientBLL.SaveBedShiftRequest.
    ''' </summary>
    Public Class BedShiftRequestDto
        Public Property PatientNo As String
        Public Property IpNumber As String
        Public Property CurrentBDCode As String
        Public Property CurrentNSCode As String
        Public Property CurrentRCategoryCode As String
        Public Property CurrentRTypeCode As String
        ''' <summary>"P" patient bed, "B" bystander bed.</summary>
        Public Property AllocationType As String
        Public Property RequiredRCategoryCode As String
        Public Property RequiredRTypeCode As String
        Public Property RoomICU As String
        Public Property Remarks As String
        Public Property DoCode As String
        Public Property UserCode As String
        Public Property MultiHospitalCode As String
        Public Property ReqDate As DateTime
        Public Property CancelStat As String
        Public Property IpAppStatus As String
        Public Property ShiftStatus As String
        Public Property Pdc_slno As String
        Public Property pagefrom As String
        ''' <summary>"E" with SerialNo: change that request instead of storing a new one.</summary>
        Public Property EditMode As String
        Public Property SerialNo As String
        Public Property PACode As String
        ''' <summary>"C" with SerialNo: cancel that request.</summary>
        Public Property CancelMode As String
    End Class
End Namespace
