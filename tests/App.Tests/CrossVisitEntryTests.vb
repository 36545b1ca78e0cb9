Imports System.IO
Imports System.Net
Imports System.Net.Http

''' <summary>The page's uses, driven over HTTP against the site that scripts/start.sh serves.</summary>
Public Class CrossVisitEntryTests

    ''' <summary>
    ''' Uses the field names the page posts: HidDocCode carries the doctor code chosen in the
    ''' search, and txtDocName carries the visible name.
    ''' </summary>
    Private Shared Function Entry(sDocCode As String, sDocName As String, sDate As String, sReason As String) As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {
            {"HidDocCode", sDocCode}, {"txtDocName", sDocName}, {"TxtVisitDate", sDate}, {"txtremarks", sReason}}
    End Function

    ''' <summary>Saves a new entry for Dr. Suresh Kumar and returns its row in View Previous.</summary>
    Private Shared Function SaveNew(oPage As PageClient, sReason As String) As ListRow
        ' Tests share one database and keep adding rows, so callers pass a reason made unique with
        ' a GUID, and the new row is found by that reason alone.
        oPage.PostBack("btSave", Entry("D003", "Dr. Suresh Kumar", "20/12/2026", sReason))
        oPage.Click("btnview")
        Return oPage.ListRows().Single(Function(r) r.Reason = sReason)
    End Function

    <Fact>
    Public Sub Opening_the_page_fills_the_banner_and_a_visit_code()
        Dim oPage = PageClient.SignedIn()
        ' Computes the age in whole years. DateDiff counts year boundaries crossed, so on any day
        ' before this year's birthday it counts one year more than has passed, and 1 is taken off.
        Dim iYears As Integer = DateDiff(DateInterval.Year, #3/15/1961#, Today) + If(Today < New Date(Today.Year, 3, 15), -1, 0)

        Assert.Equal("P1001", oPage.DivText("Div_Patient_ID"))
        ' The month and day parts are optional in the pattern, so the test holds whether or not
        ' they are shown. The <span> is matched because DivText returns inner markup as is.
        Assert.Matches("^Rajan\.K Thomas\s+,\s+<span>M/ " & iYears & "Y( \d+M)?( \d+D)?</span>$", oPage.DivText("Div_Patient_Name"))
        Assert.Equal("Dr. Mathew George", oPage.DivText("Div_Doctor_Name"))
        Assert.Equal("IP2026001", oPage.DivText("Div_IP_Number"))
        Assert.Equal("10/12/2026 09:30:00 AM", oPage.DivText("Div_Admission_Date"))
        Assert.Equal("NS-2 West", oPage.DivText("Div_Nursing_Station"))
        Assert.Equal("Private", oPage.DivText("Div_Room_Type"))
        Assert.Equal("Room 204", oPage.DivText("Div_Room"))
        Assert.Equal("B-12", oPage.DivText("Div_Bed_Number"))
        ' CV followed by six digits is the form GetIPCrossVisitCode builds with lpad.
        Assert.Matches("^CV\d{6}$", oPage.InputValue("TxtVisit"))
        Assert.Contains("DrawDatePicker();", oPage.Html)
    End Sub

    <Fact>
    Public Sub Without_a_session_the_page_sends_to_sign_in_and_back()
        ' Redirects are not followed, so the 302 itself can be checked.
        Dim oPage As New PageClient(bFollowRedirects:=False)
        Dim oResponse = oPage.Send(HttpMethod.Get, PageClient.PagePath)

        Assert.Equal(HttpStatusCode.Found, oResponse.StatusCode)
        ' ReturnUrl is the page's raw URL, URL-encoded, as CheckSession builds it.
        Assert.Equal("/Login.aspx?ReturnUrl=" & Web.HttpUtility.UrlEncode(PageClient.PagePath), oResponse.Headers.Location.OriginalString)
        ' Signing in with that ReturnUrl leads back to the same page.
        Assert.Equal("P1001", PageClient.SignedIn().DivText("Div_Patient_ID"))
    End Sub

    <Fact>
    Public Sub View_Previous_lists_the_entries_with_Edit_and_Cancel_only_on_pending_ones()
        Dim oPage = PageClient.SignedIn()
        ' The list stays empty until View Previous is clicked.
        Assert.Empty(oPage.ListRows())

        oPage.Click("btnview")
        Dim rows = oPage.ListRows()

        ' Cell order is: 0 SlNo, 1 ReqNo, 2 doctor, 3 reason, 4 date, 5 status, 6 user. Serial 1
        ' is the row with the lowest req_no.
        Assert.Equal({"1", "Dr. Priya Nair", "Chest pain review", "11/12/2026", "Completed", "Nurse Anitha"},
                     {rows(0).Cells(0), rows(0).Cells(2), rows(0).Cells(3), rows(0).Cells(4), rows(0).Cells(5), rows(0).Cells(6)})
        Assert.Equal({"Completed", "Cancelled", "Pending"}, rows.Take(3).Select(Function(r) r.Cells(5)))
        ' Together with the next assertion, this pins both directions. The AndAlso form makes
        ' every pending row show both buttons. The OrElse form makes every other row show neither
        ' button.
        Assert.All(rows, Sub(r) Assert.Equal(r.Cells(5) = "Pending", r.EditButton IsNot Nothing AndAlso r.CancelButton IsNot Nothing))
        Assert.All(rows, Sub(r) Assert.Equal(r.Cells(5) = "Pending", r.EditButton IsNot Nothing OrElse r.CancelButton IsNot Nothing))
    End Sub

    <Fact>
    Public Sub Save_adds_a_pending_entry_and_says_so()
        Dim oPage = PageClient.SignedIn()
        ' The code shown before saving, compared afterwards with the list and with the next code
        ' offered.
        Dim sCode = oPage.InputValue("TxtVisit")
        Dim sReason = "Saved " & Guid.NewGuid().ToString("N")

        Dim sAnswer = oPage.PostBack("btSave", Entry("D003", "Dr. Suresh Kumar", "20/12/2026", sReason))

        Assert.Contains("ShowError('Info','Cross Visit Entry Saved Successfully');", sAnswer)
        ' The doctor code is cleared after a save, so the next entry must pick a doctor again.
        Assert.Equal("", oPage.InputValue("HidDocCode"))
        oPage.Click("btnview")
        Dim oRow = oPage.ListRows().Single(Function(r) r.Reason = sReason)
        Assert.Equal({"Dr. Suresh Kumar", "20/12/2026", "Pending", "Nurse Anitha"}, {oRow.Cells(2), oRow.Cells(4), oRow.Cells(5), oRow.Cells(6)})
        Assert.Contains("value=""" & sCode & """", oPage.Html)
        Assert.NotEqual(sCode, oPage.InputValue("TxtVisit"))
        ' A freshly opened page also offers a new code, because the code is computed from the
        ' highest saved one: if the highest saved code is CV000041, the page offers CV000042.
        Assert.NotEqual(sCode, PageClient.SignedIn().InputValue("TxtVisit"))
    End Sub

    ''' <summary>
    ''' Covers three invalid cases: the admitting doctor (the DoCode in the page's query string), no
    ''' doctor, and no date.
    ''' </summary>
    <Theory>
    <InlineData("D001", "Dr. Mathew George", "20/12/2026", "Patient is already admitted under this doctor")>
    <InlineData("", "", "20/12/2026", "Please Add Doctor")>
    <InlineData("D003", "Dr. Suresh Kumar", "", "Please Add Visit Date")>
    Public Sub Save_warns_and_saves_nothing_for_an_entry_that_is_not_valid(sDocCode As String, sDocName As String, sDate As String, sWarning As String)
        Dim oPage = PageClient.SignedIn()
        oPage.Click("btnview")
        Dim iCount = oPage.ListRows().Count
        Dim sReason = "Invalid " & Guid.NewGuid().ToString("N")

        Dim sAnswer = oPage.PostBack("btSave", Entry(sDocCode, sDocName, sDate, sReason))

        Assert.Contains("ShowError('Warning','" & sWarning & "');", sAnswer)
        Assert.DoesNotContain("Successfully", sAnswer)
        oPage.Click("btnview")
        Assert.Equal(iCount, oPage.ListRows().Count)
    End Sub

    <Fact>
    Public Sub Save_that_fails_says_the_entry_is_not_saved()
        ' This IP number has no admission row, and the save is expected to be answered with a
        ' warning instead of success.
        Dim oPage = PageClient.SignedIn("/NS/CrossVisitEntry.aspx?Pt_No=P1001&IpNo=IP9999999&AdmitDate=10/12/2026&DoCode=D001")

        Dim sAnswer = oPage.PostBack("btSave", Entry("D003", "Dr. Suresh Kumar", "20/12/2026", "Not saved"))

        Assert.Contains("ShowError('Warning','Cross Visit Entry Not Saved');", sAnswer)
        Assert.DoesNotContain("Successfully", sAnswer)
    End Sub

    <Fact>
    Public Sub Edit_of_a_pending_entry_then_Save_changes_it()
        Dim oPage = PageClient.SignedIn()
        Dim oRow = SaveNew(oPage, "To edit " & Guid.NewGuid().ToString("N"))

        oPage.Click(oRow.EditButton)
        Assert.Equal("D003", oPage.InputValue("HidDocCode"))
        Assert.Equal("20/12/2026", oPage.InputValue("TxtVisitDate"))
        Assert.Equal("Pending", oPage.DivText("lblstatus"))
        Dim sReason = "Edited " & Guid.NewGuid().ToString("N")
        Dim sAnswer = oPage.PostBack("btSave", Entry("D004", "Dr. Fathima Rahman", "22/12/2026", sReason))

        Assert.Contains("ShowError('Info','Visit Entry Edited Successfully');", sAnswer)
        oPage.Click("btnview")
        ' The row is matched by ReqNo because the edit changed the reason.
        Dim oEdited = oPage.ListRows().Single(Function(r) r.Cells(1) = oRow.Cells(1))
        Assert.Equal({"Dr. Fathima Rahman", sReason, "22/12/2026", "Pending"}, {oEdited.Cells(2), oEdited.Cells(3), oEdited.Cells(4), oEdited.Cells(5)})
    End Sub

    <Fact>
    Public Sub Cancel_of_an_entry_asks_then_leaves_it_cancelled()
        Dim oPage = PageClient.SignedIn()
        Dim oRow = SaveNew(oPage, "To cancel " & Guid.NewGuid().ToString("N"))

        ' Clicking Cancel does not cancel yet: it stores the row's ReqNo in HidPrevSlno and asks
        ' for confirmation. Posting btnCancel next does what the browser's Yes button does.
        Dim sAsked = oPage.Click(oRow.CancelButton)
        Assert.Contains("ConfirmationDiv();", sAsked)
        Assert.Equal(oRow.Cells(1), oPage.InputValue("HidPrevSlno"))
        Dim sAnswer = oPage.PostBack("btnCancel")

        Assert.Contains("ShowError('Info','Cross Visit Entry Removed Successfully');", sAnswer)
        oPage.Click("btnview")
        Dim oCancelled = oPage.ListRows().Single(Function(r) r.Cells(1) = oRow.Cells(1))
        Assert.Equal("Cancelled", oCancelled.Cells(5))
        ' A cancelled row loses its Cancel button, so it cannot be cancelled twice.
        Assert.Null(oCancelled.CancelButton)
    End Sub

    <Fact>
    Public Sub The_date_trigger_warns_in_a_partial_postback_and_saves_nothing()
        Dim oPage = PageClient.SignedIn()

        ' Partial postbacks through the date trigger, which the server answers in the
        ' pipe-separated delta format.
        Dim sNoDoctor = oPage.PostBack("DteTrigger", Entry("", "", "20/12/2026", ""), bAsync:=True)
        Dim sValid = oPage.PostBack("DteTrigger", Entry("D003", "Dr. Suresh Kumar", "20/12/2026", ""), bAsync:=True)

        ' Requires the DrawDatePicker startup block to come before the warning block, which is the
        ' order in which RunScript numbers and registers them.
        Assert.Matches("\|scriptStartupBlock\|[^|]*\|[^|]*DrawDatePicker\(\);[^|]*\|.*\|scriptStartupBlock\|[^|]*\|[^|]*ShowError\('Warning','Please Add Doctor'\);", sNoDoctor)
        Assert.Contains("DrawDatePicker();", sValid)
        Assert.DoesNotContain("ShowError(", sValid)
    End Sub

    <Fact>
    Public Sub An_unknown_IP_number_is_logged_and_the_page_still_answers()
        Dim sLog = Path.Combine(SiteRoot(), "App_Data", "Logs", "ErrorLog.txt")
        ' Counts the existing lines, so only lines written by this request are examined.
        Dim iBefore = If(File.Exists(sLog), File.ReadAllLines(sLog).Length, 0)

        Dim oPage = PageClient.SignedIn("/NS/CrossVisitEntry.aspx?Pt_No=P1001&IpNo=IP9999999&AdmitDate=10/12/2026&DoCode=D001")

        Assert.Equal("IP9999999", oPage.DivText("Div_IP_Number"))
        Assert.Contains("id=""btSave""", oPage.Html)
        ' Exactly one new line may mention this IP number.
        Dim sLine = File.ReadAllLines(sLog).Skip(iBefore).Single(Function(l) l.Contains("IpNo=IP9999999"))
        ' The line starts with the timestamp AddToLogFile writes, followed by its " | " separator
        ' and the message.
        Assert.Matches("^\d\d/\d\d/\d{4} \d\d:\d\d:\d\d \| Method : LoadPatientInfo , Exception: ", sLine)
    End Sub

    <Fact>
    Public Sub The_doctor_search_offers_the_doctors_whose_name_holds_the_text()
        Dim oClient As New PageClient

        ' ILIKE matches the term without regard to case, so an upper-case fragment finds a
        ' mixed-case name.
        oClient.Send(HttpMethod.Get, "/NS/DoctorSearch.ashx?term=KUM")
        ' The key order label, value, code follows the anonymous type's declared order.
        Assert.Equal("[{""label"":""Dr. Suresh Kumar"",""value"":""Dr. Suresh Kumar"",""code"":""D003""}]", oClient.Html)
        oClient.Send(HttpMethod.Get, "/NS/DoctorSearch.ashx?term=Nobody")
        ' No match gives an empty JSON array, not an error.
        Assert.Equal("[]", oClient.Html)
    End Sub

    ''' <summary>src/, found upward from the test assembly.</summary>
    Friend Shared Function SiteRoot() As String
        Dim sDir = AppDomain.CurrentDomain.BaseDirectory
        ' Walks up from the test binaries' folder until it reaches the folder that holds
        ' src/web.config.
        Do Until File.Exists(Path.Combine(sDir, "src", "web.config"))
            sDir = Path.GetDirectoryName(sDir.TrimEnd(Path.DirectorySeparatorChar))
        Loop
        Return Path.Combine(sDir, "src")
    End Function

End Class
