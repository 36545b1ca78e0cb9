Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports Cylaza.Sysatro.CAS.Domain
Imports Cylaza.Sysatro.CAS.Core
Imports System.IO
Imports System.Web.UI.HtmlControls
Imports System.Collections.Generic

''' <summary>
''' Code-behind page for recording, editing and removing cross-visit requests for one admitted
''' patient. It reads the patient number, IP number and admission date from the query string. The
''' selected request's mode is kept in hidden fields (HidSaved, HidEdited, HidRemoved, HidPrevSlno)
''' so that it survives postbacks, and every save reads those flags to decide what kind of save to
''' perform.
''' </summary>
Public Class NS_CrossVisitEntry
    Inherits System.Web.UI.Page

    Protected WithEvents ScriptManager1 As Global.System.Web.UI.ScriptManager
    Protected WithEvents divLoadMessage As Global.System.Web.UI.UpdateProgress
    Protected WithEvents Div_Patient_ID As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents Div_Patient_Name As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents Div_Doctor_Name As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents Div_IP_Number As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents Div_Admission_Date As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents Div_Nursing_Station As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents Div_Room_Type As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents Div_Room As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents Div_Bed_Number As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents HidPrevSlno As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HidSaved As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HidEdited As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents HidRemoved As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents txtDocName As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents HidDocCode As Global.System.Web.UI.HtmlControls.HtmlInputHidden
    Protected WithEvents TxtVisitDate As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents div_ReqDate As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents TxtVisit As Global.System.Web.UI.HtmlControls.HtmlInputText
    Protected WithEvents txtremarks As Global.System.Web.UI.HtmlControls.HtmlTextArea
    Protected WithEvents lblstatus As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblref As Global.System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents RptItemDetails As Global.System.Web.UI.WebControls.Repeater
    Protected WithEvents btnview As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btSave As Global.System.Web.UI.WebControls.Button
    Protected WithEvents btnCancel As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents DteTrigger As Global.System.Web.UI.HtmlControls.HtmlInputButton
    Protected WithEvents UpdatePanel1 As Global.System.Web.UI.UpdatePanel
    Protected WithEvents form1 As Global.System.Web.UI.HtmlControls.HtmlForm

    ''' <summary>
    ''' Holds the table bound to RptItemDetails; FillRepeater replaces it with the table returned by
    ''' GetAllVisitByIpNo.
    ''' </summary>
    Dim _DtList As New DataTable
    Dim _genFun As New GenFunction

    ''' <summary>
    ''' Fills the patient header from the query string on first load, then resets the form to "new
    ''' entry" mode with a freshly generated visit code. Any failure is logged and the user sees a
    ''' single warning; nothing is rethrown.
    ''' </summary>
    Private Sub LoadPatientInfo()

        Dim oPatientBll As New PatientBLL
        Dim oInpatientBll As New InPatientBLL

        Dim sPatientName As String
        Dim sAge As String = ""
        Dim dtPatDetails As New DataTable
        Dim dtInPatInfo As New DataTable


        ' Request returns Nothing for a missing key, so a URL without Pt_No or IpNo makes the
        ' .Length check below throw. The catch block then turns that into the "Patient Details Not
        ' Loaded" warning.
        Dim sPatient_No As String = Request("Pt_No")
        Dim sIpNo As String = Request("IpNo")
        Dim sAdmitDate As String = Request("AdmitDate")

        Try

            If sPatient_No.Length > 0 Then
                dtPatDetails = oPatientBll.GetPatientById(sPatient_No, "", "", "", "")

                Div_Patient_ID.InnerText = sPatient_No
                ' Doubled dots in the stored name are collapsed before proper-casing, so
                ' "JOHN..SMITH" becomes "John.Smith". Only row 0 of the lookup is used.
                sPatientName = StrConv(dtPatDetails.Rows(0)("PTC_PTNAME").ToString().Replace("..", "."), VbStrConv.ProperCase)

                Div_Admission_Date.InnerText = sAdmitDate
                Div_IP_Number.InnerText = sIpNo

                ' Builds a "gender/age" badge that skips zero parts, each part preceded by a
                ' space. For example, gender "M", 34 years, 2 months and 0 days gives "M/ 34Y 2M".
                sAge = dtPatDetails.Rows(0)("Gender") + "/"
                If (dtPatDetails.Rows(0)("PTN_YEARAGE") > 0) Then
                    If (sAge <> "") Then sAge += " "
                    sAge = sAge & dtPatDetails.Rows(0)("PTN_YEARAGE") & "Y"
                End If
                If (dtPatDetails.Rows(0)("PTN_MONTHAGE") > 0) Then
                    If (sAge <> "") Then sAge += " "
                    sAge = sAge & dtPatDetails.Rows(0)("PTN_MONTHAGE") & "M"
                End If
                If (dtPatDetails.Rows(0)("PTN_DAYAGE") > 0) Then
                    If (sAge <> "") Then sAge += " "
                    sAge = sAge & dtPatDetails.Rows(0)("PTN_DAYAGE") & "D"
                End If


                Div_Patient_Name.InnerHtml = sPatientName + "&nbsp;,&nbsp;  <span>" + sAge + "</span>"

            End If
            Dim oGen As New GenFunction


            ' The bed lookup runs independently of the patient block above. When it succeeds, its
            ' Admission_Date overwrites the query-string date written earlier.
            If sIpNo.Length > 0 Then


                dtInPatInfo = oInpatientBll.GetPatientBedInfoById(sIpNo, "")

                ' The stored admission timestamp is reformatted to a 12-hour clock with seconds,
                ' for example 05/03/2024 02:15:00 PM.
                Div_Admission_Date.InnerText = oGen.GetDateString(dtInPatInfo.Rows(0)("Admission_Date"), "dd/MM/yyyy hh:mm:ss tt")
                Div_Doctor_Name.InnerText = dtInPatInfo.Rows(0)("Doctor_Name")
                Div_Nursing_Station.InnerText = dtInPatInfo.Rows(0)("Nursing_Station")

                Div_Bed_Number.InnerText = dtInPatInfo.Rows(0)("Bed_Number")
                Div_Room_Type.InnerText = dtInPatInfo.Rows(0)("Room_Type")

                ' RMC_DESC can be DBNull, so it is checked before assignment; the other bed
                ' columns are assigned without such a check.
                If Not IsDBNull(dtInPatInfo.Rows(0)("RMC_DESC")) Then
                    Div_Room.InnerText = dtInPatInfo.Rows(0)("RMC_DESC")
                Else
                    Div_Room.InnerText = ""
                End If

                ' The visit code is fetched from the business layer on load and again in
                ' ClearControls, so each new entry shows a fresh code.
                TxtVisit.Value = oInpatientBll.GetIPCrossVisitCode()

                ' All three flags at 0 together with an empty serial number means "new entry".
                ' SaveCrossVisitEntry maps this state to IsSaved=True.
                HidSaved.Value = 0
                HidEdited.Value = 0
                HidRemoved.Value = 0
                HidPrevSlno.Value = ""
            End If
        Catch ex As Exception

            Dim _genFun As New GenFunction
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFun.RunScript(Me, "ShowError('Warning','Patient Details Not Loaded');", False)
        End Try

    End Sub

    ''' <summary>
    ''' Validates the form, builds a CrossVisitDto from the form and the hidden mode flags, and
    ''' hands it to CrossVisitBLL. On success the list is refreshed and the form is reset; on
    ''' failure or an exception a warning is shown.
    ''' </summary>
    Public Sub SaveCrossVisitEntry()
        If lblstatus.Visible = True Then
            lblstatus.Visible = False
        End If

        If lblref.Visible = True Then
            lblref.Visible = False
        End If

        Dim _CrossVisitBLL As New CrossVisitBLL

        Try

            ' When validation fails, ValidatePage has already shown its own message, so nothing
            ' more happens here.
            If ValidatePage() = True Then
                Dim _CrossVisitDto As New CrossVisitDto

                _genFun.ConvertToDate(TxtVisitDate.Value, _CrossVisitDto.Cross_Visit_Date, "dd/MM/yyyy")

                _CrossVisitDto.DoCode = HidDocCode.Value
                _CrossVisitDto.Cross_Visit_Code = TxtVisit.Value
                ' The IP number and patient number come from the header text written during the
                ' first load. This relies on that text surviving the postback.
                _CrossVisitDto.IpNo = Div_IP_Number.InnerText
                _CrossVisitDto.UserCode = Session("UserCode")
                _CrossVisitDto.Cross_Visit_Reason = txtremarks.Value
                ' The flags are inverted differently. HidSaved=0 means a new record
                ' (IsSaved=True), while HidEdited/HidRemoved=1 mean edit/remove. Traced: new entry
                ' 0/0/0 gives Saved. ViewRow sets 1/1/0, which gives Edited. DeleteRow sets 1/0/1,
                ' which gives Removed. So exactly one branch below fires.
                _CrossVisitDto.IsSaved = IIf(HidSaved.Value = 0, True, False)
                _CrossVisitDto.IsEdited = IIf(HidEdited.Value = 0, False, True)
                _CrossVisitDto.IsRemoved = IIf(HidRemoved.Value = 0, False, True)
                _CrossVisitDto.Cross_Visit_SlNo = HidPrevSlno.Value
                _CrossVisitDto.Patient_No = Div_Patient_ID.InnerText
                _CrossVisitDto.MultiHospitalCode = Session("HoCode").ToString()

                Dim bRetval As Boolean = _CrossVisitBLL.SaveCrossVisitEntry(_CrossVisitDto)

                ' The save button is disabled first and re-enabled inside whichever outcome branch
                ' runs, so the client ends up enabled after a successful save.
                If bRetval = True Then
                    _genFun.RunScript(Me, "$('#btSave').attr('disabled','disabled');", False)
                    ' The three outcome checks are separate Ifs rather than ElseIf; the flag
                    ' combinations above keep them mutually exclusive.
                    If _CrossVisitDto.IsSaved = True Then
                        _genFun.RunScript(Me, "ShowError('Info','Cross Visit Entry Saved Successfully');", False)
                        _genFun.RunScript(Me, "$('#btSave').removeAttr('disabled','disabled');", False)
                        FillRepeater()
                        ClearControls()
                    End If
                    If _CrossVisitDto.IsEdited = True Then
                        _genFun.RunScript(Me, "ShowError('Info','Visit Entry Edited Successfully');", False)
                        _genFun.RunScript(Me, "$('#btSave').removeAttr('disabled','disabled');", False)
                        FillRepeater()
                        ClearControls()
                    End If
                    ' Removal also re-enables the inputs, because the removed row may have been a
                    ' cancelled ("C") request that FillControls had disabled.
                    If _CrossVisitDto.IsRemoved = True Then
                        _genFun.RunScript(Me, "ShowError('Info','Cross Visit Entry Removed Successfully');", False)
                        _genFun.RunScript(Me, "$('#btSave').removeAttr('disabled','disabled');", False)
                        FillRepeater()
                        EnableControls()
                        ClearControls()
                    End If
                Else
                    _genFun.RunScript(Me, "ShowError('Warning','Cross Visit Entry Not Saved');", False)
                End If
            End If

        Catch ex As Exception
            Dim _genFun As New GenFunction
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
            _genFun.RunScript(Me, "ShowError('Warning','Cross Visit Entry Not Saved');", False)
        End Try

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, which shows a warning and moves
    ''' focus. The query-string DoCode is the admitting doctor, so choosing that same doctor is
    ''' rejected before the empty-doctor check.
    ''' </summary>
    Private Function ValidatePage() As Boolean
        Dim _genFun As New GenFunction
        Dim DoCode As String = Request("DoCode")

        ' A blank HidDocCode never matches here, because of the <> "" guard; it falls through to
        ' "Please Add Doctor" instead.
        If HidDocCode.Value <> "" AndAlso HidDocCode.Value = DoCode Then
            _genFun.RunScript(Me, "ShowError('Warning','Patient is already admitted under this doctor');", False)
            txtDocName.Focus()
            Return False
        ElseIf HidDocCode.Value = "" Then
            _genFun.RunScript(Me, "ShowError('Warning','Please Add Doctor');", False)
            txtDocName.Focus()
            Return False
        ElseIf TxtVisitDate.Value = "" Then
            _genFun.RunScript(Me, "ShowError('Warning','Please Add Visit Date');", False)
            TxtVisitDate.Focus()
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Resets the form to new-entry mode: fields are cleared, a new visit code is fetched, and all
    ''' flags are reset. It does not change enabled state or label visibility; callers pair it with
    ''' EnableControls where needed.
    ''' </summary>
    Private Sub ClearControls()

        txtDocName.Value = String.Empty
        HidDocCode.Value = String.Empty
        txtremarks.Value = String.Empty
        TxtVisitDate.Value = String.Empty
        ' A fresh code is requested on every clear, so each save-and-clear cycle shows a new code
        ' rather than reusing the last one.
        TxtVisit.Value = New InPatientBLL().GetIPCrossVisitCode()
        lblref.InnerText = String.Empty
        lblstatus.InnerText = String.Empty
        HidSaved.Value = 0
        HidEdited.Value = 0
        HidRemoved.Value = 0
        HidPrevSlno.Value = ""

    End Sub

    ''' <summary>
    ''' Empty text hides the message box. Otherwise the message is inserted into a single-quoted
    ''' script string and, by default, fades out after 5000 ms.
    ''' </summary>
    Private Sub ShowMessage(sMessage As String, Optional bAutoHide As Boolean = True)
        Dim _genFun As New GenFunction
        Dim sScript As String

        If sMessage = "" Then
            sScript = "$('#divMessage').html('').hide();"
        Else
            sScript = "$('#divMessage').html('" & sMessage & "');$('#divMessage').show();"
            If bAutoHide = True Then
                sScript = sScript + "$('#divMessage').delay(5000).fadeOut('slow');"
            End If

        End If
        _genFun.RunScript(Me, sScript, False)
    End Sub

    ''' <summary>
    ''' Rebinds the repeater with every cross visit for the IpNo in the query string. Errors are
    ''' only logged, leaving the previous list on screen.
    ''' </summary>
    Public Sub FillRepeater()

        Dim oCrossVisitBLL As New CrossVisitBLL

        Try
            _DtList.Columns.Add("SlNo")
            _DtList.Columns.Add("ReqNo")
            _DtList.Columns.Add("DocName")
            _DtList.Columns.Add("DoCode")
            _DtList.Columns.Add("Reason")
            _DtList.Columns.Add("VisitCode")
            _DtList.Columns.Add("VisitDate")
            _DtList.Columns.Add("Status")
            _DtList.Columns.Add("IPOP")
            _DtList.Columns.Add("UserName")

            ' The assignment replaces the table whose columns were just added, so the bound
            ' columns are whatever GetAllVisitByIpNo returns.
            _DtList = oCrossVisitBLL.GetAllVisitByIpNo(Request("IpNo"))
            RptItemDetails.DataSource = _DtList
            RptItemDetails.DataBind()
        Catch ex As Exception
            Dim _genFun As New GenFunction
            _genFun.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name + " , Exception: " + ex.Message + " Exception Path : " + Web.HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub

    ''' <summary>
    ''' Loads a selected row into the form and puts it into edit mode (Saved=1, Edited=1). Every key
    ''' read here must be present in the dictionary; both ItemCommand branches add all eight.
    ''' </summary>
    Private Sub FillControls(DicData As Dictionary(Of String, String))

        txtDocName.Value = DicData("DocName").ToString()
        HidDocCode.Value = DicData("DocCode").ToString()
        txtremarks.Value = DicData("Reason").ToString()
        TxtVisitDate.Value = DicData("VisitDate").ToString()
        TxtVisit.Value = DicData("VisitCode").ToString()
        HidPrevSlno.Value = DicData("RequestNo").ToString()

        ' These are the default flags for a viewed row. The DeleteRow branch overwrites them
        ' afterwards to switch to remove mode.
        HidEdited.Value = 1
        HidSaved.Value = 1
        HidRemoved.Value = 0

        ' "C" (cancelled) locks the inputs and "P" (pending) unlocks them. Any other status leaves
        ' both the enabled state and lblstatus unchanged.
        If DicData("Status").ToString() = "C" Then
            DisableControls()
            lblstatus.Visible = True
            lblstatus.InnerText = "Cancelled"
        ElseIf DicData("Status").ToString() = "P" Then
            lblstatus.Visible = True
            lblstatus.InnerText = "Pending"
            EnableControls()
        End If

        ' Only "O" and "I" set the reference label; other values leave it as it was.
        If DicData("IPOPStatus").ToString() = "O" Then
            lblref.Visible = True
            lblref.InnerText = "Reference To OP"
        ElseIf DicData("IPOPStatus").ToString() = "I" Then
            lblref.Visible = True
            lblref.InnerText = "Reference To IP"
        End If

    End Sub

    ''' <summary>
    ''' Only the doctor, remarks and visit date inputs are toggled; the visit code field is not
    ''' touched.
    ''' </summary>
    Public Sub DisableControls()
        txtDocName.Disabled = True
        txtremarks.Disabled = True
        TxtVisitDate.Disabled = True
    End Sub

    Public Sub EnableControls()
        txtDocName.Disabled = False
        txtremarks.Disabled = False
        TxtVisitDate.Disabled = False
    End Sub

#Region "Events"

    ''' <summary>
    ''' CheckSession runs on every request. The patient header and list load only on the first GET,
    ''' and later postbacks keep them through the page's state.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        _genFun.CheckSession()

        If Not IsPostBack Then

            LoadPatientInfo()
            FillRepeater()

        End If

        ' Runs on postbacks too, so the client date picker is set up again after every round trip.
        _genFun.RunScript(Me, "DrawDatePicker();", False)

    End Sub

    Protected Sub btSave_Click(sender As Object, e As EventArgs) Handles btSave.Click

        SaveCrossVisitEntry()

    End Sub

    ''' <summary>
    ''' Shows the list again (ViewRow hides it) and returns the form to new-entry mode with editable
    ''' inputs.
    ''' </summary>
    Protected Sub btnview_Click(sender As Object, e As EventArgs) Handles btnview.Click
        RptItemDetails.Visible = True

        ClearControls()
        EnableControls()

    End Sub

    ''' <summary>
    ''' Both commands read the row's values from hidden inputs in the repeater item, not from the
    ''' database. The request number comes from CommandArgument for ViewRow and from hidReqNo for
    ''' DeleteRow.
    ''' </summary>
    Protected Sub RptItemDetails_ItemCommand(source As Object, e As RepeaterCommandEventArgs) Handles RptItemDetails.ItemCommand
        Dim sCommandName As String = e.CommandName
        Dim sCommandArg As String

        Select Case sCommandName
            Case "ViewRow"

                sCommandArg = e.CommandArgument

                ' DirectCast assumes each named control exists in the item template and is an
                ' HtmlInputHidden. If one is missing, FindControl returns Nothing and .Value
                ' throws.
                Dim sDocCode As String = DirectCast(e.Item.FindControl("hdnDoctorCode"), HtmlInputHidden).Value
                Dim sDocName As String = DirectCast(e.Item.FindControl("hidDocName"), HtmlInputHidden).Value
                Dim sVisit As String = DirectCast(e.Item.FindControl("hdnVisitCode"), HtmlInputHidden).Value
                Dim sReason As String = DirectCast(e.Item.FindControl("hidReason"), HtmlInputHidden).Value
                Dim sVisitDate As String = DirectCast(e.Item.FindControl("hidVisitDate"), HtmlInputHidden).Value
                Dim sStatus As String = DirectCast(e.Item.FindControl("hidStatus"), HtmlInputHidden).Value
                Dim sIPOP As String = DirectCast(e.Item.FindControl("HidRef"), HtmlInputHidden).Value

                Dim _Dic = New Dictionary(Of String, String)


                _Dic.Add("RequestNo", sCommandArg)
                _Dic.Add("DocCode", sDocCode)
                _Dic.Add("DocName", sDocName)
                _Dic.Add("VisitCode", sVisit)
                _Dic.Add("Reason", sReason)
                _Dic.Add("VisitDate", sVisitDate)
                _Dic.Add("Status", sStatus)
                _Dic.Add("IPOPStatus", sIPOP)

                FillControls(_Dic)

                RptItemDetails.Visible = False

            ' Fills the form exactly as ViewRow does, then switches the flags to remove mode and
            ' asks the client to confirm. The actual removal happens only on a later save
            ' postback.
            Case "DeleteRow"

                Dim sRequestNo As String = DirectCast(e.Item.FindControl("hidReqNo"), HtmlInputHidden).Value
                Dim sDoCode As String = DirectCast(e.Item.FindControl("hdnDoctorCode"), HtmlInputHidden).Value
                Dim sDocName As String = DirectCast(e.Item.FindControl("hidDocName"), HtmlInputHidden).Value
                Dim sVisitCode As String = DirectCast(e.Item.FindControl("hdnVisitCode"), HtmlInputHidden).Value
                Dim sReason As String = DirectCast(e.Item.FindControl("hidReason"), HtmlInputHidden).Value
                Dim sVisitDate As String = DirectCast(e.Item.FindControl("hidVisitDate"), HtmlInputHidden).Value
                Dim sStatus As String = DirectCast(e.Item.FindControl("hidStatus"), HtmlInputHidden).Value
                Dim sIPOP_Status As String = DirectCast(e.Item.FindControl("HidRef"), HtmlInputHidden).Value


                Dim _Dic = New Dictionary(Of String, String)

                _Dic.Add("RequestNo", sRequestNo)
                _Dic.Add("DocCode", sDoCode)
                _Dic.Add("DocName", sDocName)
                _Dic.Add("VisitCode", sVisitCode)
                _Dic.Add("Reason", sReason)
                _Dic.Add("VisitDate", sVisitDate)
                _Dic.Add("Status", sStatus)
                _Dic.Add("IPOPStatus", sIPOP_Status)

                FillControls(_Dic)

                ' These values override FillControls' edit-mode flags. 1/0/1 makes
                ' SaveCrossVisitEntry send IsSaved=False, IsEdited=False, IsRemoved=True.
                HidEdited.Value = 0
                HidSaved.Value = 1
                HidRemoved.Value = 1

                lblstatus.Visible = False
                lblref.Visible = True

                RptItemDetails.Visible = True

                ' The list stays visible and the confirmation dialog is raised on the client.
                _genFun.RunScript(Me, "ConfirmationDiv();", True)

        End Select

    End Sub

    ''' <summary>
    ''' Goes through the same save path, so the action taken depends on the current hidden flags.
    ''' After DeleteRow, for example, it performs a removal.
    ''' </summary>
    Protected Sub btnCancel_ServerClick(sender As Object, e As EventArgs) Handles btnCancel.ServerClick

        btSave_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Runs validation only for its warning messages and focus change; the Boolean result is
    ''' ignored.
    ''' </summary>
    Protected Sub DteTrigger_ServerClick(sender As Object, e As EventArgs) Handles DteTrigger.ServerClick

        ValidatePage()

    End Sub

#End Region
End Class
