Namespace Cylaza.Sysatro.CAS.Domain

    Public Class IPDischargeBLL

        ''' <summary>
        ''' The discharge date of the admission, or an empty string while it is not discharged.
        ''' </summary>
        Public Function CheckDischarge(ByVal ipNo As String) As String
            Dim table As DataTable = Query("select discharge_date from admissions where ip_no = @ip_no and discharge_date is not null",
                                           Param("ip_no", ipNo))
            If table.Rows.Count = 0 Then Return ""
            Return New GenFunction().GetDateString(table.Rows(0)("discharge_date"), "dd/MM/yyyy hh:mm:ss tt")
        End Function
    End Class
End Namespace
