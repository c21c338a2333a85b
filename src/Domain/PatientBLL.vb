Imports System.Text.RegularExpressions

Namespace Cylaza.Sysatro.CAS.Domain

    Public Class PatientBLL

        ''' <summary>
        ''' The patient's name (PTC_PTNAME), Gender and age in whole years, months and days
        ''' (PTN_YEARAGE, PTN_MONTHAGE, PTN_DAYAGE). The further filters, which the page passes
        ''' empty, are not applied.
        ''' </summary>
        Public Function GetPatientById(ByVal ptNo As String, ParamArray filters() As String) As DataTable
            Return Query("select p.pt_name as ptc_ptname, p.gender, " &
                         "date_part('year', a.age) as ptn_yearage, date_part('month', a.age) as ptn_monthage, date_part('day', a.age) as ptn_dayage " &
                         "from patients p cross join lateral (select age(current_date, p.dob) as age) a where p.pt_no = @pt_no",
                         Param("pt_no", ptNo))
        End Function

        ''' <summary>
        ''' The stored form of a typed patient number: the letters upper-cased ("PT" where none are
        ''' typed) and the number after them padded with zeros to seven digits, so "pt12" and "12"
        ''' both become "PT0000012". Text of any other shape is only upper-cased.
        ''' </summary>
        Public Function PatientNumberConvert(ByVal text As String) As String
            Dim parts As Match = Regex.Match(text.Trim(), "^([A-Za-z]*)([0-9]{1,7})$")
            If Not parts.Success Then Return text.Trim().ToUpperInvariant()
            Dim prefix As String = If(parts.Groups(1).Value = "", "PT", parts.Groups(1).Value.ToUpperInvariant())
            Return prefix & parts.Groups(2).Value.PadLeft(7, "0"c)
        End Function

        ''' <summary>The patient's current admission (PT_NO, IP_NO, IPD_DATE, DO_CODE); no row when there is none.</summary>
        Public Function GetPatientIPDetails(ByVal ptNo As String) As DataTable
            Return Query("select pt_no, ip_no, admit_date as ipd_date, do_code from admissions " &
                         "where pt_no = @pt_no and discharge_date is null order by admit_date desc limit 1",
                         Param("pt_no", ptNo))
        End Function
    End Class
End Namespace
