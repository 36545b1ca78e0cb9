Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP
    ''' <summary>
    ''' Page class for ~/NS/CrossVisitEntry.aspx. It builds the whole control tree in code and
    ''' inherits NS_CrossVisitEntry, so fields assigned here (ScriptManager1, txtDocName,
    ''' RptItemDetails and the rest) must keep the names that base class declares.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class ns_crossvisitentry_aspx
        Inherits Global.NS_CrossVisitEntry
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Shared by every request in the app domain. The first instance constructed fills these,
        ''' and later instances reuse them.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Holds the object returned by ReadStringResource. FrameworkInitialize points each
        ''' instance at it before building the tree, and every resource-based literal reads its text
        ''' from it by offset and length.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Holds the wrapped form of the two file paths listed in the constructor. Each request
        ''' hands it to AddWrappedFileDependencies in FrameworkInitialize.
        ''' </summary>
        Private Shared __fileDependencies As Object

        ''' <summary>
        ''' DebuggerNonUserCode here and on every builder below makes the debugger step over these
        ''' methods when Just My Code is on. The constructor runs before the framework calls
        ''' FrameworkInitialize, so the shared fields it fills are ready when the control tree is
        ''' built.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Sub New()
            ' The path ties this class to one page file. It matches the first entry of the
            ' dependency list below, so keep the two in step if the page moves.
            Me.AppRelativeVirtualPath = "~/NS/CrossVisitEntry.aspx"
            ' Loaded only once. Every later instance skips this block and reuses the shared string
            ' resource and dependency list.
            If Not __initialized Then
                ' ReadStringResource returns the object that holds the page's static markup text.
                ' Every CreateResourceBasedLiteralControl call later takes an (offset, length)
                ' slice of it through the pointer that FrameworkInitialize sets.
                __stringResource = Me.ReadStringResource()
                ' Both the markup file and the code file are listed, so a change to either one
                ' makes ASP.NET rebuild the page.
                Dim dependencies(1) As String
                ' Dim dependencies(1) gives upper bound 1 in Visual Basic, so the array has two
                ' slots, indexes 0 and 1. A third file would need dependencies(2).
                dependencies(0) = "~/NS/CrossVisitEntry.aspx"
                dependencies(1) = "~/NS/CrossVisitEntry.aspx.vb"
                ' Turns the plain path array into the object form that AddWrappedFileDependencies
                ' accepts. FrameworkInitialize passes this object on every request.
                __fileDependencies = Me.GetWrappedFileDependencies(dependencies)
                ' The flag is set only after both shared fields have values. An instance that
                ' finds it True can use __stringResource and __fileDependencies directly.
                __initialized = True
            End If
            ' ScriptTimeout is in seconds: 30,000,000 s is about 347 days (30,000,000 / 86,400).
            ' ASP.NET applies it only when the application is not running in debug mode.
            Server.ScriptTimeout = 30000000
        End Sub

        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                ' False turns off wiring of Page_Load and similar methods by name. Page events
                ' must be hooked with Handles or AddHandler instead.
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Called only from the head builder. The title it returns becomes the head's first child.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control3() As HtmlTitle
            ' The title is empty here. Any page title has to be set through Page.Title.
            Dim titleControl As New HtmlTitle()
            Return titleControl
        End Function

        ''' <summary>
        ''' Each of the four link builders returns one stylesheet link, and they differ only in
        ''' Href. The browser resolves ../css/ against the page's NS folder, so the file is looked
        ''' up in a css folder that sits beside NS.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control4() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/EMRStyle.css"
            ' HtmlLink exposes Href as a property but not rel or type, so these are written as raw
            ' attributes. They render exactly as given.
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        ''' <summary>
        ''' Same pattern as the previous builder, for the patient record stylesheet. The head adds
        ''' it second.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control5() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/EMRPatientRecord.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        ''' <summary>
        ''' Same pattern, for the station stylesheet. The head adds it third, the last of the site
        ''' sheets.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As HtmlLink
            Dim link As New HtmlLink()
            link.Href = "../css/NSStyle.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        ''' <summary>
        ''' Same pattern, for the jQuery UI theme. The head adds it after the first resource chunk,
        ''' not next to the other links.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As HtmlLink
            Dim link As New HtmlLink()
            ' The folder and file name carry the theme and its version. Switching the theme means
            ' changing this path and keeping the file in that folder.
            link.Href = "../jqueryui/css/cupertino/jquery-ui-1.10.0.custom.css"
            CType(link, IAttributeAccessor).SetAttribute("rel", "stylesheet")
            CType(link, IAttributeAccessor).SetAttribute("type", "text/css")
            Return link
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control2() As HtmlHead
            ' A server-side head makes Page.Header available, so links and styles can be added to
            ' it at run time.
            Dim headControl As New HtmlHead("head")
            ' The title is built and added first, so <title> is the first element inside <head>.
            Dim titleControl As HtmlTitle = __BuildControl__control3()
            Dim styleLink As HtmlLink
            Dim recordStyleLink As HtmlLink
            Dim stationStyleLink As HtmlLink
            Dim jqueryUiLink As HtmlLink
            Dim parser As IParserAccessor = headControl
            ' Adding the HtmlTitle through the head lets the head keep a reference to it. That
            ' reference is how a value assigned to Page.Title reaches this element.
            parser.AddParsedSubObject(titleControl)
            ' Children render in the order they are added. The three site stylesheets come before
            ' the jQuery UI theme, so the theme's rules win over equal selectors. Keep this order
            ' when adding links.
            styleLink = __BuildControl__control4()
            parser.AddParsedSubObject(styleLink)
            recordStyleLink = __BuildControl__control5()
            parser.AddParsedSubObject(recordStyleLink)
            stationStyleLink = __BuildControl__control6()
            parser.AddParsedSubObject(stationStyleLink)
            ' The static markup chunks are read back to back from the page's string resource, in
            ' render order. Each offset equals the previous offset plus its length: 0 + 350 = 350,
            ' and 350 + 10612 = 10962, which the repeater header uses next.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 350, True))
            jqueryUiLink = __BuildControl__control7()
            parser.AddParsedSubObject(jqueryUiLink)
            ' This 10612-character slice is the last child of the head and renders after the theme
            ' link. Its end, 10962, is where the repeater header starts reading.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(350, 10612, True))
            Return headControl
        End Function

        ''' <summary>
        ''' Assigns the base class's ScriptManager1 field as soon as the control exists, so page
        ''' code can use the field. The form builder then places the control first in the form.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim manager As New ScriptManager()
            ScriptManager1 = manager
            manager.ID = "ScriptManager1"
            Return manager
        End Function

        ''' <summary>
        ''' The UpdateProgress calls this through its CompiledTemplateBuilder whenever it
        ''' instantiates the template. Each call passes a fresh container as __ctrl, so the literal
        ''' is created anew each time.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control8(ByVal __ctrl As Control)
            ' This text shows while an asynchronous postback is in progress.
            Dim parser As IParserAccessor = __ctrl
            ' The div uses the divNormalMessage class, the same as the static divMessage div in
            ' the form, so both messages pick up the same styling.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                <div class=""divNormalMessage"">" & vbCrLf & "                    Processing.. Please Wait...</div>" & vbCrLf & "            "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControldivLoadMessage() As UpdateProgress
            ' No AssociatedUpdatePanelID is set, so this shows for any asynchronous postback on
            ' the page, after the default 500 ms DisplayAfter delay.
            Dim progress As New UpdateProgress()
            divLoadMessage = progress
            ' CompiledTemplateBuilder wraps __BuildControl__control8 as an ITemplate. The
            ' UpdateProgress creates the template's content in its own container, not in the page
            ' directly.
            progress.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control8))
            progress.ID = "divLoadMessage"
            Return progress
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Patient_ID() As HtmlGenericControl
            ' This and the other Div_* banner fields below are bold and hold only whitespace here.
            ' Nothing in this class sets their content.
            Dim div As New HtmlGenericControl("div")
            Div_Patient_ID = div
            ' TemplateControl records this page as the template the control belongs to. Each
            ' builder below that sets it follows the same pattern.
            div.TemplateControl = Me
            div.ID = "Div_Patient_ID"
            ' Set as a raw attribute, so it renders verbatim as the div's style attribute.
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight:bold")
            Dim parser As IParserAccessor = div
            ' The whitespace literal is the div's only child. Setting InnerText or InnerHtml from
            ' page code replaces it.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                  "))
            Return div
        End Function

        ''' <summary>
        ''' Same pattern as Div_Patient_ID. Only the field, the ID and the trailing whitespace
        ''' differ. It sits in the banner's Patient Name cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Patient_Name() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            Div_Patient_Name = div
            div.TemplateControl = Me
            div.ID = "Div_Patient_Name"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight:bold")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                              "))
            Return div
        End Function

        ''' <summary>
        ''' Same pattern, for the Doctor cell of the first banner row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Doctor_Name() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            Div_Doctor_Name = div
            div.TemplateControl = Me
            div.ID = "Div_Doctor_Name"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight:bold")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                 "))
            Return div
        End Function

        ''' <summary>
        ''' Same pattern, for the IP number cell. It follows the resource slice at 13526.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv_IP_Number() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            Div_IP_Number = div
            div.TemplateControl = Me
            div.ID = "Div_IP_Number"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight:bold")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                              "))
            Return div
        End Function

        ''' <summary>
        ''' Same pattern, for the Admission Date cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Admission_Date() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            Div_Admission_Date = div
            div.TemplateControl = Me
            div.ID = "Div_Admission_Date"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight:bold")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                              "))
            Return div
        End Function

        ''' <summary>
        ''' Same pattern, for the Nursing Station cell, the last one before the slice at 13800.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Nursing_Station() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            Div_Nursing_Station = div
            div.TemplateControl = Me
            div.ID = "Div_Nursing_Station"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight:bold")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                             "))
            Return div
        End Function

        ''' <summary>
        ''' Same pattern, for the room type cell of the last banner row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Room_Type() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            Div_Room_Type = div
            div.TemplateControl = Me
            div.ID = "Div_Room_Type"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight:bold")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Return div
        End Function

        ''' <summary>
        ''' Same pattern, for the Room cell.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Room() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            Div_Room = div
            div.TemplateControl = Me
            div.ID = "Div_Room"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight:bold")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Return div
        End Function

        ''' <summary>
        ''' Same pattern, for the Bed cell, the last cell of the banner table.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Bed_Number() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            Div_Bed_Number = div
            div.TemplateControl = Me
            div.ID = "Div_Bed_Number"
            CType(div, IAttributeAccessor).SetAttribute("style", "font-weight:bold")
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlHidPrevSlno() As HtmlInputHidden
            ' HidPrevSlno, HidSaved, HidEdited and HidRemoved are server-side hidden inputs. Their
            ' values post back with the form and can be read or set both by page code and by
            ' client script.
            Dim hidden As New HtmlInputHidden()
            ' Assigning the base class field first lets page code use HidPrevSlno as soon as the
            ' tree is built.
            HidPrevSlno = hidden
            hidden.TemplateControl = Me
            hidden.ID = "HidPrevSlno"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            Return hidden
        End Function

        ''' <summary>
        ''' Same pattern as HidPrevSlno. Only the field and the ID differ. All four state inputs
        ''' render back to back between the banner and the entry table.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlHidSaved() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            HidSaved = hidden
            hidden.TemplateControl = Me
            hidden.ID = "HidSaved"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            Return hidden
        End Function

        ''' <summary>
        ''' Same pattern as HidPrevSlno, for HidEdited.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlHidEdited() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            HidEdited = hidden
            hidden.TemplateControl = Me
            hidden.ID = "HidEdited"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            Return hidden
        End Function

        ''' <summary>
        ''' Same pattern as HidPrevSlno, for HidRemoved, the last of the four state inputs.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlHidRemoved() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            HidRemoved = hidden
            hidden.TemplateControl = Me
            hidden.ID = "HidRemoved"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtDocName() As HtmlInputText
            Dim input As New HtmlInputText()
            ' autocomplete=off stops the browser from offering its own past entries. Only the name
            ' is shown; HidDocCode, built next, holds a separate code that posts with it.
            txtDocName = input
            input.TemplateControl = Me
            input.ID = "txtDocName"
            ' TxtVisitDate carries the same Mandatory class, so both fields share whatever
            ' stylesheet rule or script selects .Mandatory.
            CType(input, IAttributeAccessor).SetAttribute("class", "Mandatory")
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
            ' The tab order set across the form is txtDocName 1, TxtVisitDate 2, txtremarks 3,
            ' btSave 4, btnview 6 and TxtVisit 7. TxtVisit is disabled, so the browser skips it
            ' when tabbing.
            CType(input, IAttributeAccessor).SetAttribute("tabindex", "1")
            ' A percentage width is taken from the containing cell, so the box narrows or widens
            ' with the entry table.
            CType(input, IAttributeAccessor).SetAttribute("style", "width: 95%;")
            Return input
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlHidDocCode() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            ' No value is set here. HidDocCode posts empty unless page code or client script fills
            ' it.
            HidDocCode = hidden
            hidden.TemplateControl = Me
            hidden.ID = "HidDocCode"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            Return hidden
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlTxtVisitDate() As HtmlInputText
            ' readonly blocks typing, but the value is still posted. A disabled field, such as
            ' TxtVisit, would not be posted at all.
            Dim input As New HtmlInputText()
            ' No TemplateControl is assigned to this input, unlike the other entry fields.
            TxtVisitDate = input
            input.ID = "TxtVisitDate"
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            CType(input, IAttributeAccessor).SetAttribute("class", "Mandatory")
            CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
            ' Since the user cannot type here, the visit date has to come from page code or client
            ' script.
            CType(input, IAttributeAccessor).SetAttribute("readonly", "readonly")
            CType(input, IAttributeAccessor).SetAttribute("tabindex", "2")
            ' Half the width of div_ReqDate, the div that wraps it.
            CType(input, IAttributeAccessor).SetAttribute("style", "width: 50%;")
            Return input
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldiv_ReqDate() As HtmlGenericControl
            Dim div As New HtmlGenericControl("div")
            div_ReqDate = div
            div.TemplateControl = Me
            div.ID = "div_ReqDate"
            ' The inline border:none applies only to this div, whatever the loaded stylesheets set
            ' for divs.
            CType(div, IAttributeAccessor).SetAttribute("style", "border: none;")
            Dim visitDateInput As HtmlInputText
            Dim parser As IParserAccessor = div
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            ' TxtVisitDate is built here, not in the panel template builder, so it is nested one
            ' level down, inside div_ReqDate.
            visitDateInput = __BuildControlTxtVisitDate()
            parser.AddParsedSubObject(visitDateInput)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    "))
            Return div
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlTxtVisit() As HtmlInputText
            Dim input As New HtmlInputText()
            ' The field is assigned before Disabled is set. Page code can clear Disabled through
            ' the field before render if the input should post again.
            TxtVisit = input
            input.TemplateControl = Me
            input.ID = "TxtVisit"
            CType(input, IAttributeAccessor).SetAttribute("type", "text")
            CType(input, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(input, IAttributeAccessor).SetAttribute("tabindex", "7")
            CType(input, IAttributeAccessor).SetAttribute("style", "width: 95%;")
            CType(input, IAttributeAccessor).SetAttribute("readonly", "readonly")
            ' The browser never sends a disabled input on postback. The server sees only the value
            ' it last set, kept in view state, and not any change made by script.
            input.Disabled = True
            Return input
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControltxtremarks() As HtmlTextArea
            Dim textArea As New HtmlTextArea()
            txtremarks = textArea
            textArea.TemplateControl = Me
            textArea.ID = "txtremarks"
            ' Cols 20 sets only the default width. The inline width:95% below overrides it in the
            ' browser, and resize:none removes the drag handle.
            textArea.Cols = 20
            textArea.Rows = 2
            ' Browsers apply this limit while typing. Nothing in this class cuts the posted text
            ' to 100 characters.
            CType(textArea, IAttributeAccessor).SetAttribute("maxlength", "100")
            ' The textarea keeps a fixed height of two rows, because resizing is turned off.
            CType(textArea, IAttributeAccessor).SetAttribute("style", "width: 95%;resize: none;")
            CType(textArea, IAttributeAccessor).SetAttribute("tabindex", "3")
            Return textArea
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblstatus() As HtmlGenericControl
            Dim label As New HtmlGenericControl("label")
            ' A label element used as a message area, with red text. The panel template wraps it
            ' in <b>.
            lblstatus = label
            label.TemplateControl = Me
            label.ID = "lblstatus"
            CType(label, IAttributeAccessor).SetAttribute("style", "color:red;")
            ' With Visible=False the label is not rendered at all. Page code must set Visible to
            ' True before any text shows. It sits inside the update panel, so an asynchronous
            ' postback can do that.
            label.Visible = False
            Return label
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblref() As HtmlGenericControl
            Dim label As New HtmlGenericControl("label")
            ' Same pattern as lblstatus, also hidden at first. It sits in a second <b> right after
            ' lblstatus in the same full-width row.
            lblref = label
            label.TemplateControl = Me
            label.ID = "lblref"
            CType(label, IAttributeAccessor).SetAttribute("style", "color:red;")
            label.Visible = False
            Return label
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control10(ByVal __ctrl As Control)
            ' The repeater calls this once each time it binds, to build the header item before the
            ' first data row.
            Dim parser As IParserAccessor = __ctrl
            ' Continues the resource chain at 10962. 10962 + 1774 = 12736, which is where the form
            ' body at the start of the update panel's content reads next.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(10962, 1774, True))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As DataBoundLiteralControl
            ' Two static strings around one bound value render as static 0, value 0, static 1.
            ' Static 0 opens the row and its first cell.
            Dim literal As New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            ' Static 0 opens the row and its first cell. Then comes the bound Slno text and static
            ' 1, and hidSlno follows in the same cell. With Slno 3 the cell reads "<tr><td
            ' style=\"text-align:left;\"> 3" plus whitespace.
            literal.SetStaticString(0, vbCrLf & "                            <tr>" & vbCrLf & "                                <td style=""text-align:left;"">" & vbCrLf & "                                    ")
            literal.SetStaticString(1, vbCrLf & "                                     ")
            ' The handler runs when the repeater binds this item, not when the template is built.
            ' Until then no bound text is set.
            AddHandler literal.DataBinding, AddressOf __DataBind__control12
            Return literal
        End Function

        ''' <summary>
        ''' The literal is a direct child of the item template, so BindingContainer is the
        ''' RepeaterItem. DataItem is typed Object, so ("Slno") is a late-bound default-property
        ''' call. It works for row types with a string indexer, such as DataRowView.
        ''' </summary>
        Public Sub __DataBind__control12(ByVal sender As Object, ByVal e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
            ' Convert.ToString gives an empty string for a DBNull column instead of throwing.
            literal.SetDataBoundString(0, Convert.ToString(container.DataItem("Slno"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            ' Each row gets its own hidSlno under its RepeaterItem, so every row posts a separate
            ' Slno field.
            hidden.TemplateControl = Me
            ' Every row may reuse this ID: each RepeaterItem is a naming container, so the
            ' rendered ids get a per-row prefix.
            hidden.ID = "hidSlno"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control13
            Return hidden
        End Function

        Public Sub __DataBinding__control13(ByVal sender As Object, ByVal e As EventArgs)
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
            ' The value matches the Slno text shown in the first cell. Because the repeater
            ' rebuilds its rows after a postback, page code can read a row's Slno here without
            ' binding again.
            hidden.Value = Convert.ToString(container.DataItem("Slno"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As DataBoundLiteralControl
            Dim literal As New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            ' Static 0 closes the Slno cell and opens the ReqNo cell. The bound ReqNo and hidReqNo
            ' follow inside it.
            literal.SetStaticString(0, vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""text-align:left;"">" & vbCrLf & "                                    ")
            literal.SetStaticString(1, vbCrLf & "                                    ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control14
            Return literal
        End Function

        Public Sub __DataBind__control14(ByVal sender As Object, ByVal e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
            ' Same late-bound lookup as the Slno cell. A ReqNo of 120 renders as the text 120 in
            ' the second cell.
            literal.SetDataBoundString(0, Convert.ToString(container.DataItem("ReqNo"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control15() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            ' Holds the row's ReqNo, the same value the Edit button later carries as its
            ' CommandArgument.
            hidden.ID = "hidReqNo"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control15
            Return hidden
        End Function

        Public Sub __DataBinding__control15(ByVal sender As Object, ByVal e As EventArgs)
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(container.DataItem("ReqNo"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control16() As DataBoundLiteralControl
            Dim literal As New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            ' white-space:normal lets long doctor names wrap inside the cell instead of widening
            ' the table.
            literal.SetStaticString(0, vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""text-align:left;white-space:normal"">" & vbCrLf & "                                    ")
            literal.SetStaticString(1, vbCrLf & "                                    ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control16
            Return literal
        End Function

        Public Sub __DataBind__control16(ByVal sender As Object, ByVal e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
            ' DocName feeds both this visible cell and hidDocName, so the two always show the same
            ' text after a bind.
            literal.SetDataBoundString(0, Convert.ToString(container.DataItem("DocName"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            ' The ID is hdnDoctorCode, but its value comes from the DoCode column. Search for
            ' DoCode when tracing the data.
            hidden.ID = "hdnDoctorCode"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control17
            Return hidden
        End Function

        Public Sub __DataBinding__control17(ByVal sender As Object, ByVal e As EventArgs)
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(container.DataItem("DoCode"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control18() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            ' It sits in the doctor cell after a whitespace literal. Its value duplicates the
            ' visible DocName text, so the name posts back with the form.
            hidden.ID = "hidDocName"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control18
            Return hidden
        End Function

        Public Sub __DataBinding__control18(ByVal sender As Object, ByVal e As EventArgs)
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(container.DataItem("DocName"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control19() As DataBoundLiteralControl
            Dim literal As New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            ' Closes the doctor cell and opens the reason cell, with the same wrapping rule as the
            ' doctor cell.
            literal.SetStaticString(0, vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""text-align:left;white-space:normal"">" & vbCrLf & "                                    ")
            literal.SetStaticString(1, vbCrLf & "                                    ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control19
            Return literal
        End Function

        Public Sub __DataBind__control19(ByVal sender As Object, ByVal e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
            ' Reason feeds this cell and hidReason. An empty or DBNull Reason leaves the cell
            ' blank.
            literal.SetDataBoundString(0, Convert.ToString(container.DataItem("Reason"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control20() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            ' Although it holds VisitCode, it renders inside the reason cell, right after the
            ' reason text. The cell it sits in has no effect on how it posts.
            hidden.ID = "hdnVisitCode"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control20
            Return hidden
        End Function

        Public Sub __DataBinding__control20(ByVal sender As Object, ByVal e As EventArgs)
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(container.DataItem("VisitCode"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control21() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            ' Posts the row's Reason, matching the text shown in the same cell.
            hidden.ID = "hidReason"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control21
            Return hidden
        End Function

        Public Sub __DataBinding__control21(ByVal sender As Object, ByVal e As EventArgs)
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(container.DataItem("Reason"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control22() As DataBoundLiteralControl
            Dim literal As New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            ' Closes the reason cell and opens the visit date cell, without the wrapping rule.
            literal.SetStaticString(0, vbCrLf & "                                </td>" & vbCrLf & "                                <td style=""text-align:left;"">" & vbCrLf & "                                    ")
            literal.SetStaticString(1, vbCrLf & "                                    ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control22
            Return literal
        End Function

        Public Sub __DataBind__control22(ByVal sender As Object, ByVal e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
            ' Formatted with the request's current culture. If VisitDate is a DateTime column, the
            ' text changes with the culture, so any code that parses hidVisitDate back must use
            ' the same culture.
            literal.SetDataBoundString(0, Convert.ToString(container.DataItem("VisitDate"), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control23() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            ' Carries the same culture-formatted VisitDate text as the visible cell.
            hidden.ID = "hidVisitDate"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control23
            Return hidden
        End Function

        Public Sub __DataBinding__control23(ByVal sender As Object, ByVal e As EventArgs)
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(container.DataItem("VisitDate"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control24() As DataBoundLiteralControl
            ' (4, 3) renders as static 0, Pending, static 1, Cancelled, static 2, Completed,
            ' static 3. Each word sits in its own <b>, coloured black, red and green.
            Dim literal As New DataBoundLiteralControl(4, 3)
            literal.TemplateControl = Me
            literal.SetStaticString(0, vbCrLf & "                                </td>" & vbCrLf & "                                 <td style=""text-align:left;"">" & vbCrLf & "                                   <b style=""color:black"">")
            ' Statics 1 and 2 end with a space after the opening <b>, so the red and green
            ' elements each still hold one space when their word is empty.
            literal.SetStaticString(1, "</b>" & vbCrLf & "                                   <b style=""color:red""> ")
            literal.SetStaticString(2, "</b>" & vbCrLf & "                                   <b style=""color:green""> ")
            literal.SetStaticString(3, "</b>" & vbCrLf & "                                    ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control24
            Return literal
        End Function

        ''' <summary>
        ''' The three comparisons are late-bound tests of an Object against a String. For Status "C"
        ''' the bound strings come out as "", "Cancelled" and "". IIf evaluates both branches, but
        ''' both are constant strings.
        ''' </summary>
        Public Sub __DataBind__control24(ByVal sender As Object, ByVal e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
            ' Each bound text is empty unless Status matches its code. So at most one word shows,
            ' and a Status other than P, C or O shows none.
            literal.SetDataBoundString(0, Convert.ToString(IIf(container.DataItem("Status") = "P", "Pending", ""), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(1, Convert.ToString(IIf(container.DataItem("Status") = "C", "Cancelled", ""), CultureInfo.CurrentCulture))
            literal.SetDataBoundString(2, Convert.ToString(IIf(container.DataItem("Status") = "O", "Completed", ""), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control25() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            ' It posts the raw Status code, for example P, not the word shown in the status cell.
            hidden.ID = "hidStatus"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control25
            Return hidden
        End Function

        Public Sub __DataBinding__control25(ByVal sender As Object, ByVal e As EventArgs)
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
            hidden.Value = Convert.ToString(container.DataItem("Status"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control26() As HtmlInputHidden
            Dim hidden As New HtmlInputHidden()
            hidden.TemplateControl = Me
            ' This per-row HidRef shares its capitalised Hid prefix with the page-level state
            ' inputs, but it is a separate control inside each repeater row.
            hidden.ID = "HidRef"
            CType(hidden, IAttributeAccessor).SetAttribute("type", "hidden")
            AddHandler hidden.DataBinding, AddressOf __DataBinding__control26
            Return hidden
        End Function

        Public Sub __DataBinding__control26(ByVal sender As Object, ByVal e As EventArgs)
            Dim hidden As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(hidden.BindingContainer, RepeaterItem)
            ' HidRef is filled from the IPOP column.
            hidden.Value = Convert.ToString(container.DataItem("IPOP"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control27() As DataBoundLiteralControl
            Dim literal As New DataBoundLiteralControl(2, 1)
            literal.TemplateControl = Me
            ' Static 0 closes the status cell and opens a plain cell for the user name. Static 1
            ' closes that cell and opens the right-aligned cell that holds the Edit button.
            literal.SetStaticString(0, vbCrLf & "                                </td>" & vbCrLf & "                                <td> ")
            literal.SetStaticString(1, "</td>" & vbCrLf & "                                <td style=""text-align:right;"">" & vbCrLf & "                                    ")
            AddHandler literal.DataBinding, AddressOf __DataBind__control27
            Return literal
        End Function

        Public Sub __DataBind__control27(ByVal sender As Object, ByVal e As EventArgs)
            Dim literal As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(literal.BindingContainer, RepeaterItem)
            ' Unlike the other cells, ToString is called first, so UserName must not be Nothing. A
            ' DBNull still gives an empty string.
            literal.SetDataBoundString(0, Convert.ToString(container.DataItem("UserName").ToString(), CultureInfo.CurrentCulture))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control28() As ImageButton
            ' The Command event of an ImageButton inside a repeater row bubbles up as the
            ' Repeater's ItemCommand. CommandName and CommandArgument arrive there together with
            ' the RepeaterItem.
            Dim imageButton As New ImageButton()
            imageButton.TemplateControl = Me
            ' The skin is applied before the explicit settings below, so those settings override
            ' the theme skin.
            imageButton.ApplyStyleSheetSkin(Me)
            imageButton.ImageUrl = "../Img/Edit.png"
            CType(imageButton, IAttributeAccessor).SetAttribute("Style", "padding: 2px")
            ' The repeater's ItemCommand handler tells the two row buttons apart by CommandName:
            ' ViewRow is the Edit button and DeleteRow is the Cancel button.
            imageButton.CommandName = "ViewRow"
            ' NewButton is the same CSS class that btnview and btSave use.
            imageButton.CssClass = "NewButton"
            ' The Edit button's ID is imgView, while the Cancel button's ID is ImageButton1. Use
            ' these IDs with FindControl on a RepeaterItem.
            imageButton.ID = "imgView"
            imageButton.ToolTip = "Edit Item"
            AddHandler imageButton.DataBinding, AddressOf __DataBinding__control28
            Return imageButton
        End Function

        Public Sub __DataBinding__control28(ByVal sender As Object, ByVal e As EventArgs)
            Dim imageButton As ImageButton = CType(sender, ImageButton)
            Dim container As RepeaterItem = CType(imageButton.BindingContainer, RepeaterItem)
            ' Hidden for Cancelled (C) and Completed (O) rows. Pending rows, and any other status,
            ' keep the button. CBool parses "False" and "true" regardless of case. Or evaluates
            ' both comparisons.
            imageButton.Visible = CBool(IIf(container.DataItem("Status") = "C" Or container.DataItem("Status") = "O", "False", "true"))
            ' Edit passes ReqNo as its argument, while Cancel passes Slno. The handler must read
            ' each one accordingly.
            imageButton.CommandArgument = Convert.ToString(container.DataItem("ReqNo"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control29() As ImageButton
            Dim imageButton As New ImageButton()
            imageButton.TemplateControl = Me
            imageButton.ApplyStyleSheetSkin(Me)
            ' The Cancel button goes through the same skin step as Edit, then overrides the image,
            ' padding, command name and class.
            imageButton.ImageUrl = "../Img/Clear.png"
            CType(imageButton, IAttributeAccessor).SetAttribute("Style", "padding: 2px")
            ' DeleteRow is the name the ItemCommand handler receives for this button.
            imageButton.CommandName = "DeleteRow"
            imageButton.CssClass = "NewButton"
            imageButton.ID = "ImageButton1"
            imageButton.ToolTip = "Cancel Item"
            AddHandler imageButton.DataBinding, AddressOf __DataBinding__control29
            Return imageButton
        End Function

        Public Sub __DataBinding__control29(ByVal sender As Object, ByVal e As EventArgs)
            Dim imageButton As ImageButton = CType(sender, ImageButton)
            Dim container As RepeaterItem = CType(imageButton.BindingContainer, RepeaterItem)
            ' Slno, not ReqNo as on the Edit button. The visibility rule is the same as Edit's.
            imageButton.CommandArgument = Convert.ToString(container.DataItem("Slno"), CultureInfo.CurrentCulture)
            imageButton.Visible = CBool(IIf(container.DataItem("Status") = "C" Or container.DataItem("Status") = "O", "false", "true"))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control11(ByVal __ctrl As Control)
            ' Builds one table row of nine cells, in this order: Slno, ReqNo, doctor name, reason,
            ' visit date, status, user name, Edit button, Cancel button. The data source must
            ' supply Slno, ReqNo, DocName, DoCode, Reason, VisitCode, VisitDate, Status, IPOP and
            ' UserName, or binding fails.
            Dim slnoLiteral As DataBoundLiteralControl = __BuildControl__control12()
            Dim reasonHidden As HtmlInputHidden
            Dim visitDateLiteral As DataBoundLiteralControl
            Dim visitDateHidden As HtmlInputHidden
            Dim statusLiteral As DataBoundLiteralControl
            Dim statusHidden As HtmlInputHidden
            Dim refHidden As HtmlInputHidden
            Dim userNameLiteral As DataBoundLiteralControl
            Dim viewButton As ImageButton
            Dim cancelButton As ImageButton
            Dim slnoHidden As HtmlInputHidden
            Dim reqNoLiteral As DataBoundLiteralControl
            Dim reqNoHidden As HtmlInputHidden
            Dim docNameLiteral As DataBoundLiteralControl
            Dim doctorCodeHidden As HtmlInputHidden
            Dim docNameHidden As HtmlInputHidden
            Dim reasonLiteral As DataBoundLiteralControl
            Dim visitCodeHidden As HtmlInputHidden
            Dim parser As IParserAccessor = __ctrl
            ' Child order is markup order. The literals open and close the cells, so a control
            ' inserted between them lands in a different cell.
            parser.AddParsedSubObject(slnoLiteral)
            ' hidSlno is added right after the Slno literal, so it sits in the first cell before
            ' static 0 of the next literal closes that cell.
            slnoHidden = __BuildControl__control13()
            parser.AddParsedSubObject(slnoHidden)
            reqNoLiteral = __BuildControl__control14()
            parser.AddParsedSubObject(reqNoLiteral)
            reqNoHidden = __BuildControl__control15()
            parser.AddParsedSubObject(reqNoHidden)
            docNameLiteral = __BuildControl__control16()
            parser.AddParsedSubObject(docNameLiteral)
            doctorCodeHidden = __BuildControl__control17()
            parser.AddParsedSubObject(doctorCodeHidden)
            ' Only whitespace between two hidden inputs. It adds nothing visible.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                     "))
            docNameHidden = __BuildControl__control18()
            parser.AddParsedSubObject(docNameHidden)
            reasonLiteral = __BuildControl__control19()
            parser.AddParsedSubObject(reasonLiteral)
            visitCodeHidden = __BuildControl__control20()
            parser.AddParsedSubObject(visitCodeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                     "))
            reasonHidden = __BuildControl__control21()
            parser.AddParsedSubObject(reasonHidden)
            visitDateLiteral = __BuildControl__control22()
            parser.AddParsedSubObject(visitDateLiteral)
            visitDateHidden = __BuildControl__control23()
            parser.AddParsedSubObject(visitDateHidden)
            statusLiteral = __BuildControl__control24()
            parser.AddParsedSubObject(statusLiteral)
            statusHidden = __BuildControl__control25()
            parser.AddParsedSubObject(statusHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            ' HidRef is added after statusHidden, so both hidden inputs sit in the status cell.
            refHidden = __BuildControl__control26()
            parser.AddParsedSubObject(refHidden)
            userNameLiteral = __BuildControl__control27()
            parser.AddParsedSubObject(userNameLiteral)
            ' The Edit button lands in the right-aligned cell that userNameLiteral's static 1
            ' opened.
            viewButton = __BuildControl__control28()
            parser.AddParsedSubObject(viewButton)
            ' Closes the Edit cell and opens the last, left-aligned cell, so the Cancel button
            ' gets a cell of its own.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                    <td style=""text-align:left;"">" & vbCrLf & "                                    "))
            cancelButton = __BuildControl__control29()
            parser.AddParsedSubObject(cancelButton)
            ' Closes the last cell and the row. The repeater then starts the next row or, after
            ' the last row, the footer.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                            </tr>" & vbCrLf & "                        "))
        End Sub

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control30(ByVal __ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' The footer only closes the table, so the table has to be opened before the rows, in
            ' the header template.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </table>" & vbCrLf & "                        "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlRptItemDetails() As Repeater
            Dim itemRepeater As New Repeater()
            ' RptItemDetails is the field page code binds. Setting its DataSource and calling
            ' DataBind runs the DataBinding handlers above once per row.
            RptItemDetails = itemRepeater
            itemRepeater.TemplateControl = Me
            ' Header, item and footer templates render in that order for each data bind. The item
            ' template runs once per data row.
            itemRepeater.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control10))
            itemRepeater.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control11))
            itemRepeater.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control30))
            ' The repeater is a naming container, so the row controls get IDs prefixed with
            ' RptItemDetails and the item index.
            itemRepeater.ID = "RptItemDetails"
            ' Starts hidden. A hidden Repeater renders nothing, header and footer included, until
            ' page code makes it visible.
            itemRepeater.Visible = False
            Return itemRepeater
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnview() As Button
            Dim viewButton As New Button()
            ' A server Button with the default UseSubmitBehavior, so it renders as a submit input,
            ' unlike btSave.
            btnview = viewButton
            viewButton.TemplateControl = Me
            viewButton.ApplyStyleSheetSkin(Me)
            viewButton.ID = "btnview"
            ' The spaces around the text are part of the label and render inside the button.
            viewButton.Text = " View Previous "
            viewButton.CssClass = "NewButton"
            ' The leading line break inside the style value is harmless CSS whitespace.
            CType(viewButton, IAttributeAccessor).SetAttribute("Style", vbCrLf & "                        height: 30px; width: 100px;")
            viewButton.TabIndex = 6
            Return viewButton
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtSave() As Button
            Dim saveButton As New Button()
            ' TabIndex 4 puts Save right after the remarks box in the tab order.
            btSave = saveButton
            saveButton.TemplateControl = Me
            saveButton.ApplyStyleSheetSkin(Me)
            saveButton.ID = "btSave"
            saveButton.Text = " Save[Alt+S] "
            saveButton.CssClass = "NewButton"
            CType(saveButton, IAttributeAccessor).SetAttribute("Style", vbCrLf & "                        height: 30px; width: 100px;")
            ' Because the button sits inside the UpdatePanel's content template, its postback is
            ' handled as an asynchronous one by default, and the divLoadMessage text appears
            ' during it.
            saveButton.TabIndex = 4
            ' Renders as a plain button that posts back through script, not as a submit input.
            saveButton.UseSubmitBehavior = False
            Return saveButton
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnCancel() As HtmlInputButton
            Dim inputButton As New HtmlInputButton()
            btnCancel = inputButton
            inputButton.TemplateControl = Me
            ' A plain type=button never submits the form by itself. Any effect comes from client
            ' script.
            CType(inputButton, IAttributeAccessor).SetAttribute("type", "button")
            inputButton.ID = "btnCancel"
            ' Hidden with CSS rather than Visible=False, so the input is still rendered and client
            ' script can find or click it by id.
            CType(inputButton, IAttributeAccessor).SetAttribute("style", "display:none")
            Return inputButton
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDteTrigger() As HtmlInputButton
            Dim inputButton As New HtmlInputButton()
            DteTrigger = inputButton
            inputButton.TemplateControl = Me
            CType(inputButton, IAttributeAccessor).SetAttribute("type", "button")
            inputButton.ID = "DteTrigger"
            ' Same as btnCancel: it stays in the page so script can reach it, and it takes no
            ' space.
            CType(inputButton, IAttributeAccessor).SetAttribute("style", "display:none")
            Return inputButton
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control9(ByVal __ctrl As Control)
            Dim patientIdDiv As HtmlGenericControl
            Dim prevSlnoHidden As HtmlInputHidden
            Dim savedHidden As HtmlInputHidden
            Dim editedHidden As HtmlInputHidden
            Dim removedHidden As HtmlInputHidden
            Dim docNameInput As HtmlInputText
            Dim docCodeHidden As HtmlInputHidden
            Dim reqDateDiv As HtmlGenericControl
            Dim visitInput As HtmlInputText
            Dim remarksArea As HtmlTextArea
            Dim statusLabel As HtmlGenericControl
            Dim patientNameDiv As HtmlGenericControl
            Dim refLabel As HtmlGenericControl
            Dim itemRepeater As Repeater
            Dim viewButton As Button
            Dim saveButton As Button
            Dim cancelButton As HtmlInputButton
            Dim dateTriggerButton As HtmlInputButton
            Dim doctorNameDiv As HtmlGenericControl
            Dim ipNumberDiv As HtmlGenericControl
            Dim admissionDateDiv As HtmlGenericControl
            Dim nursingStationDiv As HtmlGenericControl
            Dim roomTypeDiv As HtmlGenericControl
            Dim roomDiv As HtmlGenericControl
            Dim bedNumberDiv As HtmlGenericControl
            ' Each child is added in render order. The literals between the controls carry the
            ' banner and entry-table markup, so moving a control moves it to another cell.
            Dim parser As IParserAccessor = __ctrl
            ' Form layout in render order: patient banner, hidden state fields, entry row, message
            ' labels, history repeater, buttons. The resource chain resumes at 12736.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(12736, 790, True))
            patientIdDiv = __BuildControlDiv_Patient_ID()
            parser.AddParsedSubObject(patientIdDiv)
            ' The banner pairs a label cell with a value cell. The literal closes the Patient ID
            ' value cell and writes the Patient Name label cell.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                  Patient Name" & vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                "))
            patientNameDiv = __BuildControlDiv_Patient_Name()
            parser.AddParsedSubObject(patientNameDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                Doctor" & vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                 "))
            doctorNameDiv = __BuildControlDiv_Doctor_Name()
            parser.AddParsedSubObject(doctorNameDiv)
            ' 13526 + 274 = 13800, the offset of the next banner slice.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(13526, 274, True))
            ipNumberDiv = __BuildControlDiv_IP_Number()
            parser.AddParsedSubObject(ipNumberDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                               Admission Date" & vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                 "))
            admissionDateDiv = __BuildControlDiv_Admission_Date()
            parser.AddParsedSubObject(admissionDateDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                  Nursing Station" & vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                "))
            nursingStationDiv = __BuildControlDiv_Nursing_Station()
            parser.AddParsedSubObject(nursingStationDiv)
            ' The last banner slice. It leads into the room type cell.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(13800, 281, True))
            roomTypeDiv = __BuildControlDiv_Room_Type()
            parser.AddParsedSubObject(roomTypeDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                         </td>" & vbCrLf & "                         <td>" & vbCrLf & "                             Room " & vbCrLf & "                   " & vbCrLf & "                         </td>" & vbCrLf & "                         <td>" & vbCrLf & "                              "))
            roomDiv = __BuildControlDiv_Room()
            parser.AddParsedSubObject(roomDiv)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                         </td>" & vbCrLf & "                         <td>" & vbCrLf & "                             Bed" & vbCrLf & "                   " & vbCrLf & "                         </td>" & vbCrLf & "                         <td>" & vbCrLf & "                              "))
            bedNumberDiv = __BuildControlDiv_Bed_Number()
            parser.AddParsedSubObject(bedNumberDiv)
            ' Closes the banner table and its wrapping div. Everything after this belongs to the
            ' hidden state fields and the entry area.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                         </td>" & vbCrLf & "                     </tr>" & vbCrLf & "                    </table>" & vbCrLf & "                </div>" & vbCrLf & vbCrLf & "              " & vbCrLf & "                    " & vbCrLf & vbCrLf & vbCrLf & "      " & vbCrLf & vbCrLf & "      " & vbCrLf & vbCrLf & vbCrLf & "                "))
            ' The four state inputs sit between the banner and the entry table, outside any table
            ' cell.
            prevSlnoHidden = __BuildControlHidPrevSlno()
            parser.AddParsedSubObject(prevSlnoHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            savedHidden = __BuildControlHidSaved()
            parser.AddParsedSubObject(savedHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            editedHidden = __BuildControlHidEdited()
            parser.AddParsedSubObject(editedHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                "))
            removedHidden = __BuildControlHidRemoved()
            parser.AddParsedSubObject(removedHidden)
            ' 13800 + 281 = 14081. The resource chunks below keep following on: 14555, 14889,
            ' 15184, 15809.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(14081, 474, True))
            ' txtDocName and HidDocCode share one div inside the same cell, so the shown name and
            ' its code sit side by side in the markup.
            docNameInput = __BuildControltxtDocName()
            parser.AddParsedSubObject(docNameInput)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            docCodeHidden = __BuildControlHidDocCode()
            parser.AddParsedSubObject(docCodeHidden)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "                            </td>" & vbCrLf & vbCrLf & "                            <td>" & vbCrLf & "                                 Visit Date" & vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                 "))
            ' The Visit Date label cell comes first, then div_ReqDate with TxtVisitDate inside it.
            reqDateDiv = __BuildControldiv_ReqDate()
            parser.AddParsedSubObject(reqDateDiv)
            ' 14081 + 474 = 14555, so this slice follows straight on from the one before the
            ' doctor name input.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(14555, 334, True))
            visitInput = __BuildControlTxtVisit()
            parser.AddParsedSubObject(visitInput)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(14889, 295, True))
            remarksArea = __BuildControltxtremarks()
            parser.AddParsedSubObject(remarksArea)
            ' Closes the remarks cell and the entry row, then opens a four-column row whose <b>
            ' wraps lblstatus.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </div>" & vbCrLf & "                            </td>" & vbCrLf & vbCrLf & "                           " & vbCrLf & "                        </tr>" & vbCrLf & "                        <tr>" & vbCrLf & "                             <td colspan=""4"">" & vbCrLf & "                                <b>"))
            statusLabel = __BuildControllblstatus()
            parser.AddParsedSubObject(statusLabel)
            parser.AddParsedSubObject(New LiteralControl("</b>" & vbCrLf & vbCrLf & "                               <b>"))
            refLabel = __BuildControllblref()
            parser.AddParsedSubObject(refLabel)
            ' Closes the message row, the entry table and its div. The repeater is placed after
            ' them, outside the entry table.
            parser.AddParsedSubObject(New LiteralControl("</b>" & vbCrLf & "                            </td>" & vbCrLf & "                            " & vbCrLf & "                        </tr>" & vbCrLf & "                    </table>" & vbCrLf & vbCrLf & "                </div>" & vbCrLf & vbCrLf & vbCrLf & "                "))
            itemRepeater = __BuildControlRptItemDetails()
            parser.AddParsedSubObject(itemRepeater)
            ' 14889 + 295 = 15184. This slice runs 625 characters and leads into the button row.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15184, 625, True))
            viewButton = __BuildControlbtnview()
            parser.AddParsedSubObject(viewButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                 "))
            saveButton = __BuildControlbtSave()
            parser.AddParsedSubObject(saveButton)
            ' 15184 + 625 = 15809. This is the last resource slice, 318 characters, before the two
            ' CSS-hidden buttons.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(15809, 318, True))
            cancelButton = __BuildControlbtnCancel()
            parser.AddParsedSubObject(cancelButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                         "))
            dateTriggerButton = __BuildControlDteTrigger()
            parser.AddParsedSubObject(dateTriggerButton)
            ' Closes the button cell, row, table and div, and ends the panel's content.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                        </tr>" & vbCrLf & "                    </table>" & vbCrLf & "                </div>" & vbCrLf & "            "))
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim panel As New UpdatePanel()
            ' The base class field is assigned before the template is set, so page code can refer
            ' to UpdatePanel1 once the tree exists.
            UpdatePanel1 = panel
            ' Every control built in this template is inside the panel. With the default
            ' UpdateMode of Always, the whole block is refreshed on each asynchronous postback.
            panel.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control9))
            ' UpdatePanel renders a div with this ID, which client script can use to find the
            ' refreshed block.
            panel.ID = "UpdatePanel1"
            Return panel
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlform1() As HtmlForm
            Dim pageForm As New HtmlForm()
            ' The form is the only HtmlForm added to the page. The ScriptManager, progress message
            ' and update panel all live inside it.
            form1 = pageForm
            pageForm.ID = "form1"
            Dim manager As ScriptManager
            Dim progress As UpdateProgress
            Dim panel As UpdatePanel
            Dim parser As IParserAccessor = pageForm
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            ' The ScriptManager must come before the UpdateProgress and UpdatePanel in the form,
            ' because they look it up when they initialise.
            manager = __BuildControlScriptManager1()
            parser.AddParsedSubObject(manager)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & vbCrLf & "  " & vbCrLf & "        "))
            progress = __BuildControldivLoadMessage()
            parser.AddParsedSubObject(progress)
            ' divMessage is static markup, not a server control, so only client script can show or
            ' fill it. It sits outside the UpdatePanel, so asynchronous postbacks do not replace
            ' it.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div id=""divMessage"" class=""divNormalMessage"" style=""display: none"">" & vbCrLf & "        </div>" & vbCrLf & "        " & vbCrLf & "          " & vbCrLf & vbCrLf & vbCrLf & "        "))
            panel = __BuildControlUpdatePanel1()
            ' The panel is added after the progress control and the static message div, so its
            ' block renders below them.
            parser.AddParsedSubObject(panel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "    " & vbCrLf & vbCrLf & vbCrLf & vbCrLf & " " & vbCrLf & "    "))
            Return pageForm
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(ByVal __ctrl As ns_crossvisitentry_aspx)
            ' Culture is set before any control is built, so later culture-dependent formatting,
            ' such as the repeater's Convert.ToString calls, uses it.
            InitializeCulture()
            Dim headControl As HtmlHead
            Dim pageForm As HtmlForm
            Dim parser As IParserAccessor = __ctrl
            ' The page declares XHTML 1.0 Transitional, which puts browsers in standards mode for
            ' the stylesheets loaded in the head.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "<!DOCTYPE html PUBLIC ""-//W3C//DTD XHTML 1.0 Transitional//EN"" ""http://www.w3.org/TR/xhtml1/DTD/xhtml1-transitional.dtd"">" & vbCrLf & "<html xmlns=""http://www.w3.org/1999/xhtml"">" & vbCrLf))
            headControl = __BuildControl__control2()
            ' The server-side head is added before the body, so Page.Header is set by the time
            ' page events run.
            parser.AddParsedSubObject(headControl)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "<body>" & vbCrLf & "    "))
            ' The form is the body's only server control. Everything interactive is built under
            ' it.
            pageForm = __BuildControlform1()
            parser.AddParsedSubObject(pageForm)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf))
        End Sub

        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            ' The base call runs first, before the string resource pointer is set and the tree is
            ' built.
            MyBase.FrameworkInitialize()
            ' Must run before the tree is built, because every resource-based literal reads from
            ' this pointer.
            Me.SetStringResourcePointer(__stringResource, 0)
            ' The tree is built after the pointer is set, because the head, header template and
            ' panel template all read resource slices.
            __BuildControlTree(Me)
            ' Registers the two files listed in the constructor with the current response.
            AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation for form, query string and cookie values. Posting
            ' markup-like text, for example "<b>" in the remarks, raises an
            ' HttpRequestValidationException when that value is read.
            Request.ValidateInput()
        End Sub

        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            ' A fixed value for this page type. ASP.NET uses it in view state validation, so it
            ' must match between the page that rendered and the page that receives the postback.
            Return -2046452969
        End Function

        ''' <summary>
        ''' The base ProcessRequest runs the page life cycle for the request, which calls
        ''' FrameworkInitialize before the page events run.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(ByVal context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub
    End Class
End Namespace
