Namespace Cylaza.Sysatro.CAS.Core
    Public Class InPatientBLL

        ''' <summary>The admission's date, admitting doctor, nursing station, bed and room.</summary>
        Public Function GetPatientBedInfoById(sIpNo As String, sUnused As String) As DataTable
            Return Db.Query("SELECT a.admission_date AS ""Admission_Date"", d.do_name AS ""Doctor_Name"", " &
                            "a.nursing_station AS ""Nursing_Station"", a.bed_number AS ""Bed_Number"", " &
                            "a.room_type AS ""Room_Type"", a.room_desc AS ""RMC_DESC"" " &
                            "FROM admissions a JOIN doctors d ON d.do_code = a.do_code WHERE a.ip_no = @p0", sIpNo)
        End Function

        ''' <summary>The code the next saved cross visit takes; reading it uses none up.</summary>
        Public Function GetIPCrossVisitCode() As String
            Return Db.Query("SELECT 'CV' || lpad((COALESCE(MAX(substr(visit_code, 3)::int), 0) + 1)::text, 6, '0') " &
                            "FROM cross_visits WHERE visit_code ~ '^CV[0-9]+$'").Rows(0)(0)
        End Function

    End Class
End Namespace
