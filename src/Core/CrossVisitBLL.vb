Imports Cylaza.Sysatro.CAS.Domain

Namespace Cylaza.Sysatro.CAS.Core
    Public Class CrossVisitBLL

        ''' <summary>The admission's cross visits, oldest first, with the columns the page's list binds.</summary>
        Public Function GetAllVisitByIpNo(sIpNo As String) As DataTable
            ' SlNo numbers the rows 1, 2, 3… in the same req_no order as the final ORDER BY, so it
            ' is only a display position; ReqNo is the key that edits and cancels use. The inner
            ' join to doctors leaves out any visit whose doctor code has no doctors row. The left
            ' join keeps visits without a user, with UserName then DBNull. The date is formatted
            ' in SQL, so the page receives text rather than a date.
            Return Db.Query("SELECT row_number() OVER (ORDER BY c.req_no) AS ""SlNo"", c.req_no AS ""ReqNo"", " &
                            "d.do_name AS ""DocName"", c.do_code AS ""DoCode"", c.reason AS ""Reason"", " &
                            "c.visit_code AS ""VisitCode"", to_char(c.visit_date, 'DD/MM/YYYY') AS ""VisitDate"", " &
                            "c.status AS ""Status"", c.ipop AS ""IPOP"", u.user_name AS ""UserName"" " &
                            "FROM cross_visits c JOIN doctors d ON d.do_code = c.do_code " &
                            "LEFT JOIN users u ON u.user_code = c.user_code " &
                            "WHERE c.ip_no = @p0 ORDER BY c.req_no", sIpNo)
        End Function

        ''' <summary>Adds (IsSaved), changes (IsEdited) or cancels (IsRemoved) an entry; True when the database took it.</summary>
        Public Function SaveCrossVisitEntry(oDto As CrossVisitDto) As Boolean
            ' Stays 0 when none of the three flags is set, so the method then returns False
            ' without touching the database.
            Dim iRows As Integer
            ' The flags are tested in this order, and only the first one set acts, so a DTO with
            ' both IsSaved and IsEdited set inserts.
            If oDto.IsSaved Then
                ' A new row always starts with status 'P' and an empty ipop, and req_no is not
                ' supplied here. The visit code is stored as the DTO carries it, and nothing in
                ' this method checks that it is unused.
                iRows = Db.Execute("INSERT INTO cross_visits (ip_no, pt_no, do_code, visit_code, visit_date, reason, status, ipop, user_code, ho_code) " &
                                   "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, 'P', '', @p6, @p7)",
                                   oDto.IpNo, oDto.Patient_No, oDto.DoCode, oDto.Cross_Visit_Code, oDto.Cross_Visit_Date,
                                   oDto.Cross_Visit_Reason, oDto.UserCode, oDto.MultiHospitalCode)
            ElseIf oDto.IsEdited Then
                ' Only doctor, date and reason change, and the WHERE has no status condition. CInt
                ' throws on a key that is not an integer string before any SQL runs.
                iRows = Db.Execute("UPDATE cross_visits SET do_code = @p0, visit_date = @p1, reason = @p2 WHERE req_no = @p3",
                                   oDto.DoCode, oDto.Cross_Visit_Date, oDto.Cross_Visit_Reason, CInt(oDto.Cross_Visit_SlNo))
            ElseIf oDto.IsRemoved Then
                ' Cancelling keeps the row and only sets status 'C', so the entry still appears in
                ' GetAllVisitByIpNo.
                iRows = Db.Execute("UPDATE cross_visits SET status = 'C' WHERE req_no = @p0", CInt(oDto.Cross_Visit_SlNo))
            End If
            ' True when at least one row was affected; an edit or cancel whose req_no matches no
            ' row gives False, while database errors surface as exceptions.
            Return iRows > 0
        End Function

    End Class
End Namespace
