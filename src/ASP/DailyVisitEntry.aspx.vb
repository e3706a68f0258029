' Builds the control tree and HTML of a daily visit entry page: a patient header, entry fields for
' visit, doctor, amount, discount, co-pay and tax, and a repeater of earlier visits.
' FrameworkInitialize loads the shared string resource, and then __BuildControlTree adds a text
' area and the form. The form's builder calls one builder per child, and each builder stores its
' control in the inherited field of the same name. Static markup comes from inline literals or
' from back-to-back slices of the resource. A render delegate writes more slices around request
' values, session values and client ids, and draws both top-level children at set points.
Imports System.Globalization
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls

Namespace ASP

    ''' <summary>
    ''' Page type served for this path. It inherits NS_DailyVisitEntry, which supplies the control
    ''' fields every builder assigns and the shared decimalvalue used when formatting repeater rows.
    ''' Implementing IRequiresSessionState gives the request read-write session state. The render
    ''' delegate needs that because it writes the HoCode, UserCode and OutletCode session values
    ''' straight into the page script.
    ''' </summary>
    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class ns_dailyvisitentry_aspx
        Inherits NS_DailyVisitEntry
        Implements System.Web.SessionState.IRequiresSessionState

        ''' <summary>
        ''' Shared by every instance of the page type in the application domain. The first
        ''' constructor fills __stringResource and __fileDependencies and only then sets this to
        ''' True, so later instances skip the loading and reuse both values.
        ''' </summary>
        Private Shared __initialized As Boolean
        ''' <summary>
        ''' Resource holding most of the page's static markup. FrameworkInitialize must pass it to
        ''' SetStringResourcePointer before the tree is built, because every
        ''' CreateResourceBasedLiteralControl and WriteUTF8ResourceString call reads its slice from
        ''' it.
        ''' </summary>
        Private Shared __stringResource As Object
        ''' <summary>
        ''' Wrapped list of the page's two source paths. It is built once and registered again
        ''' through AddWrappedFileDependencies in FrameworkInitialize on every request.
        ''' </summary>
        Private Shared __fileDependencies As Object

        <DebuggerNonUserCode()>
        Public Sub New()
            MyBase.New()
            ' App-relative path the page reports as its own. Its directory is what relative URLs
            ' such as ../Img/Edit.png on the image buttons are resolved against.
            Me.AppRelativeVirtualPath = "~/NS/DailyVisitEntry.aspx"
            ' Only an instance that finds the shared flag still False loads the resource and
            ' dependencies. The flag is set as the last step, after both shared fields hold their
            ' values.
            If Not __initialized Then
                __stringResource = Me.ReadStringResource()
                ' Dim dependencies(1) gives an upper bound of 1, so the array has exactly two
                ' slots: the markup page and its code file.
                Dim dependencies(1) As String
                dependencies(0) = "~/NS/DailyVisitEntry.aspx"
                dependencies(1) = "~/NS/DailyVisitEntry.aspx.vb"
                __fileDependencies = GetWrappedFileDependencies(dependencies)
                __initialized = True
            End If
            ' ScriptTimeout is measured in seconds, so 30000000 allows roughly 347 days (30000000
            ' / 86400) per request. Unlike the block above, this runs on every construction, so
            ' each request gets the setting.
            Server.ScriptTimeout = 30000000
        End Sub

        ''' <summary>
        ''' Returning False switches off binding of handlers by method name, such as Page_Load or
        ''' Page_Init. Page events reach only handlers wired up explicitly, so adding a method with
        ''' such a name does nothing by itself.
        ''' </summary>
        Protected Overrides ReadOnly Property SupportAutoEvents() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Cancel-remarks text area added as the page's first child, ahead of the form. The render
        ''' delegate draws parameterContainer.Controls(0) at one set point, so this control's place
        ''' in __BuildControlTree decides where it appears in the output. Its Maxlength of 250 and
        ''' the Mandatory class are plain attributes passed through to the browser.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtCancelRem1() As HtmlTextArea
            Dim ctrl As New HtmlTextArea()
            txtCancelRem1 = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width:95%")
            ctrl.ID = "txtCancelRem1"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
            CType(ctrl, IAttributeAccessor).SetAttribute("Maxlength", "250")
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden fields like this one are built with only an id and a type, so they render empty.
        ''' Any value must be set afterwards by page code or the browser, and it returns on postback
        ''' as a posted input.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdninvdecimal() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdninvdecimal = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdninvdecimal"
            Return ctrl
        End Function

        ''' <summary>
        ''' hdnRateRt, hdnDiscRt, hdnCoPayRt and hidDecimal sit directly in the form, outside
        ''' UpdatePanel1. A partial postback re-renders only the panel's content, so these fields
        ''' keep their client-side values across asynchronous refreshes while still being posted.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnRateRt() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnRateRt = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnRateRt"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnDiscRt() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnDiscRt = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnDiscRt"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnCoPayRt() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnCoPayRt = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnCoPayRt"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidDecimal() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidDecimal = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidDecimal"
            Return ctrl
        End Function

        ''' <summary>
        ''' hdnDrFee is the sole server child of the divRemarks block, which is styled display:none.
        ''' Hidden inputs inside a hidden parent are still submitted with the form.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnDrFee() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnDrFee = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnDrFee"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnTaxRt() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnTaxRt = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnTaxRt"
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden partner of the txtCancelRem text area. Both sit in the form outside the
        ''' UpdatePanel, so their values survive partial refreshes of the panel.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnCancelRem() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnCancelRem = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnCancelRem"
            Return ctrl
        End Function

        ''' <summary>
        ''' Second cancel-remarks text area, placed inside the form and styled display:none. Fields
        ''' hidden by style are still submitted, so its text is posted with the form even while it
        ''' is not shown. Its maxlength attribute allows 500 characters, against 250 for
        ''' txtCancelRem1.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtCancelRem() As HtmlTextArea
            Dim ctrl As New HtmlTextArea()
            txtCancelRem = ctrl
            ctrl.ID = "txtCancelRem"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory")
            CType(ctrl, IAttributeAccessor).SetAttribute("maxlength", "500")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return ctrl
        End Function

        ''' <summary>
        ''' ScriptManager1 must come before the UpdateProgress and UpdatePanel in the control tree,
        ''' because both look up the page's ScriptManager during their life cycle. The form builder
        ''' adds it ahead of both.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlScriptManager1() As ScriptManager
            Dim ctrl As New ScriptManager()
            ScriptManager1 = ctrl
            ctrl.ID = "ScriptManager1"
            Return ctrl
        End Function

        ''' <summary>
        ''' Close-button box positioned absolutely in the title bar. Its content is a literal img
        ''' tag with id btnDialogClose; that is plain markup rather than a server control, so only
        ''' client script can reach the image.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDivNewRightCloseButton() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            DivNewRightCloseButton = ctrl
            ctrl.ID = "DivNewRightCloseButton"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "position: absolute;padding: 5px; top: 0px;right: 22px;cursor:pointer;width: 15px; height: 20px; border-bottom-color: white; border-bottom-width: 1px; background-color: rgb(211, 71, 27);")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        <img src=""../Img/whiteclose.png"" id=""btnDialogClose"" style=""margin-left: -3px;"" title=""Close"">" & vbCrLf & "                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Progress template body for divLoadMessage. It holds a single whitespace literal, so the
        ''' UpdateProgress renders no visible content of its own.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control2(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
        End Sub

        ''' <summary>
        ''' UpdateProgress with no AssociatedUpdatePanelID, so it responds to any asynchronous
        ''' postback on the page. CompiledTemplateBuilder runs __BuildControl__control2 each time
        ''' the template is instantiated.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivLoadMessage() As UpdateProgress
            Dim ctrl As New UpdateProgress()
            divLoadMessage = ctrl
            ctrl.ProgressTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control2))
            ctrl.ID = "divLoadMessage"
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden input button wired as UpdatePanel1's asynchronous trigger through its ServerClick
        ''' event. It sits outside the panel, so without that trigger a click would post the whole
        ''' page. Because of display:none, a programmatic click is the way to raise it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlBtncheckActfee() As HtmlInputButton
            Dim ctrl As New HtmlInputButton()
            BtncheckActfee = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "BtncheckActfee"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return ctrl
        End Function

        ''' <summary>
        ''' ScCode and the hidden fields built after it are grouped in a plain div of the form,
        ''' outside the UpdatePanel. The form is not a naming container, so each field's client id
        ''' equals its ID, and the jQuery selectors in the rendered script rely on that.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlScCode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ScCode = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "ScCode"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdn_inscode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdn_inscode = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdn_inscode"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdn_CoPayPrsnt() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdn_CoPayPrsnt = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdn_CoPayPrsnt"
            Return ctrl
        End Function

        ''' <summary>
        ''' Read by id into paramData.CreditLmtPatientCode in the rendered script. Renaming the ID
        ''' requires changing the script's selector with it.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlHidCrLmtPntNo() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            HidCrLmtPntNo = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "HidCrLmtPntNo"
            Return ctrl
        End Function

        ''' <summary>
        ''' Read by id into paramData.PrevDiscAmount in the rendered script, so this ID string and
        ''' that selector must stay identical.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlHidPrevDiscAmount() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            HidPrevDiscAmount = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "HidPrevDiscAmount"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnServerDate() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnServerDate = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnServerDate"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidCuCode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidCuCode = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidCuCode"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidScCode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidScCode = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidScCode"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidcopaybasedon() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidcopaybasedon = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidcopaybasedon"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidCoparPer() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidCoparPer = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidCoparPer"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidITCODE() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidITCODE = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidITCODE"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidins_slno() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidins_slno = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidins_slno"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnDefaultDoc() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnDefaultDoc = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnDefaultDoc"
            Return ctrl
        End Function

        ''' <summary>
        ''' Patient-id label inside the UpdatePanel template. Like the other template-built header
        ''' controls, it gets TemplateControl set to this page and holds only whitespace, so its
        ''' text must be set after construction. Setting InnerText or InnerHtml replaces that
        ''' whitespace child.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivLbl_pId() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divLbl_pId = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "divLbl_pId"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Patient-name label built like the other header labels but with no whitespace child, so
        ''' its Controls collection starts empty.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivLbl_PatientName() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divLbl_PatientName = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "divLbl_PatientName"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivLbl_IpNo() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divLbl_IpNo = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "divLbl_IpNo"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldiv_serverDate() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            div_serverDate = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "div_serverDate"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Read-only entry-date box that starts empty. A readonly input, unlike the disabled inputs
        ''' in the entry block, is still submitted with the form, so its value comes back on
        ''' postback.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtEntDate() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtEntDate = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtEntDate"
            CType(ctrl, IAttributeAccessor).SetAttribute("readonly", "readonly")
            ctrl.Value = ""
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivLbl_AdmitDate() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divLbl_AdmitDate = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "divLbl_AdmitDate"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Nursing-station label whose initial literal child is the text General Ward. Setting
        ''' InnerText or InnerHtml from page code replaces that text.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldivLbl_NursingStation() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divLbl_NursingStation = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "divLbl_NursingStation"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        General Ward" & vbCrLf & "                                    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivLbl_RoomType() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divLbl_RoomType = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "divLbl_RoomType"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlDiv_Room() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            Div_Room = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "Div_Room"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivLbl_BedNo() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divLbl_BedNo = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "divLbl_BedNo"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden bed code beside the bed label in the header table. It is inside the panel
        ''' template, so a partial refresh re-renders it with whatever value the server holds at
        ''' that moment.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnBedCode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnBedCode = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnBedCode"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnDbSlno() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnDbSlno = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnDbSlno"
            Return ctrl
        End Function

        ''' <summary>
        ''' The only pageState field with a starting value, the string "false". As a posted input,
        ''' its value on postback is whatever the browser sends, which overrides this default.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnCancelState() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnCancelState = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnCancelState"
            ctrl.Value = "false"
            Return ctrl
        End Function

        ''' <summary>
        ''' Together with hdnDbSlno and hdnCancelState, this field makes up the pageState div. All
        ''' three are inside the UpdatePanel template.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnActionState() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnActionState = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnActionState"
            Return ctrl
        End Function

        ''' <summary>
        ''' Built only through __BuildControlCreditLimtMsg, which nests it inside the credit-limit
        ''' message div rather than placing it on its own.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhidCreditAmount() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidCreditAmount = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidCreditAmount"
            Return ctrl
        End Function

        ''' <summary>
        ''' Red, boxed credit-limit message floated right. Its children are whitespace and the
        ''' hidCreditAmount field. Setting InnerText or InnerHtml on this div from page code would
        ''' replace those children and drop the hidden field from the output.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlCreditLimtMsg() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            CreditLimtMsg = ctrl
            ctrl.ID = "CreditLimtMsg"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "font-weight: bold; float: right; width: auto; color: red; border: 1px solid black; margin-right: 10px; margin-top: 5px; padding: 3px;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim ctlHidCreditAmount As HtmlInputHidden = __BuildControlhidCreditAmount()
            parser.AddParsedSubObject(ctlHidCreditAmount)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Return ctrl
        End Function

        ''' <summary>
        ''' First stop of the tab order 1 to 5 across txtVisitDesc, txtDocName, txtamount,
        ''' txtDiscount and txtCo_Pay; btSave continues it at 6. Setting autocomplete to off keeps
        ''' the browser's own suggestion list from covering the box.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtVisitDesc() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtVisitDesc = ctrl
            ctrl.ID = "txtVisitDesc"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory jumpFocusToNext")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "1")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 93%; height: 15px;")
            Return ctrl
        End Function

        ''' <summary>
        ''' hidVisitCode is read by id into paramData.visitTypeCode in the rendered script.
        ''' hidPrevVsCode, built next, follows the same pattern.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhidVisitCode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidVisitCode = ctrl
            ctrl.ID = "hidVisitCode"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhidPrevVsCode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hidPrevVsCode = ctrl
            ctrl.ID = "hidPrevVsCode"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        ''' <summary>
        ''' Tab stop 2. The rendered script clears this box and HidDocCode when the DFLTADMDOC
        ''' request value is anything other than "Y".
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtDocName() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtDocName = ctrl
            ctrl.ID = "txtDocName"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory jumpFocusToNext")
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("autocomplete", "off")
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "2")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 93%; height: 15px;")
            Return ctrl
        End Function

        ''' <summary>
        ''' HidDocCode is read into paramData.doCode. When DFLTADMDOC is "Y", the rendered script
        ''' sets it to the DoCode request value if it holds a different code.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlHidDocCode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            HidDocCode = ctrl
            ctrl.ID = "HidDocCode"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivLbl_InsuranceName() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divLbl_InsuranceName = ctrl
            ctrl.ID = "divLbl_InsuranceName"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt5")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 95%")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Starts disabled, so the user cannot toggle it and browsers leave it out of the posted
        ''' form. While it stays disabled, its checked state cannot reach the server through a
        ''' postback.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlchkbox_optscheme() As HtmlInputCheckBox
            Dim ctrl As New HtmlInputCheckBox()
            chkbox_optscheme = ctrl
            ctrl.ID = "chkbox_optscheme"
            ctrl.Disabled = True
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "checkbox")
            ctrl.Value = "30"
            Return ctrl
        End Function

        ''' <summary>
        ''' Amount box. Every change, blur and key release runs DiscCalc and then CoPayCalc, in that
        ''' order, so CoPayCalc sees whatever DiscCalc has just updated. The keypress handler
        ''' returns numDotOnly's result, and a false return cancels the key, so that function acts
        ''' as the keystroke filter. MaxLength caps entry at 15 characters.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtamount() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtamount = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "Mandatory jumpFocusToNext")
            ctrl.ID = "txtamount"
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "3")
            CType(ctrl, IAttributeAccessor).SetAttribute("onchange", "DiscCalc();CoPayCalc();")
            CType(ctrl, IAttributeAccessor).SetAttribute("onblur", "DiscCalc();CoPayCalc();")
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeyup", "DiscCalc();CoPayCalc();")
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numDotOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 50%; height: 15px; text-align: right;")
            ctrl.MaxLength = 15
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnfees() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnfees = ctrl
            ctrl.ID = "hdnfees"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        ''' <summary>
        ''' Disabled display of the net amount. Browsers do not submit disabled inputs, so page code
        ''' cannot read this box's value from the postback.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtnetamt() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtnetamt = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtnetamt"
            ctrl.Disabled = True
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_txt jumpFocusToNext")
            ctrl.Name = "txtnetamt"
            ctrl.Value = ""
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 50%; height: 15px; text-align: right;")
            ctrl.MaxLength = 15
            Return ctrl
        End Function

        ''' <summary>
        ''' Tab stop 4. On change, blur and key release alike, each edit runs DiscCalc, then
        ''' CoPayCalc, then handleChange with this box as its argument.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtDiscount() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtDiscount = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtDiscount"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NumTxt input_txt jumpFocusToNext")
            ctrl.Name = "name"
            ctrl.Value = ""
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "4")
            CType(ctrl, IAttributeAccessor).SetAttribute("onchange", "DiscCalc();CoPayCalc();handleChange(this);")
            CType(ctrl, IAttributeAccessor).SetAttribute("onblur", "DiscCalc();CoPayCalc();handleChange(this);")
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeyup", "DiscCalc();CoPayCalc();handleChange(this);")
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numDotOnly(event)")
            ctrl.MaxLength = 15
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right; height: 15px; width: 50%;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Unlike txtDiscount, edits here run DiscPerCalc rather than DiscCalc before CoPayCalc, so
        ''' each of the two discount boxes drives a different calculation. It has no tabindex, so it
        ''' falls outside the numbered tab order.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtDiscountAmt() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtDiscountAmt = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtDiscountAmt"
            ctrl.MaxLength = 15
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeyup", "DiscPerCalc();CoPayCalc();")
            CType(ctrl, IAttributeAccessor).SetAttribute("onchange", "DiscPerCalc();CoPayCalc();")
            CType(ctrl, IAttributeAccessor).SetAttribute("onblur", "DiscPerCalc();CoPayCalc();")
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numDotOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_txt jumpFocusToNext")
            ctrl.Name = "name"
            ctrl.Value = ""
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right; height: 15px; width: 50%;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Disabled display box. Browsers do not submit disabled inputs, so of this pair only the
        ''' hidden hdnDiscAuthCode built next is posted back.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtDiscountAuth() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtDiscountAuth = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtDiscountAuth"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_txt jumpFocusToNext")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "height: 15px; width: 50%;")
            ctrl.Disabled = True
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnDiscAuthCode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnDiscAuthCode = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnDiscAuthCode"
            Return ctrl
        End Function

        ''' <summary>
        ''' Same pairing as the discount authority: this disabled box is not posted, while the
        ''' hidden hdnCategCode beside it is.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtDisCateg() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtDisCateg = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtDisCateg"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_txt jumpFocusToNext")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "height: 15px; width: 50%;")
            ctrl.Disabled = True
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnCategCode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnCategCode = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnCategCode"
            Return ctrl
        End Function

        ''' <summary>
        ''' Starts with the string "false". As a posted hidden input, it returns whatever value the
        ''' browser holds at submit time.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlIfInsured() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            IfInsured = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "IfInsured"
            ctrl.Value = "false"
            Return ctrl
        End Function

        ''' <summary>
        ''' Tab stop 5, but disabled at build time. Disabled inputs receive no focus or key events,
        ''' so its CoPayCalc and ClearCopay handlers fire only after something enables it, and until
        ''' then its value is not posted.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtCo_Pay() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtCo_Pay = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtCo_Pay"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_txt jumpFocusToNext")
            ctrl.MaxLength = 15
            ctrl.Name = "name"
            ctrl.Value = ""
            CType(ctrl, IAttributeAccessor).SetAttribute("tabindex", "5")
            CType(ctrl, IAttributeAccessor).SetAttribute("onchange", "CoPayCalc();ClearCopay(this);")
            CType(ctrl, IAttributeAccessor).SetAttribute("onblur", "CoPayCalc();ClearCopay(this);")
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeyup", "CoPayCalc();ClearCopay(this);")
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numDotOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right; height: 15px; width: 50%;")
            ctrl.Disabled = True
            Return ctrl
        End Function

        ''' <summary>
        ''' Disabled like txtCo_Pay. Its handlers run handlecopay(this) before CopayPerCalc, whereas
        ''' the other boxes call their calculation first and their this-argument handler last.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtCo_PayAmount() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtCo_PayAmount = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtCo_PayAmount"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_txt jumpFocusToNext")
            ctrl.Name = "name"
            ctrl.MaxLength = 15
            ctrl.Value = ""
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right; height: 15px; width: 50%;")
            ctrl.Disabled = True
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "return numDotOnly(event)")
            CType(ctrl, IAttributeAccessor).SetAttribute("onchange", "handlecopay(this);CopayPerCalc();")
            CType(ctrl, IAttributeAccessor).SetAttribute("onblur", "handlecopay(this);CopayPerCalc();")
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeyup", "handlecopay(this);CopayPerCalc()")
            Return ctrl
        End Function

        ''' <summary>
        ''' Tax entry box, left-aligned unlike the numeric boxes. CheckTaxValid runs on keypress,
        ''' change, blur and key release. Its keypress result is not returned, so unlike numDotOnly
        ''' it cannot cancel a keystroke through a return value.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtTax() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtTax = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtTax"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_txt jumpFocusToNext")
            ctrl.Name = "name"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: left; height: 15px; width: 50%;")
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeypress", "CheckTaxValid(this);")
            CType(ctrl, IAttributeAccessor).SetAttribute("onchange", "CheckTaxValid(this);")
            CType(ctrl, IAttributeAccessor).SetAttribute("onblur", "CheckTaxValid(this);")
            CType(ctrl, IAttributeAccessor).SetAttribute("onkeyup", "CheckTaxValid(this);")
            Return ctrl
        End Function

        ''' <summary>
        ''' First of nine hidden tax fields, hdnTaxCode through hdnTaxRqd, which the entry block
        ''' places in a row right after txtTax. None of them gets a value at build time.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnTaxCode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnTaxCode = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnTaxCode"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnTaxPer() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnTaxPer = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnTaxPer"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnTaxSplitPer() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnTaxSplitPer = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnTaxSplitPer"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnTotTaxCh() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnTotTaxCh = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnTotTaxCh"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnTotTaxCr() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnTotTaxCr = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnTotTaxCr"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnTaxonNet() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnTaxonNet = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnTaxonNet"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnTaxonNetOrg() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnTaxonNetOrg = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnTaxonNetOrg"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnTaxMode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnTaxMode = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnTaxMode"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnTaxRqd() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnTaxRqd = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnTaxRqd"
            Return ctrl
        End Function

        ''' <summary>
        ''' Disabled display of the tax percentage. As a disabled input it is not posted back; only
        ''' the hidden tax fields are.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtTaxper() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtTaxper = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtTaxper"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_txt jumpFocusToNext")
            ctrl.Name = "name"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right;height: 15px; width: 50%;")
            ctrl.Disabled = True
            Return ctrl
        End Function

        ''' <summary>
        ''' Disabled tax-amount display, not posted back for the same reason as txtTaxper.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControltxtTaxAmt() As HtmlInputText
            Dim ctrl As New HtmlInputText()
            txtTaxAmt = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "text")
            ctrl.ID = "txtTaxAmt"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "input_txt jumpFocusToNext")
            ctrl.Name = "name"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "text-align: right; height: 15px; width: 50%;")
            ctrl.Disabled = True
            Return ctrl
        End Function

        ''' <summary>
        ''' Renders as a label element holding only whitespace. The entry block wraps it and the two
        ''' credit-limit labels in b elements through the literals placed between them.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControllblcopaybasedon() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("label")
            lblcopaybasedon = ctrl
            ctrl.ID = "lblcopaybasedon"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblCreditLimt() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("label")
            lblCreditLimt = ctrl
            ctrl.ID = "lblCreditLimt"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding-left: 15px;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControllblCreditLimtBal() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("label")
            lblCreditLimtBal = ctrl
            ctrl.ID = "lblCreditLimtBal"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "padding-left: 15px;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Caption div whose literal child is the text Package:, floated left beside
        ''' divLbl_PackageName.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlPackageMsg() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            PackageMsg = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt6")
            ctrl.ID = "PackageMsg"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "float: left; width: auto; padding-left: 7px")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        Package:" & vbCrLf & "                                    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControldivLbl_PackageName() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            divLbl_PackageName = ctrl
            ctrl.ID = "divLbl_PackageName"
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "bedshift_popup_txt5")
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "float: left; width: auto; padding-left: 3px")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnPkCode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnPkCode = ctrl
            ctrl.ID = "hdnPkCode"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnItmPkCode() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnItmPkCode = ctrl
            ctrl.ID = "hdnItmPkCode"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnpkApplicable() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnpkApplicable = ctrl
            ctrl.ID = "hdnpkApplicable"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnBalanceQty() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnBalanceQty = ctrl
            ctrl.ID = "hdnBalanceQty"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnPKRate() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnPKRate = ctrl
            ctrl.ID = "hdnPKRate"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnRate() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnRate = ctrl
            ctrl.ID = "hdnRate"
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            Return ctrl
        End Function

        ''' <summary>
        ''' Package block. The caption, the package-name div and six hidden fields (hdnPkCode,
        ''' hdnItmPkCode, hdnpkApplicable, hdnBalanceQty, hdnPKRate, hdnRate) all live inside this
        ''' one div. Showing or hiding the div therefore affects them together, though the hidden
        ''' inputs are posted either way.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDivPackage() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            DivPackage = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "margin-left: 5px; margin-top: 15px; float: left;")
            ctrl.ID = "DivPackage"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Dim ctlPackageMsg As HtmlGenericControl = __BuildControlPackageMsg()
            parser.AddParsedSubObject(ctlPackageMsg)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    " & vbCrLf & "                                    "))
            Dim ctlPackageName As HtmlGenericControl = __BuildControldivLbl_PackageName()
            parser.AddParsedSubObject(ctlPackageName)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Dim ctlPkCode As HtmlInputHidden = __BuildControlhdnPkCode()
            parser.AddParsedSubObject(ctlPkCode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Dim ctlItmPkCode As HtmlInputHidden = __BuildControlhdnItmPkCode()
            parser.AddParsedSubObject(ctlItmPkCode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Dim ctlPkApplicable As HtmlInputHidden = __BuildControlhdnpkApplicable()
            parser.AddParsedSubObject(ctlPkApplicable)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Dim ctlBalanceQty As HtmlInputHidden = __BuildControlhdnBalanceQty()
            parser.AddParsedSubObject(ctlBalanceQty)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Dim ctlPKRate As HtmlInputHidden = __BuildControlhdnPKRate()
            parser.AddParsedSubObject(ctlPKRate)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Dim ctlRate As HtmlInputHidden = __BuildControlhdnRate()
            parser.AddParsedSubObject(ctlRate)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Return ctrl
        End Function

        ''' <summary>
        ''' hdnpagestate through hdnCategMand, six hidden fields, share the Clear div at the end of
        ''' the entry block.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnpagestate() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnpagestate = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnpagestate"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnvisitno() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnvisitno = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnvisitno"
            Return ctrl
        End Function

        ''' <summary>
        ''' Read by id into paramData.VisitConsult in the rendered script.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnvisitconsult() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnvisitconsult = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnvisitconsult"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnfeeExist() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnfeeExist = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnfeeExist"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnAuthorMand() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnAuthorMand = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnAuthorMand"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlhdnCategMand() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            hdnCategMand = ctrl
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnCategMand"
            Return ctrl
        End Function

        ''' <summary>
        ''' Entry block. It builds the credit-limit message; the visit, doctor, amount, discount,
        ''' co-pay and tax inputs with their hidden partners; the three labels; the package block;
        ''' and the trailing hidden fields, in display order. Inline literals and resource slices
        ''' alternate with the controls, so the table structure is split across both, and moving a
        ''' control means moving the markup around it too.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControldiv_VisitEntryBlock() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            div_VisitEntryBlock = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "div_VisitEntryBlock"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "width: 100%; box-sizing: border-box;")
            Dim parser As IParserAccessor = ctrl
            ' Opens the block's table, its first row and a four-column cell. That cell closes in
            ' the literal before chkbox_optscheme, which opens a two-column cell.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                            <table style=""width: 100%;"" border=""0"">" & vbCrLf & "                                <tr>" & vbCrLf & "                                    <td colspan=""4"">" & vbCrLf & "                                        "))
            Dim ctlCreditLimtMsg As HtmlGenericControl = __BuildControlCreditLimtMsg()
            parser.AddParsedSubObject(ctlCreditLimtMsg)
            ' Resource slices supply the markup between controls, and each start is the previous
            ' slice's start plus its length. For example, 0+857=857, 857+442=1299 and
            ' 1299+518=1817, continuing up to 5606+523=6129, where the repeater header's slice
            ' begins. Changing any slice's length shifts every offset after it.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(0, 857, True))
            Dim ctlVisitDesc As HtmlInputText = __BuildControltxtVisitDesc()
            parser.AddParsedSubObject(ctlVisitDesc)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        "))
            Dim ctlVisitCode As HtmlInputHidden = __BuildControlhidVisitCode()
            parser.AddParsedSubObject(ctlVisitCode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        "))
            Dim ctlPrevVsCode As HtmlInputHidden = __BuildControlhidPrevVsCode()
            parser.AddParsedSubObject(ctlPrevVsCode)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(857, 442, True))
            Dim ctlDocName As HtmlInputText = __BuildControltxtDocName()
            parser.AddParsedSubObject(ctlDocName)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                                        "))
            Dim ctlDocCode As HtmlInputHidden = __BuildControlHidDocCode()
            parser.AddParsedSubObject(ctlDocCode)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1299, 518, True))
            Dim ctlInsuranceName As HtmlGenericControl = __BuildControldivLbl_InsuranceName()
            parser.AddParsedSubObject(ctlInsuranceName)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </td>" & vbCrLf & "                                    <td colspan=""2"">" & vbCrLf & "                                        "))
            Dim ctlOptScheme As HtmlInputCheckBox = __BuildControlchkbox_optscheme()
            parser.AddParsedSubObject(ctlOptScheme)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(1817, 485, True))
            Dim ctlAmount As HtmlInputText = __BuildControltxtamount()
            parser.AddParsedSubObject(ctlAmount)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim ctlFees As HtmlInputHidden = __BuildControlhdnfees()
            parser.AddParsedSubObject(ctlFees)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2302, 306, True))
            Dim ctlNetAmt As HtmlInputText = __BuildControltxtnetamt()
            parser.AddParsedSubObject(ctlNetAmt)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2608, 383, True))
            Dim ctlDiscount As HtmlInputText = __BuildControltxtDiscount()
            parser.AddParsedSubObject(ctlDiscount)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(2991, 311, True))
            Dim ctlDiscountAmt As HtmlInputText = __BuildControltxtDiscountAmt()
            parser.AddParsedSubObject(ctlDiscountAmt)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3302, 391, True))
            Dim ctlDiscountAuth As HtmlInputText = __BuildControltxtDiscountAuth()
            parser.AddParsedSubObject(ctlDiscountAuth)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim ctlDiscAuthCode As HtmlInputHidden = __BuildControlhdnDiscAuthCode()
            parser.AddParsedSubObject(ctlDiscAuthCode)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(3693, 315, True))
            Dim ctlDisCateg As HtmlInputText = __BuildControltxtDisCateg()
            parser.AddParsedSubObject(ctlDisCateg)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim ctlCategCode As HtmlInputHidden = __BuildControlhdnCategCode()
            parser.AddParsedSubObject(ctlCategCode)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4008, 339, True))
            Dim ctlIfInsured As HtmlInputHidden = __BuildControlIfInsured()
            parser.AddParsedSubObject(ctlIfInsured)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        " & vbCrLf & "                                        "))
            Dim ctlCoPay As HtmlInputText = __BuildControltxtCo_Pay()
            parser.AddParsedSubObject(ctlCoPay)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4347, 309, True))
            Dim ctlCoPayAmount As HtmlInputText = __BuildControltxtCo_PayAmount()
            parser.AddParsedSubObject(ctlCoPayAmount)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(4656, 355, True))
            Dim ctlTax As HtmlInputText = __BuildControltxtTax()
            parser.AddParsedSubObject(ctlTax)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim ctlTaxCode As HtmlInputHidden = __BuildControlhdnTaxCode()
            parser.AddParsedSubObject(ctlTaxCode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim ctlTaxPer As HtmlInputHidden = __BuildControlhdnTaxPer()
            parser.AddParsedSubObject(ctlTaxPer)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim ctlTaxSplitPer As HtmlInputHidden = __BuildControlhdnTaxSplitPer()
            parser.AddParsedSubObject(ctlTaxSplitPer)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim ctlTotTaxCh As HtmlInputHidden = __BuildControlhdnTotTaxCh()
            parser.AddParsedSubObject(ctlTotTaxCh)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim ctlTotTaxCr As HtmlInputHidden = __BuildControlhdnTotTaxCr()
            parser.AddParsedSubObject(ctlTotTaxCr)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                                        " & vbCrLf & "                                        "))
            Dim ctlTaxonNet As HtmlInputHidden = __BuildControlhdnTaxonNet()
            parser.AddParsedSubObject(ctlTaxonNet)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim ctlTaxonNetOrg As HtmlInputHidden = __BuildControlhdnTaxonNetOrg()
            parser.AddParsedSubObject(ctlTaxonNetOrg)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        "))
            Dim ctlTaxMode As HtmlInputHidden = __BuildControlhdnTaxMode()
            parser.AddParsedSubObject(ctlTaxMode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        " & vbCrLf & vbCrLf & "                                        " & vbCrLf & "                                        "))
            Dim ctlTaxRqd As HtmlInputHidden = __BuildControlhdnTaxRqd()
            parser.AddParsedSubObject(ctlTaxRqd)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5011, 280, True))
            Dim ctlTaxperText As HtmlInputText = __BuildControltxtTaxper()
            parser.AddParsedSubObject(ctlTaxperText)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5291, 315, True))
            Dim ctlTaxAmt As HtmlInputText = __BuildControltxtTaxAmt()
            parser.AddParsedSubObject(ctlTaxAmt)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(5606, 523, True))
            Dim ctlCopayBasedOn As HtmlGenericControl = __BuildControllblcopaybasedon()
            parser.AddParsedSubObject(ctlCopayBasedOn)
            ' These literals close and reopen b elements between lblcopaybasedon, lblCreditLimt
            ' and lblCreditLimtBal. The last one also closes a div, so the labels depend on
            ' opening tags written earlier in the output.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </b><b>" & vbCrLf & "                                        "))
            Dim ctlCreditLimt As HtmlGenericControl = __BuildControllblCreditLimt()
            parser.AddParsedSubObject(ctlCreditLimt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </b><b>" & vbCrLf & "                                        "))
            Dim ctlCreditLimtBal As HtmlGenericControl = __BuildControllblCreditLimtBal()
            parser.AddParsedSubObject(ctlCreditLimtBal)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </b>" & vbCrLf & "                                </div>" & vbCrLf & "                                "))
            Dim ctlDivPackage As HtmlGenericControl = __BuildControlDivPackage()
            parser.AddParsedSubObject(ctlDivPackage)
            ' After the package block, this literal closes a div and opens the Clear div holding
            ' the final hidden fields. The closing literal at the end of the method shuts that
            ' div.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </div>" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & "                            <div class=""Clear"">" & vbCrLf & "                                "))
            Dim ctlPageState As HtmlInputHidden = __BuildControlhdnpagestate()
            parser.AddParsedSubObject(ctlPageState)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Dim ctlVisitNo As HtmlInputHidden = __BuildControlhdnvisitno()
            parser.AddParsedSubObject(ctlVisitNo)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Dim ctlVisitConsult As HtmlInputHidden = __BuildControlhdnvisitconsult()
            parser.AddParsedSubObject(ctlVisitConsult)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Dim ctlFeeExist As HtmlInputHidden = __BuildControlhdnfeeExist()
            parser.AddParsedSubObject(ctlFeeExist)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Dim ctlAuthorMand As HtmlInputHidden = __BuildControlhdnAuthorMand()
            parser.AddParsedSubObject(ctlAuthorMand)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Dim ctlCategMand As HtmlInputHidden = __BuildControlhdnCategMand()
            parser.AddParsedSubObject(ctlCategMand)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </div>" & vbCrLf & vbCrLf & vbCrLf & "                        "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Header template of the visit repeater. Its entire markup is one resource slice, added
        ''' once before the first row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control4(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Starts at 6129, where the entry block's last slice ends, and ends at 6129+1733=7862,
            ' where __BuildControl__control3's first slice starts.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(6129, 1733, True))
        End Sub

        ''' <summary>
        ''' Opening literal of each repeater row. It interleaves three static strings with two bound
        ''' ones in the order static 0, bound 0, static 1, bound 1, static 2, and opens the row and
        ''' its first two cells.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control6() As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(3, 2)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                    <tr class='odd'>" & vbCrLf & "                                        <td class=''>" & vbCrLf & "                                            ")
            ctrl.SetStaticString(1, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td class=''>" & vbCrLf & "                                            ")
            ctrl.SetStaticString(2, vbCrLf & "                                            ")
            ' Values are filled only during DataBinding, so before the repeater is bound the
            ' literal renders its static strings alone.
            AddHandler ctrl.DataBinding, AddressOf __DataBind__control6
            Return ctrl
        End Function

        ''' <summary>
        ''' Fills the two bound parts of a row's opening literal from the row's RepeaterItem, which
        ''' it reaches through BindingContainer.
        ''' </summary>
        Public Sub __DataBind__control6(sender As Object, e As System.EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' ItemIndex is zero-based, so the first row shows 1 and the second shows 2.
            target.SetDataBoundString(0, Convert.ToString(container.ItemIndex + 1, CultureInfo.CurrentCulture))
            ' The prefix is joined without a space, so a DocName of ABC yields Dr.ABC.
            target.SetDataBoundString(1, Convert.ToString("Dr." + container.DataItem("DocName"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Hidden per-row field with ID hidDiscAmount. Every row repeats this ID, and the
        ''' RepeaterItem naming container turns it into a distinct client id per row.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control7() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidDiscAmount"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control7
            Return ctrl
        End Function

        Public Sub __DataBinding__control7(sender As Object, e As System.EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Convert.ToString turns a DBNull DiscountAmt into an empty string, so a missing
            ' amount renders as an empty value.
            target.Value = Convert.ToString(container.DataItem("DiscountAmt"), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control8() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidpackage"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control8
            Return ctrl
        End Function

        Public Sub __DataBinding__control8(sender As Object, e As System.EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' IIf evaluates both branches before choosing, which here only means reading
            ' SVC_PACKAGE twice. A DBNull value becomes an empty string.
            target.Value = Convert.ToString(IIf(IsDBNull(container.DataItem("SVC_PACKAGE")), "", container.DataItem("SVC_PACKAGE")), CultureInfo.CurrentCulture)
        End Sub

        <DebuggerNonUserCode()>
        Private Function __BuildControl__control9() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hidPkCode"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control9
            Return ctrl
        End Function

        Public Sub __DataBinding__control9(sender As Object, e As System.EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Same pattern for VSC_PKCODE: DBNull gives an empty value, and anything else gives
            ' its string form.
            target.Value = Convert.ToString(IIf(IsDBNull(container.DataItem("VSC_PKCODE")), "", container.DataItem("VSC_PKCODE")), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Row-body literal with seven static strings and six bound ones, interleaved from static 0
        ''' and bound 0 through bound 5 and static 6. It writes the description, date, net amount,
        ''' tax amount, insured icon and cancel-status cells.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control10() As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(7, 6)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td class=''>" & vbCrLf & "                                            ")
            ctrl.SetStaticString(1, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td class=''>" & vbCrLf & "                                            ")
            ctrl.SetStaticString(2, vbCrLf & vbCrLf & vbCrLf & "                                            " & vbCrLf & "                                        </td>" & vbCrLf & "                                        <td class='' style=""text-align: right;"">" & vbCrLf & "                                            ")
            ctrl.SetStaticString(3, vbCrLf & "                                        </td>" & vbCrLf & "                                         <td class='vat' style=""text-align: right;"">" & vbCrLf & "                                            ")
            ctrl.SetStaticString(4, vbCrLf & "                                        </td>" & vbCrLf & "                                        <td class='' style=""text-align: center;"">" & vbCrLf & "                                            ")
            ctrl.SetStaticString(5, vbCrLf & "                                        </td>" & vbCrLf & "                                            <td class='' style=""text-align: left;color:Red;"">" & vbCrLf & "                                              ")
            ctrl.SetStaticString(6, vbCrLf & "                                                 ")
            AddHandler ctrl.DataBinding, AddressOf __DataBind__control10
            Return ctrl
        End Function

        Public Sub __DataBind__control10(sender As Object, e As System.EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.SetDataBoundString(0, Convert.ToString(container.DataItem("VisitDesc"), CultureInfo.CurrentCulture))
            ' A DBNull VisitDate leaves the cell empty. Otherwise GenFunction.GetDateString
            ' receives the value and the pattern dd/MM/yyyy hh:mm tt: day first, a 12-hour clock
            ' and an AM/PM marker.
            target.SetDataBoundString(1, Convert.ToString(If(Not IsDBNull(container.DataItem("VisitDate")), New GenFunction().GetDateString(CDate(container.DataItem("VisitDate")), "dd/MM/yyyy hh:mm tt"), ""), CultureInfo.CurrentCulture))
            ' FormatNumber rounds to NS_DailyVisitEntry.decimalvalue places using the current
            ' culture's separators. With 2 places and en-US settings, 1234.5 shows as 1,234.50.
            ' The tax amount on the next line follows the same rule.
            target.SetDataBoundString(2, Convert.ToString(FormatNumber(container.DataItem("NETAMOUNT"), NS_DailyVisitEntry.decimalvalue), CultureInfo.CurrentCulture))
            target.SetDataBoundString(3, Convert.ToString(FormatNumber(container.DataItem("taxamount"), NS_DailyVisitEntry.decimalvalue), CultureInfo.CurrentCulture))
            ' When RpcScheme equals "N", the cell stays empty; any other string value shows the
            ' umbrella image titled Insured.
            target.SetDataBoundString(4, Convert.ToString(IIf(container.DataItem("RpcScheme") = "N", "", "<img src='../Img/umbrella.png' title='Insured'>"), CultureInfo.CurrentCulture))
            ' Only DBNull counts as not cancelled, so any stored VisitCancel value, even an empty
            ' string, shows Cancelled. hdnCancelStatus uses the same test, so the label and the
            ' hidden flag agree.
            target.SetDataBoundString(5, Convert.ToString(If(IsDBNull(container.DataItem("VisitCancel")), "", "Cancelled"), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Per-row hidden cancel flag, bound from the same VisitCancel column as the visible
        ''' Cancelled text.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control11() As HtmlInputHidden
            Dim ctrl As New HtmlInputHidden()
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "hidden")
            ctrl.ID = "hdnCancelStatus"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control11
            Return ctrl
        End Function

        Public Sub __DataBinding__control11(sender As Object, e As System.EventArgs)
            Dim target As HtmlInputHidden = CType(sender, HtmlInputHidden)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' Gives "C" for any non-null VisitCancel and an empty value for DBNull.
            target.Value = Convert.ToString(If(IsDBNull(container.DataItem("VisitCancel")), "", "C"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Literal with two static strings around one bound string. It closes the status cell,
        ''' writes the user name in its own cell, and opens the right-aligned cell that holds the
        ''' edit button.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control12() As DataBoundLiteralControl
            Dim ctrl As New DataBoundLiteralControl(2, 1)
            ctrl.TemplateControl = Me
            ctrl.SetStaticString(0, vbCrLf & "                                       " & vbCrLf & "                                        </td>" & vbCrLf & "                                        <td> ")
            ctrl.SetStaticString(1, "</td>" & vbCrLf & "                                        <td style=""text-align: right;"">" & vbCrLf & "                                       " & vbCrLf & "                                            ")
            AddHandler ctrl.DataBinding, AddressOf __DataBind__control12
            Return ctrl
        End Function

        Public Sub __DataBind__control12(sender As Object, e As System.EventArgs)
            Dim target As DataBoundLiteralControl = CType(sender, DataBoundLiteralControl)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' UserName is converted with ToString first, and a DBNull value gives an empty string.
            target.SetDataBoundString(0, Convert.ToString(container.DataItem("UserName").ToString(), CultureInfo.CurrentCulture))
        End Sub

        ''' <summary>
        ''' Per-row edit button. The skin is applied before the other properties, so the values set
        ''' after it override any skin settings. A click makes the repeater raise ItemCommand with
        ''' CommandName EditVisit.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control13() As ImageButton
            Dim ctrl As New ImageButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ImageUrl = "../Img/Edit.png"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 2px;margin-top:0px;")
            ctrl.CommandName = "EditVisit"
            ctrl.CssClass = "NewButton"
            ctrl.ID = "imgEdit"
            ctrl.ToolTip = "Edit Item"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control13
            Return ctrl
        End Function

        Public Sub __DataBinding__control13(sender As Object, e As System.EventArgs)
            Dim target As ImageButton = CType(sender, ImageButton)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            ' CommandArgument carries the row's VisitSlNo, so the ItemCommand handler can tell
            ' which visit was clicked.
            target.CommandArgument = Convert.ToString(container.DataItem("VisitSlNo"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Per-row cancel button, built like imgEdit but raising ItemCommand with CommandName
        ''' CancelVisit and the same VisitSlNo argument.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control14() As ImageButton
            Dim ctrl As New ImageButton()
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ImageUrl = "../Img/Clear.png"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 2px;margin-top:0px;")
            ctrl.CommandName = "CancelVisit"
            ctrl.CssClass = "NewButton"
            ctrl.ID = "imgDelete"
            ctrl.ToolTip = "Cancel Visit"
            AddHandler ctrl.DataBinding, AddressOf __DataBinding__control14
            Return ctrl
        End Function

        Public Sub __DataBinding__control14(sender As Object, e As System.EventArgs)
            Dim target As ImageButton = CType(sender, ImageButton)
            Dim container As RepeaterItem = CType(target.BindingContainer, RepeaterItem)
            target.CommandArgument = Convert.ToString(container.DataItem("VisitSlNo"), CultureInfo.CurrentCulture)
        End Sub

        ''' <summary>
        ''' Item template, run once per data row. In order, it adds the opening literal, three
        ''' hidden fields, the row-body literal, the cancel flag, the user-name literal, the edit
        ''' button, a separating cell and the cancel button, then closes the row. The literals split
        ''' the table cells between them, so reordering controls breaks the row markup.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control5(__ctrl As Control)
            Dim ctlRowStart As DataBoundLiteralControl = __BuildControl__control6()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(ctlRowStart)
            Dim ctlDiscAmount As HtmlInputHidden = __BuildControl__control7()
            parser.AddParsedSubObject(ctlDiscAmount)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim ctlPackage As HtmlInputHidden = __BuildControl__control8()
            parser.AddParsedSubObject(ctlPackage)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                            "))
            Dim ctlPkCode As HtmlInputHidden = __BuildControl__control9()
            parser.AddParsedSubObject(ctlPkCode)
            Dim ctlVisitCells As DataBoundLiteralControl = __BuildControl__control10()
            parser.AddParsedSubObject(ctlVisitCells)
            Dim ctlCancelStatus As HtmlInputHidden = __BuildControl__control11()
            parser.AddParsedSubObject(ctlCancelStatus)
            Dim ctlUserCell As DataBoundLiteralControl = __BuildControl__control12()
            parser.AddParsedSubObject(ctlUserCell)
            Dim ctlEdit As ImageButton = __BuildControl__control13()
            parser.AddParsedSubObject(ctlEdit)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                        <td style=""text-align: left;"">" & vbCrLf & "                                            "))
            Dim ctlDelete As ImageButton = __BuildControl__control14()
            parser.AddParsedSubObject(ctlDelete)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                        </td>" & vbCrLf & "                                    </tr>" & vbCrLf & "                                "))
        End Sub

        ''' <summary>
        ''' Footer template. It closes a tbody and a table, which must have been opened earlier in
        ''' the output for the list to be well formed.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control15(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    </tbody> </table>" & vbCrLf & "                                "))
        End Sub

        ''' <summary>
        ''' Visit list repeater. The header, item and footer templates each call their builder when
        ''' instantiated, and the item builder runs once per row at data binding.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlVisitListRepeater() As Repeater
            Dim ctrl As New Repeater()
            VisitListRepeater = ctrl
            ctrl.HeaderTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control4))
            ctrl.ItemTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control5))
            ctrl.FooterTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control15))
            ctrl.ID = "VisitListRepeater"
            Return ctrl
        End Function

        ''' <summary>
        ''' Holder for the visit list, styled display:none with a set 176.5px height, so the list
        ''' stays invisible until its style changes.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlVisitListHolder() As HtmlGenericControl
            Dim ctrl As New HtmlGenericControl("div")
            VisitListHolder = ctrl
            ctrl.TemplateControl = Me
            ctrl.ID = "VisitListHolder"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "height: 176.5px; width: 100%; margin-top: 0px; box-sizing: border-box; display: none;")
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            "))
            Dim ctlRepeater As Repeater = __BuildControlVisitListRepeater()
            parser.AddParsedSubObject(ctlRepeater)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Return ctrl
        End Function

        ''' <summary>
        ''' With UseSubmitBehavior False, this renders as an input of type button that posts back
        ''' through script rather than as a submit button. ApplyStyleSheetSkin runs first, so the
        ''' properties set after it override the skin.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlViewButton() As Button
            Dim ctrl As New Button()
            ViewButton = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "ViewButton"
            ctrl.CssClass = "NewButton"
            ctrl.Text = " View Previous"
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 5px; height: 30px; width: 100px;")
            ctrl.UseSubmitBehavior = False
            Return ctrl
        End Function

        ''' <summary>
        ''' Save button at tab stop 6, after the five entry boxes. Like ViewButton, it posts back
        ''' through script instead of acting as a submit button.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtSave() As Button
            Dim ctrl As New Button()
            btSave = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "btSave"
            ctrl.CssClass = "NewButton"
            ctrl.Text = " Save[Alt+S]"
            ctrl.TabIndex = CShort(6)
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "height: 30px; width: 100px;")
            ctrl.UseSubmitBehavior = False
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden Button that keeps the default submit behaviour. The render delegate writes its
        ''' ClientID into the page script twice, so script can locate it by its rendered id.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlMsgButton() As Button
            Dim ctrl As New Button()
            MsgButton = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "MsgButton"
            ctrl.Text = ""
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "height: 30px; width: 100px; display: none")
            Return ctrl
        End Function

        ''' <summary>
        ''' Hidden Button like MsgButton. The render delegate writes its ClientID into the page
        ''' script once.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDiscButton() As Button
            Dim ctrl As New Button()
            DiscButton = ctrl
            ctrl.TemplateControl = Me
            ctrl.ApplyStyleSheetSkin(Me)
            ctrl.ID = "DiscButton"
            ctrl.Text = ""
            CType(ctrl, IAttributeAccessor).SetAttribute("class", "NewButton")
            CType(ctrl, IAttributeAccessor).SetAttribute("Style", "padding: 5px; height: 30px; width: 100px; top: 0px; left: 0px; display: none")
            Return ctrl
        End Function

        ''' <summary>
        ''' btnDummy and btnCreditLimit are hidden inputs of type button, so neither submits the
        ''' form when clicked.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnDummy() As HtmlInputButton
            Dim ctrl As New HtmlInputButton()
            btnDummy = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btnDummy"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Function __BuildControlbtnCreditLimit() As HtmlInputButton
            Dim ctrl As New HtmlInputButton()
            btnCreditLimit = ctrl
            ctrl.TemplateControl = Me
            CType(ctrl, IAttributeAccessor).SetAttribute("type", "button")
            ctrl.ID = "btnCreditLimit"
            CType(ctrl, IAttributeAccessor).SetAttribute("style", "display: none;")
            Return ctrl
        End Function

        ''' <summary>
        ''' Content template of UpdatePanel1. It holds the patient header table, the pageState div,
        ''' the bordered area with the entry block and the visit list, and the button row.
        ''' Everything built here is re-rendered on each asynchronous postback of the panel.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control3(__ctrl As Control)
            Dim parser As IParserAccessor = __ctrl
            ' Starts at 7862, where the repeater header's slice ends. The slices here run
            ' 7862+545=8407, 8407+271=8678 and 8678+270=8948, then end at 8948+503=9451.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(7862, 545, True))
            Dim ctlPId As HtmlGenericControl = __BuildControldivLbl_pId()
            parser.AddParsedSubObject(ctlPId)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td>Patient Name" & vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
            Dim ctlPatientName As HtmlGenericControl = __BuildControldivLbl_PatientName()
            parser.AddParsedSubObject(ctlPatientName)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td>IP #" & vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
            Dim ctlIpNo As HtmlGenericControl = __BuildControldivLbl_IpNo()
            parser.AddParsedSubObject(ctlIpNo)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8407, 271, True))
            Dim ctlServerDate As HtmlGenericControl = __BuildControldiv_serverDate()
            parser.AddParsedSubObject(ctlServerDate)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Dim ctlEntDate As HtmlInputText = __BuildControltxtEntDate()
            parser.AddParsedSubObject(ctlEntDate)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td>Admission Date" & vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
            Dim ctlAdmitDate As HtmlGenericControl = __BuildControldivLbl_AdmitDate()
            parser.AddParsedSubObject(ctlAdmitDate)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td>Nursing Station" & vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
            Dim ctlNursingStation As HtmlGenericControl = __BuildControldivLbl_NursingStation()
            parser.AddParsedSubObject(ctlNursingStation)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8678, 270, True))
            Dim ctlRoomType As HtmlGenericControl = __BuildControldivLbl_RoomType()
            parser.AddParsedSubObject(ctlRoomType)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td>Room" & vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
            Dim ctlRoom As HtmlGenericControl = __BuildControlDiv_Room()
            parser.AddParsedSubObject(ctlRoom)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                                <td>Bed" & vbCrLf & "                                </td>" & vbCrLf & "                                <td>" & vbCrLf & "                                    "))
            Dim ctlBedNo As HtmlGenericControl = __BuildControldivLbl_BedNo()
            parser.AddParsedSubObject(ctlBedNo)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                    "))
            Dim ctlBedCode As HtmlInputHidden = __BuildControlhdnBedCode()
            parser.AddParsedSubObject(ctlBedCode)
            ' Closes the header cell, row, table and their div, then opens the pageState div that
            ' holds hdnDbSlno, hdnCancelState and hdnActionState.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                </td>" & vbCrLf & "                            </tr>" & vbCrLf & "                        </table>" & vbCrLf & "                    </div>" & vbCrLf & vbCrLf & "                    <div id=""pageState"">" & vbCrLf & "                        "))
            Dim ctlDbSlno As HtmlInputHidden = __BuildControlhdnDbSlno()
            parser.AddParsedSubObject(ctlDbSlno)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim ctlCancelState As HtmlInputHidden = __BuildControlhdnCancelState()
            parser.AddParsedSubObject(ctlCancelState)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                        "))
            Dim ctlActionState As HtmlInputHidden = __BuildControlhdnActionState()
            parser.AddParsedSubObject(ctlActionState)
            ' Closes pageState and opens the bordered divBorder area that holds the entry block
            ' and the visit list.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                    </div>" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & "                    <div id=""divBorder"" style=""width: 100%; box-sizing: border-box; padding: 5px; margin-top: 3px; color: black;"" class=""LGBorder"">" & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & "                        "))
            Dim ctlVisitEntryBlock As HtmlGenericControl = __BuildControldiv_VisitEntryBlock()
            parser.AddParsedSubObject(ctlVisitEntryBlock)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "                        "))
            Dim ctlVisitListHolder As HtmlGenericControl = __BuildControlVisitListHolder()
            parser.AddParsedSubObject(ctlVisitListHolder)
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(8948, 503, True))
            Dim ctlViewButton As Button = __BuildControlViewButton()
            parser.AddParsedSubObject(ctlViewButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                "))
            Dim ctlSave As Button = __BuildControlbtSave()
            parser.AddParsedSubObject(ctlSave)
            ' This Close button is plain markup, not a server control, so it has no server events
            ' and only script can act on it.
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>" & vbCrLf & "                            <td>" & vbCrLf & "                                <input type=""button"" id=""CloseButton"" class=""NewButton"" value=""Close"" style=""height: 30px; width: 100px;"" />" & vbCrLf & "                                "))
            Dim ctlMsgButton As Button = __BuildControlMsgButton()
            parser.AddParsedSubObject(ctlMsgButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Dim ctlDiscButton As Button = __BuildControlDiscButton()
            parser.AddParsedSubObject(ctlDiscButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Dim ctlDummy As HtmlInputButton = __BuildControlbtnDummy()
            parser.AddParsedSubObject(ctlDummy)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                                "))
            Dim ctlCreditLimit As HtmlInputButton = __BuildControlbtnCreditLimit()
            parser.AddParsedSubObject(ctlCreditLimit)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "                            </td>                            " & vbCrLf & "                        </tr>" & vbCrLf & "                    </table>" & vbCrLf & "                </div>" & vbCrLf & vbCrLf & "            "))
        End Sub

        ''' <summary>
        ''' Trigger linking BtncheckActfee's ServerClick event to UpdatePanel1. ControlID names the
        ''' button by its ID, so renaming the button means changing this string too.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControl__control17() As AsyncPostBackTrigger
            Dim ctrl As New AsyncPostBackTrigger()
            ctrl.ControlID = "BtncheckActfee"
            ctrl.EventName = "ServerClick"
            Return ctrl
        End Function

        <DebuggerNonUserCode()>
        Private Sub __BuildControl__control16(__ctrl As UpdatePanelTriggerCollection)
            Dim trigger As AsyncPostBackTrigger = __BuildControl__control17()
            __ctrl.Add(trigger)
        End Sub

        ''' <summary>
        ''' The panel's ContentTemplate is built from __BuildControl__control3 when instantiated, so
        ''' the fields assigned there hold controls only after that point.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlUpdatePanel1() As UpdatePanel
            Dim ctrl As New UpdatePanel()
            UpdatePanel1 = ctrl
            ctrl.ContentTemplate = New CompiledTemplateBuilder(New BuildTemplateMethod(AddressOf __BuildControl__control3))
            ctrl.ID = "UpdatePanel1"
            __BuildControl__control16(ctrl.Triggers)
            Return ctrl
        End Function

        ''' <summary>
        ''' The page's form. In order, it adds the top hidden fields, hdnCancelRem and txtCancelRem,
        ''' ScriptManager1, the title bar, the progress indicator, BtncheckActfee, a div of hidden
        ''' fields and UpdatePanel1. ScriptManager1 has to stay ahead of the progress indicator and
        ''' the panel.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Function __BuildControlDailyVisitEntry() As HtmlForm
            Dim ctrl As New HtmlForm()
            DailyVisitEntry = ctrl
            ctrl.ID = "DailyVisitEntry"
            Dim parser As IParserAccessor = ctrl
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Dim ctlInvDecimal As HtmlInputHidden = __BuildControlhdninvdecimal()
            parser.AddParsedSubObject(ctlInvDecimal)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Dim ctlRateRt As HtmlInputHidden = __BuildControlhdnRateRt()
            parser.AddParsedSubObject(ctlRateRt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Dim ctlDiscRt As HtmlInputHidden = __BuildControlhdnDiscRt()
            parser.AddParsedSubObject(ctlDiscRt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Dim ctlCoPayRt As HtmlInputHidden = __BuildControlhdnCoPayRt()
            parser.AddParsedSubObject(ctlCoPayRt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Dim ctlDecimal As HtmlInputHidden = __BuildControlhidDecimal()
            parser.AddParsedSubObject(ctlDecimal)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        <div id=""divRemarks"" style=""display: none;"">" & vbCrLf & "            "))
            Dim ctlDrFee As HtmlInputHidden = __BuildControlhdnDrFee()
            parser.AddParsedSubObject(ctlDrFee)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & "              " & vbCrLf & "           "))
            Dim ctlTaxRt As HtmlInputHidden = __BuildControlhdnTaxRt()
            parser.AddParsedSubObject(ctlTaxRt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "           " & vbCrLf & "        "))
            Dim ctlCancelRem As HtmlInputHidden = __BuildControlhdnCancelRem()
            parser.AddParsedSubObject(ctlCancelRem)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Dim ctlCancelRemText As HtmlTextArea = __BuildControltxtCancelRem()
            parser.AddParsedSubObject(ctlCancelRemText)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        "))
            Dim ctlScriptManager As ScriptManager = __BuildControlScriptManager1()
            parser.AddParsedSubObject(ctlScriptManager)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "        <div class=""TitleDisplay"">" & vbCrLf & "            Daily Visit Entry" & vbCrLf & "            " & vbCrLf & "            "))
            Dim ctlCloseButton As HtmlGenericControl = __BuildControlDivNewRightCloseButton()
            parser.AddParsedSubObject(ctlCloseButton)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            <div id=""DivPageNavi"">" & vbCrLf & "                <span class=""SubTitleRight""></span>" & vbCrLf & "            </div>" & vbCrLf & "        </div>" & vbCrLf & "        <div id=""divErrorMessage"">" & vbCrLf & "        </div>" & vbCrLf & "        "))
            Dim ctlLoadMessage As UpdateProgress = __BuildControldivLoadMessage()
            parser.AddParsedSubObject(ctlLoadMessage)
            ' Slice from 9451 to 9451+332=9783, ending exactly where the render delegate's first
            ' slice begins.
            parser.AddParsedSubObject(Me.CreateResourceBasedLiteralControl(9451, 332, True))
            Dim ctlCheckActFee As HtmlInputButton = __BuildControlBtncheckActfee()
            parser.AddParsedSubObject(ctlCheckActFee)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & vbCrLf & "        <div class=""Clear"">" & vbCrLf & "        </div>" & vbCrLf & "        <div>" & vbCrLf & "            "))
            Dim ctlScCode As HtmlInputHidden = __BuildControlScCode()
            parser.AddParsedSubObject(ctlScCode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim ctlInsCode As HtmlInputHidden = __BuildControlhdn_inscode()
            parser.AddParsedSubObject(ctlInsCode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim ctlCoPayPrsnt As HtmlInputHidden = __BuildControlhdn_CoPayPrsnt()
            parser.AddParsedSubObject(ctlCoPayPrsnt)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim ctlCrLmtPntNo As HtmlInputHidden = __BuildControlHidCrLmtPntNo()
            parser.AddParsedSubObject(ctlCrLmtPntNo)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim ctlPrevDiscAmount As HtmlInputHidden = __BuildControlHidPrevDiscAmount()
            parser.AddParsedSubObject(ctlPrevDiscAmount)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim ctlServerDate As HtmlInputHidden = __BuildControlhdnServerDate()
            parser.AddParsedSubObject(ctlServerDate)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim ctlCuCode As HtmlInputHidden = __BuildControlhidCuCode()
            parser.AddParsedSubObject(ctlCuCode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim ctlHidScCode As HtmlInputHidden = __BuildControlhidScCode()
            parser.AddParsedSubObject(ctlHidScCode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim ctlCopayBasedOn As HtmlInputHidden = __BuildControlhidcopaybasedon()
            parser.AddParsedSubObject(ctlCopayBasedOn)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim ctlCoparPer As HtmlInputHidden = __BuildControlhidCoparPer()
            parser.AddParsedSubObject(ctlCoparPer)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim ctlItCode As HtmlInputHidden = __BuildControlhidITCODE()
            parser.AddParsedSubObject(ctlItCode)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim ctlInsSlno As HtmlInputHidden = __BuildControlhidins_slno()
            parser.AddParsedSubObject(ctlInsSlno)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "            "))
            Dim ctlDefaultDoc As HtmlInputHidden = __BuildControlhdnDefaultDoc()
            parser.AddParsedSubObject(ctlDefaultDoc)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "        </div>" & vbCrLf & vbCrLf & "        "))
            Dim ctlUpdatePanel As UpdatePanel = __BuildControlUpdatePanel1()
            parser.AddParsedSubObject(ctlUpdatePanel)
            parser.AddParsedSubObject(New LiteralControl(vbCrLf & "    "))
            Return ctrl
        End Function

        ''' <summary>
        ''' Root of the tree. It adds txtCancelRem1 and then the form as the page's only two
        ''' children, and installs the render delegate that draws them. Their order sets their
        ''' indices, 0 and 1, which the delegate relies on.
        ''' </summary>
        <DebuggerNonUserCode()>
        Private Sub __BuildControlTree(__ctrl As ns_dailyvisitentry_aspx)
            ' Runs before any control is built, so the culture it sets applies to everything built
            ' and bound afterwards.
            InitializeCulture()
            Dim ctlCancelRem1 As HtmlTextArea = __BuildControltxtCancelRem1()
            Dim parser As IParserAccessor = __ctrl
            parser.AddParsedSubObject(ctlCancelRem1)
            Dim ctlForm As HtmlForm = __BuildControlDailyVisitEntry()
            parser.AddParsedSubObject(ctlForm)
            ' With a render delegate set, the page's children are drawn only where
            ' __Render__control1 calls RenderControl on them, not by the default child loop.
            __ctrl.SetRenderMethodDelegate(New RenderMethod(AddressOf __Render__control1))
        End Sub

        ''' <summary>
        ''' Writes the full response. Resource slices chained from 9783 (9783+17600=27383,
        ''' 27383+2034=29417, and so on) are interleaved with request values, session values, client
        ''' ids and the server time. The text area and the form are rendered at set points.
        ''' Inserting a new value means splitting a slice and shifting every later offset.
        ''' </summary>
        Private Sub __Render__control1(__w As HtmlTextWriter, parameterContainer As Control)
            Me.WriteUTF8ResourceString(__w, 9783, 17600, True)
            ' JavaScriptStringEncode escapes quotes, backslashes and similar characters, so a
            ' request value cannot end the script string literal it is written into. Request
            ' searches the query string, form, cookies and server variables, in that order.
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("ProcDr")))
            Me.WriteUTF8ResourceString(__w, 27383, 2034, True)
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("Mod")))
            Me.WriteUTF8ResourceString(__w, 29417, 5831, True)
            ' Writes MsgButton's rendered id, so the script finds the button whatever id was
            ' assigned.
            __w.Write(MsgButton.ClientID)
            Me.WriteUTF8ResourceString(__w, 35248, 2506, True)
            ' Server clock at render time. InvariantCulture keeps the / separator and the AM/PM
            ' markers in one known pattern, whatever culture InitializeCulture set.
            __w.Write(DateTime.Now.ToString("dd/MM/yyyy hh:mm:ss tt", CultureInfo.InvariantCulture))
            Me.WriteUTF8ResourceString(__w, 37754, 2155, True)
            ' Session values are written through their string form, and a missing session entry
            ' writes nothing, leaving an empty spot in the script.
            __w.Write(Session("HoCode"))
            Me.WriteUTF8ResourceString(__w, 39909, 13742, True)
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("DFLTADMDOC")))
            Me.WriteUTF8ResourceString(__w, 53651, 310, True)
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("DFLTADMDOC")))
            Me.WriteUTF8ResourceString(__w, 53961, 16818, True)
            __w.Write(MsgButton.ClientID)
            Me.WriteUTF8ResourceString(__w, 70779, 575, True)
            ' Index 0 is txtCancelRem1, added first in __BuildControlTree, so it appears at this
            ' point in the output, outside the form.
            parameterContainer.Controls(0).RenderControl(__w)
            Me.WriteUTF8ResourceString(__w, 71354, 2784, True)
            ' Each value from Checkduplicate onwards is encoded and closed by the literal after
            ' it. Those literals build paramData: ptno from pt_no, doCode, visitTypeCode and
            ' VisitConsult from hidden fields, and InPatientNo from IpNo.
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("Checkduplicate")))
            __w.Write("';" & vbCrLf & "            var paramData = {};" & vbCrLf & "            paramData.ptno = '")
            ' Request lookups ignore case, so pt_no here and Pt_No below return the same value.
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("pt_no")))
            __w.Write("';" & vbCrLf & "            paramData.doCode = $('#HidDocCode').val();" & vbCrLf & "            paramData.visitTypeCode = $('#hidVisitCode').val();" & vbCrLf & "            paramData.VisitConsult = $('#hdnvisitconsult').val();" & vbCrLf & "            paramData.InPatientNo = '")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("IpNo")))
            Me.WriteUTF8ResourceString(__w, 74138, 3177, True)
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("IpNo")))
            __w.Write("';" & vbCrLf & "            paramData.PatientCode = '")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("Pt_No")))
            __w.Write("';" & vbCrLf & "            paramData.CreditLmtPatientCode = $('#HidCrLmtPntNo').val();" & vbCrLf & "            paramData.PrevDiscAmount = $('#HidPrevDiscAmount').val();" & vbCrLf & "            paramData.UserCode = '")
            ' UserCode, HoCode and OutletCode go from session state into paramData.
            __w.Write(Session("UserCode"))
            Me.WriteUTF8ResourceString(__w, 77315, 295, True)
            __w.Write(Session("HoCode"))
            __w.Write("';" & vbCrLf & "            paramData.OutletCode = '")
            __w.Write(Session("OutletCode"))
            Me.WriteUTF8ResourceString(__w, 77610, 3054, True)
            ' Writes DiscButton's rendered id so script can find that hidden button.
            __w.Write(DiscButton.ClientID)
            Me.WriteUTF8ResourceString(__w, 80664, 837, True)
            ' The script compares the encoded DFLTADMDOC value with "Y". For any other value it
            ' clears txtDocName and HidDocCode; for "Y" it sets HidDocCode to the encoded DoCode
            ' value when the two differ.
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("DFLTADMDOC")))
            __w.Write("' != ""Y"") {" & vbCrLf & "                            $('#txtDocName').val('');" & vbCrLf & "                            $('#HidDocCode').val('');" & vbCrLf & "                        }" & vbCrLf & "                        if ('")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("DFLTADMDOC")))
            __w.Write("' == ""Y"") {" & vbCrLf & "                            if ($('#HidDocCode').val() != '")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("DoCode")))
            __w.Write("') {" & vbCrLf & "                                $('#HidDocCode').val('")
            __w.Write(System.Web.HttpUtility.JavaScriptStringEncode(Request("DoCode")))
            Me.WriteUTF8ResourceString(__w, 81501, 14452, True)
            ' Index 1 is the form, added second in __BuildControlTree, so the whole form is
            ' rendered after the script written above.
            parameterContainer.Controls(1).RenderControl(__w)
            ' Closes body and html, so nothing may be written after this point.
            __w.Write(vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        ''' <summary>
        ''' Order matters here. The base initialization runs first, and the string resource pointer
        ''' is set before the tree is built because the builders read slices from it. File
        ''' dependencies and input validation follow.
        ''' </summary>
        <DebuggerNonUserCode()>
        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetStringResourcePointer(__stringResource, 0)
            __BuildControlTree(Me)
            AddWrappedFileDependencies(__fileDependencies)
            ' Turns on request validation, so later reads of Form, QueryString or Cookies throw if
            ' a value looks like markup. The render delegate's Request reads are subject to it.
            Request.ValidateInput()
        End Sub

        ''' <summary>
        ''' Returns a set constant rather than a computed value.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Function GetTypeHashCode() As Integer
            Return -635943373
        End Function

        ''' <summary>
        ''' Delegates entirely to the base, which runs the page life cycle, including
        ''' FrameworkInitialize, for the request.
        ''' </summary>
        <DebuggerNonUserCode()>
        Public Overrides Sub ProcessRequest(context As System.Web.HttpContext)
            MyBase.ProcessRequest(context)
        End Sub

    End Class

End Namespace
