Imports System.Net
Imports System.Net.Http
Imports System.Web

''' <summary>Drives the served page as a browser does: one cookie session, the form's fields posted back
''' with its view state and an event target.</summary>
Public Class PageClient
    ''' <summary>
    ''' The same base URL is used by every request from both test classes.
    ''' </summary>
    Public Const Site As String = "http://127.0.0.1:8080"
    ''' <summary>
    ''' The page's query string carries patient, IP number, admission date and admitting doctor; the
    ''' tests' admitting-doctor case uses this DoCode.
    ''' </summary>
    Public Const PagePath As String = "/NS/CrossVisitEntry.aspx?Pt_No=P1001&IpNo=IP2026001&AdmitDate=10/12/2026&DoCode=D001"

    ''' <summary>
    ''' A single client with its own CookieContainer keeps the session cookie, so a sign-in carries
    ''' over to every later request from it.
    ''' </summary>
    Private ReadOnly _client As HttpClient
    ''' <summary>
    ''' Path of the last full page received, after any redirects; postbacks go to it, as a form
    ''' posts to its own URL.
    ''' </summary>
    Private _url As String
    Public Property Html As String

    Public Sub New(Optional bFollowRedirects As Boolean = True)
        ' With redirects off, a 302 comes back as is instead of being followed.
        _client = New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer, .AllowAutoRedirect = bFollowRedirects})
    End Sub

    ''' <summary>Signs in through the sign-in stand-in and opens the page.</summary>
    Public Shared Function SignedIn(Optional sPath As String = PagePath) As PageClient
        ' Sign-in stores the session and redirects to ReturnUrl; the client follows the redirect,
        ' so the returned client's Html is already that page.
        Dim oClient As New PageClient
        oClient.Send(HttpMethod.Post, "/Login.aspx", New Dictionary(Of String, String) From {
            {"UserCode", "U001"}, {"HoCode", "H01"}, {"ReturnUrl", sPath}})
        Return oClient
    End Function

    Public Function Send(oMethod As HttpMethod, sPath As String, Optional fields As Dictionary(Of String, String) = Nothing,
                         Optional bAsync As Boolean = False) As HttpResponseMessage
        Dim oRequest As New HttpRequestMessage(oMethod, Site & sPath)
        If fields IsNot Nothing Then oRequest.Content = New FormUrlEncodedContent(fields)
        If bAsync Then oRequest.Headers.Add("X-MicrosoftAjax", "Delta=true")
        ' .Result blocks until the response arrives, which keeps each test step in strict order.
        Dim oResponse = _client.SendAsync(oRequest).Result
        Html = oResponse.Content.ReadAsStringAsync().Result
        ' An async answer is a delta, not a page, so the URL to post to is kept only from full
        ' pages; RequestUri is the final address after redirects.
        If Not bAsync Then _url = oResponse.RequestMessage.RequestUri.PathAndQuery
        Return oResponse
    End Function

    ''' <summary>Posts the form back as __doPostBack(sTarget) does, with the given fields changed;
    ''' bAsync posts it as the UpdatePanel does and leaves the page as it was.</summary>
    Public Function PostBack(sTarget As String, Optional changes As Dictionary(Of String, String) = Nothing,
                             Optional bAsync As Boolean = False) As String
        ' Starts from the current form, including hidden fields such as __VIEWSTATE, just as a
        ' browser posts the page state it holds.
        Dim fields = FormFields()
        fields("__EVENTTARGET") = sTarget
        fields("__EVENTARGUMENT") = ""
        If bAsync Then
            ' The ScriptManager field names the panel and the trigger; together with __ASYNCPOST
            ' and the X-MicrosoftAjax header, the server answers with a partial update.
            fields("ScriptManager1") = "UpdatePanel1|" & sTarget
            fields("__ASYNCPOST") = "true"
        End If
        ' Changes are applied last, so they override what the form held.
        If changes IsNot Nothing Then
            For Each kv In changes
                fields(kv.Key) = kv.Value
            Next
        End If
        Dim sPage As String = Html
        Send(HttpMethod.Post, _url, fields, bAsync)
        Dim sAnswer As String = Html
        ' The delta is not a page, so the previous Html is restored; later postbacks then read the
        ' form, and its view state, from before the async one.
        If bAsync Then Html = sPage
        Return sAnswer
    End Function

    ''' <summary>Clicks a submit or image button, as the browser posts it.</summary>
    Public Function Click(sName As String) As String
        Dim fields As New Dictionary(Of String, String)
        ' An image button posts name.x and name.y click coordinates instead of a value; 5,5 is
        ' simply a point inside it. The pattern needs type before name, as the page renders it.
        If Regex.IsMatch(Html, "<input type=""image"" name=""" & Regex.Escape(sName) & """") Then
            fields(sName & ".x") = "5"
            fields(sName & ".y") = "5"
        Else
            fields(sName) = InputValue(sName)
        End If
        ' With an empty event target, the server raises the click from the posted button field.
        Return PostBack("", fields)
    End Function

    ''' <summary>The fields a browser posts: enabled inputs other than buttons, and text areas.</summary>
    Public Function FormFields() As Dictionary(Of String, String)
        Dim fields As New Dictionary(Of String, String)
        ' Scans every input tag in the whole Html, so fields outside the form would be included
        ' too.
        For Each m As Match In Regex.Matches(Html, "<input\b[^>]*>")
            Dim sName = Attr(m.Value, "name")
            ' Browsers do not post disabled inputs or buttons; a clicked button is added
            ' separately by Click.
            If sName Is Nothing OrElse m.Value.Contains("disabled=") OrElse
               {"submit", "button", "image"}.Contains(Attr(m.Value, "type")) Then Continue For
            fields(sName) = If(Attr(m.Value, "value"), "")
        Next
        For Each m As Match In Regex.Matches(Html, "<textarea\b[^>]*name=""([^""]+)""[^>]*>([^<]*)</textarea>")
            ' HTML ignores a newline right after the opening textarea tag, so a browser would not
            ' post it.
            fields(m.Groups(1).Value) = HttpUtility.HtmlDecode(m.Groups(2).Value).TrimStart(ControlChars.Cr, ControlChars.Lf)
        Next
        Return fields
    End Function

    Public Function InputValue(sId As String) As String
        ' The id may appear anywhere in the tag. Returns Nothing both when no such input exists
        ' and when it has no value attribute.
        Dim m = Regex.Match(Html, "<input\b[^>]*id=""" & Regex.Escape(sId) & """[^>]*>")
        Return If(m.Success, Attr(m.Value, "value"), Nothing)
    End Function

    Public Function DivText(sId As String) As String
        ' Takes the lazy text up to the first closing div or label, with inner markup left in. For
        ' example, a name followed by <span>M/ 65Y</span> comes back with the span tags. An
        ' unknown id gives an empty string.
        Return HttpUtility.HtmlDecode(Regex.Match(Html, "id=""" & sId & """[^>]*>(.*?)</(div|label)>").Groups(1).Value)
    End Function

    ''' <summary>The rows of the View Previous list, each as its cells' text, with the names of its Edit
    ''' and Cancel buttons (Nothing where a button isn't shown).</summary>
    Public Function ListRows() As List(Of ListRow)
        Dim rows As New List(Of ListRow)
        ' Every table row in the page is examined; the cell count below keeps only the list's
        ' rows.
        For Each m As Match In Regex.Matches(Html, "<tr>(.*?)</tr>", RegexOptions.Singleline)
            Dim cells = Regex.Matches(m.Groups(1).Value, "<td[^>]*>(.*?)</td>", RegexOptions.Singleline).Cast(Of Match)().
                Select(Function(c) HttpUtility.HtmlDecode(Regex.Replace(Regex.Replace(c.Groups(1).Value, "<[^>]*>", " "), "\s+", " ").Trim())).ToList()
            ' Only rows with exactly nine cells are list rows; rows of other tables are skipped.
            If cells.Count <> 9 Then Continue For
            ' Takes the full posted name, with its naming-container prefix, that ends in imgView
            ' or ImageButton1, so Click can post it.
            Dim sEdit = Regex.Match(m.Value, "name=""([^""]*imgView)""")
            Dim sCancel = Regex.Match(m.Value, "name=""([^""]*ImageButton1)""")
            rows.Add(New ListRow With {.Cells = cells, .EditButton = If(sEdit.Success, sEdit.Groups(1).Value, Nothing),
                                       .CancelButton = If(sCancel.Success, sCancel.Groups(1).Value, Nothing)})
        Next
        Return rows
    End Function

    Private Shared Function Attr(sTag As String, sName As String) As String
        ' The leading \s keeps, for example, "name" from matching inside "data-name"; matching
        ' ignores case and the value is decoded.
        Dim m = Regex.Match(sTag, "\s" & sName & "=""([^""]*)""", RegexOptions.IgnoreCase)
        Return If(m.Success, HttpUtility.HtmlDecode(m.Groups(1).Value), Nothing)
    End Function
End Class

''' <summary>
''' One list row as ListRows reads it; either button name is Nothing when the row does not show it.
''' </summary>
Public Class ListRow
    Public Property Cells As List(Of String)
    Public Property EditButton As String
    Public Property CancelButton As String

    Public ReadOnly Property Reason As String
        Get
            ' The reason is the fourth cell in the list's column order.
            Return Cells(3)
        End Get
    End Property
End Class
