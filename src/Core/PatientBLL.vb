Namespace Cylaza.Sysatro.CAS.Core
    Public Class PatientBLL

        ''' <summary>The patient's name, gender and age in years, months and days from the date of birth.
        ''' The page passes the other arguments empty; nothing here reads them.</summary>
        Public Function GetPatientById(sPatientNo As String, ParamArray sUnused() As String) As DataTable
            Return Db.Query("SELECT p.pt_name AS ""PTC_PTNAME"", p.gender AS ""Gender"", " &
                            "date_part('year', age(current_date, p.dob))::int AS ""PTN_YEARAGE"", " &
                            "date_part('month', age(current_date, p.dob))::int AS ""PTN_MONTHAGE"", " &
                            "date_part('day', age(current_date, p.dob))::int AS ""PTN_DAYAGE"" " &
                            "FROM patients p WHERE p.pt_no = @p0", sPatientNo)
        End Function

    End Class
End Namespace
