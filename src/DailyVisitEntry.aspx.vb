Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.Core
Imports System.Data
Imports Cylaza.Mediware.CAS.SqlDataLayer
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Web
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports System.Web.UI.WebControls
Imports System.Web.Script.Serialization
Imports System.Web.Services
Imports System.Web.Services.Protocols

Partial Class NS_DailyVisitEntry
    Inherits System.Web.UI.Page
    ''' <summary>
    ''' Number of decimal places used when ResetControls writes zero amounts, for example 3 gives
    ''' 0.000. Page_Load replaces it on first load with HON_DECIMAL from the hospital inventory
    ''' settings. Because the field is Shared, one value is held for the whole application domain.
    ''' Every page instance and request reads whichever value was stored last, not a per-page copy.
    ''' </summary>
    Public Shared decimalvalue As Integer = 3 'for Amount with 3 digit after decimal 
    ''' <summary>
    ''' Fills the patient header and the hidden fields that later steps depend on, using the first
    ''' row returned for the IpNo query-string value. Page_Load calls it on first load before
    ''' GetInsuranceScheme, and that order matters because GetInsuranceScheme reads HidCrLmtPntNo
    ''' set here. Any exception, including an empty result when Rows(0) is read, is logged and
    ''' swallowed. In that case every field after the failing statement keeps its markup default.
    ''' </summary>
    Private Sub LoadInPatientInfo()
        Try
            Dim objIPBLL As New InPatientBLL
            Dim oGenFn As GenFunction
            Dim dt As New DataTable

            ' The hidden server date comes from the web server clock in a 12-hour pattern with
            ' AM/PM. SaveVisitEntry re-stamps it and uses it as the visit date when txtEntDate is
            ' empty.
            hdnServerDate.Value = DateTime.Now.ToString("dd/MM/yyyy hh:mm:ss tt")
            dt = objIPBLL.GetInPatientInfo(Request.QueryString("IpNo").ToString)
            divLbl_pId.InnerText = Request.QueryString("Pt_No").ToString
            divLbl_IpNo.InnerText = Request.QueryString("IpNo").ToString
            Dim dtAdmitDate As Date = dt.Rows(0).Item("AdmitDate")
            hdnTaxRqd.Value = dt.Rows(0).Item("IPC_TAXREQ")
            ' HidCrLmtPntNo holds the patient number whose patient-wise discount limit applies,
            ' and an empty value means no such limit. GetInsuranceScheme, SaveVisitEntry,
            ' CancelMasterListEntry and DiscButton_Click each skip their discount-balance logic
            ' when it is empty.
            If Not IsDBNull(dt.Rows(0).Item("PTC_CRLIMITPTNO")) Then
                HidCrLmtPntNo.Value = dt.Rows(0).Item("PTC_CRLIMITPTNO")
            Else
                HidCrLmtPntNo.Value = ""
            End If
            oGenFn = New GenFunction
            ' The admission date is written in the same dd/MM/yyyy hh:mm:ss tt pattern that
            ' SaveVisitEntry uses to parse divLbl_AdmitDate back. Changing one pattern without the
            ' other breaks the check that a visit is not earlier than admission.
            divLbl_AdmitDate.InnerText = oGenFn.GetDateString(dt.Rows(0).Item("AdmitDate"), "dd/MM/yyyy hh:mm:ss tt")
            ' Builds the age part of the name line as gender, a slash, then only the year, month
            ' and day parts that are non-null and above zero. For example, gender M with 45 years,
            ' 0 months and 3 days gives <span>M/45Y 3D</span>.
            Dim Age As String = "<span>"
            Dim gender As String = dt.Rows(0).Item("Gender")
            Age += gender & "/"
            If Not IsDBNull(dt.Rows(0).Item("YearAge")) AndAlso dt.Rows(0).Item("YearAge") > 0 Then
                Age += dt.Rows(0).Item("YearAge").ToString & "Y "
            End If
            If Not IsDBNull(dt.Rows(0).Item("MonthAge")) AndAlso dt.Rows(0).Item("MonthAge") > 0 Then
                Age += dt.Rows(0).Item("MonthAge").ToString & "M "
            End If
            If Not IsDBNull(dt.Rows(0).Item("DayAge")) AndAlso dt.Rows(0).Item("DayAge") > 0 Then
                Age += dt.Rows(0).Item("DayAge").ToString & "D"
            End If
            Age = Age + "</span>"
            ' InnerHtml is used instead of InnerText so that the span built above renders as
            ' markup after the patient name.
            divLbl_PatientName.InnerHtml = dt.Rows(0).Item("PatientName") & ",    " & Age
            divLbl_NursingStation.InnerText = dt.Rows(0).Item("NursingStation")
            divLbl_RoomType.InnerText = dt.Rows(0).Item("RoomType")
            If Not IsDBNull(dt.Rows(0).Item("RMC_DESC")) Then
                Dim room As String = dt.Rows(0).Item("RMC_DESC")
                Div_Room.InnerText = room
            Else
                Div_Room.InnerText = ""
            End If

            divLbl_BedNo.InnerText = dt.Rows(0).Item("BedNo")
            hdnBedCode.Value = dt.Rows(0).Item("BedCode")
            ' SystemDate comes from the database row, not the web server. In IP mode it pre-fills
            ' the editable entry date and the read-only label is hidden. In any other mode the
            ' label shows it and the entry box is hidden, so txtEntDate is not filled from here.
            Dim ServerDate As Date = dt.Rows(0).Item("SystemDate")
            If Request("Mod") = "IP" Then
                txtEntDate.Value = ServerDate.ToString("dd/MM/yyyy hh:mm:ss tt")
                oGenFn.RunScript(Me, "$('#div_serverDate').hide(); ", True)
            Else
                div_serverDate.InnerText = oGenFn.GetDateString(ServerDate, "dd/MM/yyyy hh:mm:ss tt")
                oGenFn.RunScript(Me, "$('#txtEntDate').hide(); ", True)
            End If

            ' ScCode is set here from the patient row. GetInsuranceScheme overwrites it afterwards
            ' whenever a scheme row exists.
            If (Not IsDBNull(dt.Rows(0).Item("scCode"))) Then
                ScCode.Value = (dt.Rows(0).Item("scCode"))
            Else
                ScCode.Value = ""
            End If
            ' The package panels are shown only for status Y, and the package code is stored only
            ' when a package description is present. When Pkc_Status is DBNull, neither branch
            ' runs, so the panels and hdnPkCode keep whatever they already held.
            If Not IsDBNull(dt.Rows(0).Item("Pkc_Status")) Then
                If (dt.Rows(0).Item("Pkc_Status") = "Y") Then
                    PackageMsg.Visible = True
                    DivPackage.Visible = True
                    ' Package Name
                    If Not IsDBNull(dt.Rows(0).Item("PKC_DESC")) Then
                        divLbl_PackageName.InnerText = dt.Rows(0).Item("PKC_DESC")
                        ' Package Code
                        hdnPkCode.Value = dt.Rows(0).Item("PK_CODE")
                    End If

                Else
                    hdnPkCode.Value = ""
                    PackageMsg.Visible = False
                    DivPackage.Visible = False
                End If
            End If

        Catch ex As Exception
            Dim oGenFn As New GenFunction
            oGenFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Loads the insurance scheme and co-pay settings for the admission and shows credit-limit
    ''' figures. When no usable scheme exists, it shows the patient-wise discount balance instead.
    ''' It relies on HidCrLmtPntNo from LoadInPatientInfo and ends its insured path by calling
    ''' CheckIPCreditLimit. Page_Load calls it on first load and SaveButton_Click calls it at the
    ''' end of every save attempt. Exceptions are logged and leave the remaining labels unchanged.
    ''' </summary>
    Private Sub GetInsuranceScheme()
        Try
            Dim dt As DataTable
            Dim oGenFn As New GenFunction
            Dim objIPBLL As New InPatientBLL
            Dim dtInsScheme As New DataTable
            ' newInssflag stays 1 unless a scheme row exists whose InsurSlno is DBNull. Together
            ' with an empty scheme table, a 0 here routes the method to the patient discount-limit
            ' branch further down.
            Dim newInssflag As Integer
            newInssflag = 1
            dtInsScheme = objIPBLL.InsuranceScheme(Request.QueryString("IpNo").ToString, "")
            If dtInsScheme.Rows.Count <> 0 Then
                If Not IsDBNull(dtInsScheme.Rows(0).Item("SchemeDesc")) Then
                    divLbl_InsuranceName.InnerText = dtInsScheme.Rows(0).Item("SchemeDesc").ToString
                End If
                If Not IsDBNull(dtInsScheme.Rows(0).Item("InsurSlno")) Then
                    hdn_inscode.Value = dtInsScheme.Rows(0).Item("InsurSlno").ToString
                End If
                If Not IsDBNull(dtInsScheme.Rows(0).Item("CoPayPrsnt")) Then
                    hdn_CoPayPrsnt.Value = dtInsScheme.Rows(0).Item("CoPayPrsnt").ToString
                Else
                    ' A missing co-pay percentage is stored as 0, so the hidden field never posts
                    ' back empty when a scheme row exists.
                    hdn_CoPayPrsnt.Value = 0
                End If
                If (Not IsDBNull(dtInsScheme.Rows(0).Item("scCode"))) Then
                    ScCode.Value = (dtInsScheme.Rows(0).Item("scCode"))
                Else
                    ScCode.Value = ""
                End If
                If IsDBNull(dtInsScheme.Rows(0).Item("InsurSlno")) Then
                    newInssflag = 0
                Else
                    newInssflag = 1
                End If

                ' The credit-limit message is cleared both on the server control and in the
                ' browser through a registered script. Both copies then agree before later steps
                ' decide whether to refill it.
                CreditLimtMsg.InnerHtml = ""
                CreditLimtMsg.Visible = False
                oGenFn.RunScript(Me, "$('#CreditLimtMsg').html('');", False)
            End If

            Dim oIPIssueToPatientsBLL As New IPIssuetoPatientsBLL
            ' The details table is only tested for Nothing. An empty table makes Rows(0) throw,
            ' which the catch logs, skipping the hidden-field assignments and the credit-limit
            ' display.
            dt = oIPIssueToPatientsBLL.GetIsuranceDataDetails(Request.QueryString("IpNo").ToString)

            If (dt IsNot Nothing) Then

                ' The co-pay basis label is set only when an insurance serial or scheme code is
                ' present. Code G means gross amount, D means discount after co-pay, and any other
                ' value, including blank, means net amount.
                If dt.Rows(0).Item("INS_SLNO").ToString <> "" Or dt.Rows(0).Item("SC_CODE").ToString <> "" Then
                    Dim copaybasedon As String
                    copaybasedon = dt.Rows(0).Item("IP_COPERBASEDON").ToString
                    If copaybasedon.Trim = "G" Then
                        lblcopaybasedon.InnerText = "Co-pay % based on Gross Amount"
                    ElseIf copaybasedon.Trim = "D" Then
                        lblcopaybasedon.InnerText = "Discount after Co-Pay"
                    Else
                        lblcopaybasedon.InnerText = "Co-pay % based on Net Amount"

                    End If

                End If
                ' These values are copied into hidden inputs so they are posted back with the
                ' form. The else branch blanks them when no details table is returned.
                hidCuCode.Value = dt.Rows(0).Item("CU_CODE").ToString
                hidScCode.Value = dt.Rows(0).Item("SC_CODE").ToString
                hidcopaybasedon.Value = dt.Rows(0).Item("IP_COPERBASEDON").ToString
                hidins_slno.Value = dt.Rows(0).Item("INS_SLNO").ToString
                hidCoparPer.Value = dt.Rows(0).Item("PHIP_COPAYMENTPER").ToString
                Dim objNsSearch As New NSPatientSearchBLL
                Dim dtPatientCredit As DataTable
                ' The maximum is shown only when the credit limit is above zero. The remaining
                ' balance is shown only when some credit has been given. For example, a limit of
                ' 10000 with 2500 given shows Remaining: 7500; with nothing given, the remaining
                ' label is left as it was.
                dtPatientCredit = objNsSearch.GetPatientCreditLimt(Request.QueryString("IpNo").ToString, hidCuCode.Value)
                If dtPatientCredit.Rows.Count > 0 Then
                    If (dtPatientCredit.Rows(0).Item("CREDIT_LIMIT")) > 0 Then
                        lblCreditLimt.InnerText = "Insurance Maximum Limit: " & dtPatientCredit.Rows(0).Item("CREDIT_LIMIT")
                        If (dtPatientCredit.Rows(0).Item("CREDIT_GIVEN")) > 0 Then
                            Dim CreditRemaining As Double = Convert.ToDouble(dtPatientCredit.Rows(0).Item("CREDIT_LIMIT")) - Convert.ToDouble(dtPatientCredit.Rows(0).Item("CREDIT_GIVEN"))
                            lblCreditLimtBal.InnerText = "Remaining: " & CreditRemaining
                        End If

                    End If
                End If
                ' CheckIPCreditLimit blanks lblCreditLimt, lblcopaybasedon and lblCreditLimtBal
                ' whenever the credit-limit service returns text. It then writes that result's
                ' fourth field into lblcopaybasedon, so the labels set just above may be replaced.
                CheckIPCreditLimit()
            Else
                hidCuCode.Value = ""
                hidScCode.Value = ""
                hidcopaybasedon.Value = ""
                hidins_slno.Value = ""
                hidCoparPer.Value = ""
            End If
            ' The patient discount balance is considered only when there is no scheme row, or the
            ' scheme row has no insurance serial. Insured patients always get the message cleared.
            If dtInsScheme.Rows.Count = 0 Or newInssflag = 0 Then
                If HidCrLmtPntNo.Value <> "" Then
                    Dim objNsSearch As New NSPatientSearchBLL
                    Dim DiscountLimitwithPNo As String = ""

                    CreditLimtMsg.InnerHtml = ""
                    CreditLimtMsg.Visible = False
                    oGenFn.RunScript(Me, "$('#CreditLimtMsg').html('');", False)
                    DiscountLimitwithPNo = objNsSearch.GetAvailableDIscountBalance(HidCrLmtPntNo.Value)
                    ' Comparing a String with Nothing in VB treats Nothing as an empty string, so
                    ' both a null and an empty balance fail this test. A balance of exactly 0 also
                    ' keeps the message hidden.
                    If DiscountLimitwithPNo <> Nothing AndAlso DiscountLimitwithPNo <> "0" Then
                        CreditLimtMsg.Visible = True
                        CreditLimtMsg.InnerHtml = ""
                        CreditLimtMsg.InnerHtml = DiscountLimitwithPNo
                        oGenFn.RunScript(Me, "$('#CreditLimtMsg').html('" & DiscountLimitwithPNo & "');", False)
                    Else
                        CreditLimtMsg.InnerHtml = ""
                        CreditLimtMsg.Visible = False
                        oGenFn.RunScript(Me, "$('#CreditLimtMsg').html('');", False)
                    End If
                End If
            Else
                CreditLimtMsg.InnerHtml = ""
                CreditLimtMsg.Visible = False
                oGenFn.RunScript(Me, "$('#CreditLimtMsg').html('');", False)
            End If

        Catch ex As Exception
            Dim oGenFn As New GenFunction
            oGenFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Builds an InPatientVisitDto from the posted controls, then runs two checks: the patient-wise
    ''' discount limit and that the visit is not before admission. It then inserts or edits
    ''' according to hdnpagestate. It returns Data Saved on success, Error While Save when the
    ''' business layer answers False, a validation message, or any other text the business layer
    ''' returns. SaveButton_Click compares the result with the literal strings Data Saved and False,
    ''' so those texts must stay in step.
    ''' </summary>
    Private Function SaveVisitEntry() As String
        Dim oGenFn As New GenFunction
        Dim ActRes As String
        Dim objIPVisitBLL As InPatientVisitBLL
        Dim oDto As InPatientVisitDto

        Dim vAdmitDate As Date
        Dim sCheck As String

        Try

            oDto = New InPatientVisitDto
            objIPVisitBLL = New InPatientVisitBLL

            ' IfInsured is a hidden input holding the text true or false. Only the exact lowercase
            ' text true marks the visit as insured.
            If IfInsured.Value = "true" Then
                oDto.InsurStatus = True
            Else
                oDto.InsurStatus = False
            End If
            oDto.InsurSlNo = hdn_inscode.Value
            oDto.VisitEntryStatus = hdnpagestate.Value
            oDto.InPatientNo = Request.QueryString("IpNo").ToString
            oDto.PatientCode = Request.QueryString("Pt_No").ToString
            oDto.OutletCode = DirectCast(Session("OutletCode"), String)
            oDto.UserCode = DirectCast(Session("UserCode"), String)
            oDto.BedCode = hdnBedCode.Value
            oDto.VisitCode = hidVisitCode.Value
            oDto.DoctorCode = HidDocCode.Value
            oDto.VisitRate = Convert.ToDouble(txtamount.Value)
            oDto.MultiHospitalCode = Session("HoCode").ToString.Trim
            ''''''''''''''' Package '''''''''''''''
            ' Package Code
            If (hdnItmPkCode.Value <> "") Then
                oDto.SVC_PACKAGE = "Y"
                oDto.VSC_PKCODE = hdnItmPkCode.Value
                oDto.PACKAGERATE = hdnPKRate.Value
                ' HosRate added
                oDto.VSN_HOSRATE = hdnPKRate.Value
            Else
                oDto.SVC_PACKAGE = "N"
                oDto.VSC_PKCODE = ""
                oDto.PACKAGERATE = ""
                If hdnfees.Value <> "" AndAlso hdnfees.Value <> "0" Then
                    oDto.VSN_HOSRATE = hdnfees.Value
                Else
                    oDto.VSN_HOSRATE = Convert.ToDouble(txtamount.Value)
                End If
            End If
            ' Ticking the scheme box sets RpcSchem to Y and re-marks the visit as insured. When
            ' the box is clear, RpcSchem keeps the DTO's default.
            If chkbox_optscheme.Checked = True Then
                IfInsured.Value = "true"
                oDto.RpcSchem = "Y"
            End If
            ' Discount fields are copied only when the percentage is above zero. The patient-wise
            ' limit is checked only when three things hold: a limit patient exists, an amount is
            ' present, and the balance message currently has content.
            If Val(txtDiscount.Value) > 0 Then
                Dim disccheck As String
                disccheck = ""
                oDto.DiscountPerecnt = Convert.ToDouble(txtDiscount.Value)
                oDto.DiscountAmount = Convert.ToDouble(txtDiscountAmt.Value)
                oDto.Da_Code = hdnDiscAuthCode.Value
                oDto.DC_Code = hdnCategCode.Value
                ' PatientWiseDiscCheck answers -1 when the limit is used up, -2 when the limit has
                ' expired, or otherwise the amount it will allow. An insert passes 0 as the
                ' previous discount. An edit passes HidPrevDiscAmount, which the edit command sets
                ' in the browser, so the visit's old discount is taken into account.
                If HidCrLmtPntNo.Value <> "" AndAlso (txtDiscountAmt.Value <> "" Or HidPrevDiscAmount.Value <> "") AndAlso CreditLimtMsg.InnerHtml <> "" Then
                    If hdnpagestate.Value = "Insert" Then
                        disccheck = New NSPatientSearchDAL().PatientWiseDiscCheck(HidCrLmtPntNo.Value, 0, txtDiscountAmt.Value)
                    ElseIf hdnpagestate.Value = "Edit" Then
                        disccheck = New NSPatientSearchDAL().PatientWiseDiscCheck(HidCrLmtPntNo.Value, HidPrevDiscAmount.Value, txtDiscountAmt.Value)
                    End If
                    Dim discamt As Double
                    discamt = txtDiscountAmt.Value
                    If disccheck = "-1" Then
                        sCheck = "Discount Limit has Already Reached for the Patient"
                        Return sCheck
                    ElseIf disccheck = "-2" Then
                        sCheck = "Discount Limit Date is less than Current Date"
                        Return sCheck
                    ElseIf disccheck <> discamt Then
                        sCheck = "Given Discount is not within the Limit, Maximum Discount Limit is:" & disccheck
                        Return sCheck
                    End If
                End If
            End If

            ' Co-pay values are copied only when the percentage box has text. The co-pay amount
            ' box must then hold a number, or the conversion throws and the save reports False.
            If (Not (txtCo_Pay.Value.Length = 0)) Then
                oDto.CoPayPersent = Convert.ToDouble(txtCo_Pay.Value)
                oDto.CoPayAmount = Convert.ToDouble(txtCo_PayAmount.Value)
            End If
            oDto.VisitConsult = hdnvisitconsult.Value
            hdnServerDate.Value = DateTime.Now.ToString("dd/MM/yyyy hh:mm:ss tt")
            ' The visit date comes from the entry box, or from the just-refreshed server time when
            ' the box is empty. It uses the same 12-hour pattern in which LoadInPatientInfo wrote
            ' it.
            If txtEntDate.Value <> "" Then
                oGenFn.ConvertToDate(txtEntDate.Value, oDto.VisitDate, "dd/MM/yyyy hh:mm:ss tt")
            Else
                oGenFn.ConvertToDate(hdnServerDate.Value, oDto.VisitDate, "dd/MM/yyyy hh:mm:ss tt")
            End If

            ' When the admission label is empty, vAdmitDate keeps the Date default of year 1. Any
            ' visit date then passes the comparison below.
            If divLbl_AdmitDate.InnerText <> "" Then
                oGenFn.ConvertToDate(divLbl_AdmitDate.InnerText, vAdmitDate, "dd/MM/yyyy hh:mm:ss tt")
            End If

            ' The comparison is strict, so a visit stamped at exactly the admission time is
            ' accepted. A visit one second earlier is rejected.
            If oDto.VisitDate < vAdmitDate Then
                sCheck = "Visit date should be greater than admission date"
                Return sCheck
            End If
            ''''''''''''''' Tax Details ''''''''''''''
            If hdnTaxCode.Value.Trim.Length > 0 Then
                oDto.TaxCode = hdnTaxCode.Value
                oDto.TaxPer = Val(hdnTaxPer.Value)
                oDto.TotTax = Val(txtTaxAmt.Value)
                oDto.TotTaxCh = Val(hdnTotTaxCh.Value)
                oDto.TotTaxCr = Val(hdnTotTaxCr.Value)
            End If
            oDto.TaxOnNet = hdnTaxonNet.Value
            oDto.GSTMode = hdnTaxMode.Value.Trim
            ''''''''''''''''''''
            If hdnpagestate.Value = "Insert" Then
                Dim strhospcode As Object
                strhospcode = Session("HoCode")
                If HidCrLmtPntNo.Value <> "" And txtDiscountAmt.Value <> "" And CreditLimtMsg.InnerHtml <> "" Then

                    ActRes = objIPVisitBLL.insertIPVisit(oDto, strhospcode, HidCrLmtPntNo.Value)
                Else
                    ActRes = objIPVisitBLL.insertIPVisit(oDto, strhospcode, "")

                End If

            ElseIf hdnpagestate.Value = "Edit" Then
                ' An edit targets the visit serial that the EditVisit repeater command stored in
                ' hdnvisitno.
                oDto.VisitSlno = hdnvisitno.Value
                If HidCrLmtPntNo.Value <> "" And CreditLimtMsg.InnerHtml <> "" Then
                    ActRes = objIPVisitBLL.EditPatientVisit(oDto, HidCrLmtPntNo.Value)

                Else
                    ActRes = objIPVisitBLL.EditPatientVisit(oDto, "")
                End If
            Else
                ActRes = "False"
            End If

            ' After a successful save by a patient without an insurance serial, the remaining
            ' discount balance is fetched again and shown. This keeps the message in line with the
            ' discount just used.
            If ActRes = "True" Then
                If hdn_inscode.Value = "" AndAlso HidCrLmtPntNo.Value <> "" Then
                    Dim objNsSearch As New NSPatientSearchBLL
                    Dim DiscountLimitwithPNo As String = ""
                    CreditLimtMsg.InnerHtml = ""
                    CreditLimtMsg.Visible = False
                    oGenFn.RunScript(Me, "$('#CreditLimtMsg').html('');", False)
                    DiscountLimitwithPNo = objNsSearch.GetAvailableDIscountBalance(HidCrLmtPntNo.Value)
                    If DiscountLimitwithPNo <> Nothing AndAlso DiscountLimitwithPNo <> "0" Then
                        CreditLimtMsg.Visible = True
                        CreditLimtMsg.InnerHtml = ""
                        CreditLimtMsg.InnerHtml = DiscountLimitwithPNo
                        oGenFn.RunScript(Me, "$('#CreditLimtMsg').html('" & DiscountLimitwithPNo & "');", False)
                    Else
                        CreditLimtMsg.InnerHtml = ""
                        oGenFn.RunScript(Me, "$('#CreditLimtMsg').html('');", False)
                        CreditLimtMsg.Visible = False
                    End If
                End If
                SaveVisitEntry = "Data Saved"
                Return SaveVisitEntry
            ElseIf ActRes = "False" Then
                SaveVisitEntry = "Error While Save"
                Return SaveVisitEntry
            Else
                ' Any text other than True or False from the business layer is passed through
                ' unchanged. SaveButton_Click then shows it as a warning.
                SaveVisitEntry = ActRes
                Return SaveVisitEntry
            End If

        Catch ex As Exception
            oGenFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            ' Assigning to the function name makes the function return False after the log entry
            ' is written, so SaveButton_Click shows its generic save error.
            SaveVisitEntry = "False"
        End Try

    End Function

    ''' <summary>
    ''' Shows or clears the shared divMessage element through a client script. An empty message
    ''' hides it. Otherwise the text is shown and, unless bAutoHide is False, fades out after 4000
    ''' ms.
    ''' </summary>
    Private Sub ShowMessage(ByVal sMessage As String, Optional ByVal bAutoHide As Boolean = True)
        Dim ScriptTxt As String

        If sMessage = "" Then    'Clear
            ScriptTxt = "$('#divMessage').html('').hide();"
        Else
            ScriptTxt = "$('#divMessage').html('" & sMessage & "');"
            ScriptTxt = ScriptTxt & "$('#divMessage').show();"
            'Javascript>jQuery based auto hide
            If bAutoHide Then
                ScriptTxt = ScriptTxt & "$('#divMessage').delay(4000).fadeOut('slow');"
            End If
        End If

        ' ScriptManager emits only one block per type and key. The key joins the current second
        ' with a Rnd value so that several messages registered in the same second are all emitted.
        ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), Date.Now.ToString("yyyyMMddHHmmss") & Rnd(500), ScriptTxt, True)

    End Sub

    ''' <summary>
    ''' Returns the entry form to a blank insert state. Amounts become zero formatted with
    ''' decimalvalue, for example 0.000 for three places. Codes, discount authority, category and
    ''' the scheme box are cleared, and the client tax fields are reinitialised.
    ''' </summary>
    Public Sub ResetControls()
        txtVisitDesc.Value = ""
        txtDocName.Value = ""
        txtamount.Value = FormatNumber(0, NS_DailyVisitEntry.decimalvalue)
        txtnetamt.Value = FormatNumber(0, NS_DailyVisitEntry.decimalvalue)
        txtDiscount.Value = FormatNumber(0, NS_DailyVisitEntry.decimalvalue)
        txtDiscountAmt.Value = FormatNumber(0, NS_DailyVisitEntry.decimalvalue)
        txtDiscountAuth.Value = ""
        txtDisCateg.Value = ""
        txtCo_Pay.Value = FormatNumber(0, NS_DailyVisitEntry.decimalvalue)
        txtCo_PayAmount.Value = FormatNumber(0, NS_DailyVisitEntry.decimalvalue)
        hdnpagestate.Value = "Insert"
        hidPrevVsCode.Value = ""
        HidDocCode.Value = ""
        hidVisitCode.Value = ""
        hdnvisitno.Value = ""
        hdnDiscAuthCode.Value = ""
        hdnCategCode.Value = ""
        chkbox_optscheme.Checked = False
        IfInsured.Value = "false"
        ' LoadSpecificRights stores Boolean values into this hidden input, which become the text
        ' True or False. The scheme box therefore stays disabled unless the co-pay right was
        ' granted.
        If hdnCoPayRt.Value = "False" Then
            chkbox_optscheme.Disabled = True
        End If
        Dim oGenFn As New GenFunction
        oGenFn.RunScript(Me, "InitTaxFields();SetTaxOnNet();", False)

    End Sub

    ''' <summary>
    ''' Rebinds the repeater with all visits for the admission. A Nothing data source yields an
    ''' empty list rather than stale rows. It then re-attaches the client Enter-key navigation to
    ''' the new markup.
    ''' </summary>
    Private Sub DisplayVisitList()
        Dim objIPVisitBLL As InPatientVisitBLL
        Dim vTable As DataTable
        Dim Ocommon As New GenFunction
        objIPVisitBLL = New InPatientVisitBLL
        vTable = objIPVisitBLL.GetPatientVisitList(Request.QueryString("IpNo"))
        If (vTable.Rows.Count > 0) Then
            VisitListRepeater.DataSource = vTable
            VisitListRepeater.DataBind()
        Else
            VisitListRepeater.DataSource = Nothing
            VisitListRepeater.DataBind()
        End If
        Ocommon.RunScript(Me, "keyCodeEnterFocusNext();", False)
    End Sub
    ''' <summary>
    ''' In IP mode, when the admission already has visits, switches the browser to the
    ''' previous-entries view and relabels the view button Back. It does not bind the repeater
    ''' itself.
    ''' </summary>
    Private Sub DisplayVisitListLoad()
        Dim objIPVisitBLL As InPatientVisitBLL
        Dim vTable As DataTable
        Dim Ocommon As New GenFunction
        objIPVisitBLL = New InPatientVisitBLL
        vTable = objIPVisitBLL.GetPatientVisitList(Request.QueryString("IpNo"))
        If (vTable.Rows.Count > 0) Then
            If Request("Mod") = "IP" Then
                Ocommon.RunScript(Me, "DisplayPreviousEntryView();$('#ViewButton').val('Back');", True)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Cancels the visit whose serial the CancelVisit command stored in hdnDbSlno, after the user
    ''' has confirmed. MsgButton_Click calls it and compares the result with the exact text Visit
    ''' Cancelled Succesfully, spelling included. Any exception returns Error While Save without
    ''' being logged.
    ''' </summary>
    Public Function CancelMasterListEntry() As String
        Dim ActRes As String
        Dim objIPVisitBLL As InPatientVisitBLL
        Dim oDto As InPatientVisitDto
        Dim oDto1 As InPatientVisitDto
        Dim oGenFn As New GenFunction

        Try


            objIPVisitBLL = New InPatientVisitBLL
            oDto = New InPatientVisitDto
            oDto1 = New InPatientVisitDto
            oDto1.VisitSlno = hdnDbSlno.Value
            oDto = objIPVisitBLL.getVisitDetails(oDto1)
            ' The fee description is the doctor name in brackets followed by the rate, for example
            ' (Name)  500. Single quotes in it are doubled before it is passed to the cancel call.
            hdnDrFee.Value = "(" & oDto.DoctorName & ")" & "  " & oDto.VisitRate
            If oDto.InsurSlNo = "" Then
                Dim disccheck As String = ""
                ' For a non-insured visit with a discount, the limit check is asked with the
                ' visit's discount as the previous amount and 0 as the new amount. Only an answer
                ' numerically equal to 0 lets the cancellation go ahead.
                If HidCrLmtPntNo.Value <> "" And oDto.DiscountAmount <> 0 And CreditLimtMsg.InnerHtml <> "" Then
                    disccheck = New NSPatientSearchDAL().PatientWiseDiscCheck(HidCrLmtPntNo.Value, oDto.DiscountAmount, 0)
                    If disccheck = "-1" Then
                        ActRes = "Discount Limit has Already Reached for the Patient"
                        Return ActRes
                    ElseIf disccheck = "-2" Then
                        ActRes = "Discount Limit Date is less than Current Date"
                        Return ActRes
                    ElseIf disccheck <> 0 Then
                        ActRes = "Given Discount is not within the Limit, Maximum Discount Limit is:" & disccheck
                        Return ActRes
                    Else
                        objIPVisitBLL.CancelPatientVisit(Session("OutletCode").ToString(), hdnDbSlno.Value, Request.QueryString("Pt_No").ToString(), hdnDrFee.Value.Replace("'", "''"), txtCancelRem.Value.Replace("'", "''"), HidCrLmtPntNo.Value)
                    End If
                Else
                    objIPVisitBLL.CancelPatientVisit(Session("OutletCode").ToString(), hdnDbSlno.Value, Request.QueryString("Pt_No").ToString(), hdnDrFee.Value.Replace("'", "''"), txtCancelRem.Value.Replace("'", "''"), "")
                End If
            Else
                objIPVisitBLL.CancelPatientVisit(Session("OutletCode").ToString(), hdnDbSlno.Value, Request.QueryString("Pt_No").ToString(), hdnDrFee.Value.Replace("'", "''"), txtCancelRem.Value.Replace("'", "''"), "")
            End If
            ' The list and the discount balance are refreshed after the cancel call, so the row
            ' shows its new status and the balance includes any discount released.
            DisplayVisitList()
            If HidCrLmtPntNo.Value <> "" Then
                Dim objNsSearch As New NSPatientSearchBLL
                Dim DiscountLimitwithPNo As String = ""
                CreditLimtMsg.InnerHtml = ""
                CreditLimtMsg.Visible = False
                oGenFn.RunScript(Me, "$('#CreditLimtMsg').html('');", False)
                DiscountLimitwithPNo = objNsSearch.GetAvailableDIscountBalance(HidCrLmtPntNo.Value)
                If DiscountLimitwithPNo <> Nothing AndAlso DiscountLimitwithPNo <> "0" Then
                    CreditLimtMsg.Visible = True
                    CreditLimtMsg.InnerHtml = ""
                    CreditLimtMsg.InnerHtml = DiscountLimitwithPNo
                    oGenFn.RunScript(Me, "$('#CreditLimtMsg').html('" & DiscountLimitwithPNo & "');", False)
                Else
                    CreditLimtMsg.InnerHtml = ""
                    CreditLimtMsg.Visible = False
                    oGenFn.RunScript(Me, "$('#CreditLimtMsg').html('');", False)
                End If
            End If
            ActRes = "Visit Cancelled Succesfully"

        Catch ex As Exception
            ActRes = "Error While Save"

        End Try

        Return ActRes
    End Function
    ''' <summary>
    ''' Runs on every request. It hides tax and close controls for the current mode and applies
    ''' view-only rights. Only on first load does it load data, in this order: patient details, tax
    ''' settings, decimal places, the visit list, the default doctor, the discount rules, insurance,
    ''' and then user rights. LoadSpecificRights must follow GetInsuranceScheme, because the co-pay
    ''' right depends on the insurance name that GetInsuranceScheme sets.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim ocommon As New GenFunction
        Dim dt As New DataTable
        Dim objOB As New ObservationNotesBLL
        Dim objnursebll As New NurseStationBLL
        ' On the first request this sees the markup value of hdnTaxMode, because LoadTaxSettings
        ' fills it later in this method. On postbacks it sees the value posted back from the
        ' previous load.
        If hdnTaxMode.Value = "N" Then
            ocommon.RunScript(Me, "$('.vat').hide();", False)
        End If
        If Request("Mod") = "IP" Then
            ocommon.RunScript(Me, "$('#CloseButton').hide(); ", True)

        Else
            ocommon.RunScript(Me, "$('#txtEntDate').hide(); ", True)
            ocommon.RunScript(Me, "$('#CloseButton').hide(); ", True)
            DivNewRightCloseButton.Style.Add("display", "none")
        End If

        If Not IsPostBack Then
            LoadInPatientInfo()
            LoadTaxSettings()
            Dim objPharmacyStoreBLL As New PharmacyStoreBLL
            Dim dt1 As DataTable = objPharmacyStoreBLL.GetInventorySettingsForHospital
            ' The first settings row supplies the decimal places. It goes both into hdninvdecimal,
            ' which the edit command reads, and into the shared decimalvalue.
            Dim hondecimal As Integer = dt1.Rows(0).Item("HON_DECIMAL")
            hdninvdecimal.Value = hondecimal
            NS_DailyVisitEntry.decimalvalue = hondecimal
            DisplayVisitList()
            hdnpagestate.Value = "Insert"
            hidPrevVsCode.Value = ""
            ' The DoCode query value supplies the default doctor. hdnDefaultDoc keeps the name so
            ' the browser can restore it.
            dt = objOB.GetDoctorList(Request("DoCode"))
            If dt.Rows.Count > 0 Then
                HidDocCode.Value = Request("DoCode")
                txtDocName.Value = dt.Rows(0).Item("DOC_NAME").ToString
                hdnDefaultDoc.Value = dt.Rows(0).Item("DOC_NAME").ToString
            End If
            Dim dtDisc As New DataTable()
            dtDisc = objnursebll.GetDiscDetls
            If dtDisc.Rows.Count > 0 Then
                hdnAuthorMand.Value = dtDisc.Rows(0).Item("AuthorityMand").ToString
                hdnCategMand.Value = dtDisc.Rows(0).Item("CategoryMand").ToString

            End If
            GetInsuranceScheme()
            LoadSpecificRights()
            ocommon.RunScript(Me, "SetZero();", True)

        End If
        ocommon.RunScript(Me, "keyCodeEnterFocusNext();", False)

        ' Either flag disables saving. Or evaluates both request values, and an absent value
        ' simply does not match.
        If Request("EditRightsDisBill") = "N" Or Request("DisViewOnly") = "Y" Then
            btSave.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Handles a save in stages. First it checks for a discharge outside IP mode and blocks edits
    ''' to bill-verified visits. Then it validates the fields and sets actionState to 1 when a
    ''' duplicate visit or an already collected consulting fee is found. Next it checks the credit
    ''' limit, and finally it either prompts about the fee or calls SaveVisitEntry. Each check that
    ''' fails shows a message and exits without saving. A credit answer of Q sets hdnActionState to
    ''' ContinueSave and asks for confirmation; MsgButton_Click then clicks save again, and that
    ''' second pass skips the credit check.
    ''' </summary>
    Protected Sub SaveButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSave.Click

        Dim oGenFn As New GenFunction
        Try

            ' The discharge check applies only outside IP mode. In IP mode the empty branch lets
            ' the save go on.
            If Request("Mod") = "IP" Then

            Else
                Dim objDisBLL As New IPDischargeBLL
                Dim strResDisPat As String
                strResDisPat = objDisBLL.CheckDischarge(Request("IPNo"))
                If strResDisPat <> "" Then
                    oGenFn.RunScript(Me, "ShowError('Warning','Patient Already Discharged ');", False)
                    Exit Sub
                End If
            End If
            oGenFn.RunScript(Me, " setInsureTag()", False)
            If hdnpagestate.Value = "Edit" Then
                Dim dtAdmitDetails As DataTable
                Dim objIPConsultBLL As IPConsultBLL
                Dim objVisitDto As InPatientVisitDto
                Dim objVisitBLL As InPatientVisitBLL


                dtAdmitDetails = New DataTable
                objIPConsultBLL = New IPConsultBLL
                objVisitDto = New InPatientVisitDto
                objVisitBLL = New InPatientVisitBLL
                dtAdmitDetails = objIPConsultBLL.Get_IPAdmissDetails(Request("IPNo").ToString)
                objVisitDto.VisitSlno = hdnvisitno.Value
                objVisitDto = objVisitBLL.getVisitDetails(objVisitDto)
                'IP Cancel Restrict
                Dim objNsDto As NurseStationDto
                Dim objNurseStnBll As NurseStationBLL
                Dim VerifyDate As DateTime
                objNsDto = New NurseStationDto
                objNurseStnBll = New NurseStationBLL
                objNsDto = objNurseStnBll.GetNurseParam(Session("OutletCode"))
                ' With BlockBillAfterverify on, editing a visit stamped at or before
                ' IPD_VERIFIEDUPTO is refused. For example, a bill verified up to 18:00 blocks a
                ' visit at 09:00 on the same day, but allows one at 18:01.
                If objNsDto.BlockBillAfterverify Then
                    If dtAdmitDetails IsNot Nothing AndAlso dtAdmitDetails.Rows.Count > 0 AndAlso Not IsNothing(objVisitDto.VisitDate) Then
                        If Not IsDBNull(dtAdmitDetails.Rows(0).Item("IPD_VERIFIEDUPTO")) Then
                            VerifyDate = CDate(dtAdmitDetails.Rows(0).Item("IPD_VERIFIEDUPTO"))
                            If objVisitDto.VisitDate <= VerifyDate Then
                                oGenFn.RunScript(Me, "ShowError('Warning','Cannot cancel this entry. Bill verification done upto " & VerifyDate.ToString("dd/MM/yyyy hh:mm:ss tt", CultureInfo.InvariantCulture) & "');", False)
                                Exit Sub
                            End If
                        End If
                    End If
                End If

            End If

            ' Each required-field check shows a warning, re-runs disableCopay, focuses the field
            ' and leaves. A passing check clears the message area.
            If txtVisitDesc.Value.Trim.Length = 0 Or hidVisitCode.Value.Trim.Length = 0 Then
                oGenFn.RunScript(Me, "ShowError('Warning','Please Enter Visit');", False)
                oGenFn.RunScript(Me, "disableCopay();", False)
                txtVisitDesc.Focus()
                Exit Sub

            Else
                ShowMessage("")
            End If
            If txtDocName.Value.Trim.Length = 0 Or HidDocCode.Value.Trim.Length = 0 Then
                oGenFn.RunScript(Me, "ShowError('Warning','Please Enter Doctor');", False)
                oGenFn.RunScript(Me, "disableCopay();", False)
                txtDocName.Focus()
                Exit Sub

            Else
                ShowMessage("")
            End If

            If txtamount.Value.Trim.Length = 0 Then
                oGenFn.RunScript(Me, "ShowError('Warning','Please Enter Amount');", False)
                oGenFn.RunScript(Me, "disableCopay();", False)
                txtamount.Focus()
                Exit Sub
            Else
                ShowMessage("")
            End If
            ' Val turns blank or text such as 0.000 into 0, so a zero amount is refused even
            ' though the box is not empty. The ElseIf chain then stops at the first discount or
            ' co-pay problem.
            If Val(txtamount.Value) = 0 Then
                oGenFn.RunScript(Me, "ShowError('Warning','Please Enter Amount');", False)
                oGenFn.RunScript(Me, "disableCopay();", False)
                txtamount.Focus()
                Exit Sub
            ElseIf txtDiscountAuth.Value.Trim = "" And txtDiscount.Value.Trim <> "" AndAlso txtDiscount.Value.Trim > 0 And hdnAuthorMand.Value = "Y" Then
                oGenFn.RunScript(Me, "ShowError('Warning','Discount authority cannot be blank');", False)
                oGenFn.RunScript(Me, "$('#txtDiscountAuth').addClass('Mandatory');", False)
                oGenFn.RunScript(Me, "$('#txtDiscountAuth').removeAttr('disabled', 'disabled');", False)
                oGenFn.RunScript(Me, "$('#txtDisCateg').removeAttr('disabled', 'disabled');", False)
                If hdnCategMand.Value = "Y" Then
                    oGenFn.RunScript(Me, "$('#txtDisCateg').addClass('Mandatory');", False)
                End If
                txtDiscountAuth.Focus()
                oGenFn.RunScript(Me, "disableCopay();", False)
                Exit Sub
            ElseIf hdnDiscAuthCode.Value = "" AndAlso txtDiscountAuth.Value.Trim <> "" Then
                oGenFn.RunScript(Me, "ShowError('Warning','Select valid discount authority');", False)
                If hdnAuthorMand.Value = "Y" Then
                    oGenFn.RunScript(Me, "$('#txtDiscountAuth').addClass('Mandatory');", False)
                End If
                If hdnCategMand.Value = "Y" Then
                    oGenFn.RunScript(Me, "$('#txtDisCateg').addClass('Mandatory');", False)
                End If
                oGenFn.RunScript(Me, "$('#txtDiscountAuth').removeAttr('disabled', 'disabled');", False)
                oGenFn.RunScript(Me, "$('#txtDisCateg').removeAttr('disabled', 'disabled');", False)
                txtDiscountAuth.Focus()
                oGenFn.RunScript(Me, "disableCopay();", False)
                Exit Sub
            ElseIf txtDisCateg.Value.Trim = "" And txtDiscount.Value.Trim <> "" AndAlso txtDiscount.Value.Trim > 0 And hdnCategMand.Value = "Y" Then
                oGenFn.RunScript(Me, "ShowError('Warning','Discount category cannot be blank');", False)
                oGenFn.RunScript(Me, "$('#txtDisCateg').addClass('Mandatory');", False)
                oGenFn.RunScript(Me, "$('#txtDisCateg').removeAttr('disabled', 'disabled');", False)
                oGenFn.RunScript(Me, "$('#txtDiscountAuth').removeAttr('disabled', 'disabled');", False)
                If hdnAuthorMand.Value = "Y" Then
                    oGenFn.RunScript(Me, "$('#txtDiscountAuth').addClass('Mandatory');", False)
                End If
                txtDisCateg.Focus()
                oGenFn.RunScript(Me, "disableCopay();", False)
                Exit Sub
            ElseIf hdnCategCode.Value = "" AndAlso txtDisCateg.Value.Trim <> "" Then
                oGenFn.RunScript(Me, "ShowError('Warning','Select valid discount category');", False)
                If hdnCategMand.Value = "Y" Then
                    oGenFn.RunScript(Me, "$('#txtDisCateg').addClass('Mandatory');", False)
                End If
                If hdnAuthorMand.Value = "Y" Then
                    oGenFn.RunScript(Me, "$('#txtDiscountAuth').addClass('Mandatory');", False)
                End If
                oGenFn.RunScript(Me, "$('#txtDisCateg').removeAttr('disabled', 'disabled');", False)
                oGenFn.RunScript(Me, "$('#txtDiscountAuth').removeAttr('disabled', 'disabled');", False)
                txtDisCateg.Focus()
                oGenFn.RunScript(Me, "disableCopay();", False)
                Exit Sub
            ElseIf (txtCo_Pay.Value.Trim.Length > 0 AndAlso Not IsNumeric(txtCo_Pay.Value)) Or (txtCo_Pay.Value.Trim.Length > 9) = True Then
                oGenFn.RunScript(Me, "ShowError('Warning','Invalid Co-Pay Amount');", False)
                oGenFn.RunScript(Me, "disableCopay();", False)
                txtCo_Pay.Focus()
                Exit Sub
            End If

            Dim objIPVisitBLL As New InPatientVisitBLL
            Dim actionState, sRetVal As String
            Dim sdt As DateTime
            actionState = "0"
            sRetVal = "0"
            Dim sdate As String
            ' The duplicate check receives a date only when the entry text converts with the
            ' date-only pattern. Otherwise it gets an empty string.
            If oGenFn.ConvertToDate(txtEntDate.Value, sdt, "dd/MM/yyyy") Then
                sdate = oGenFn.GetDateString(sdt, "dd/MM/yyyy hh:mm:ss tt")
            Else
                sdate = ""
            End If
            ' The duplicate check runs when Checkduplicate is Y or absent, and only for new
            ' entries with both an admission number and a doctor. Any other Checkduplicate value
            ' leaves actionState at 0.
            If Request("Checkduplicate") = "Y" Or Len(Request("Checkduplicate")) = 0 Then
                If hdnpagestate.Value <> "Edit" Then
                    If divLbl_IpNo.InnerText <> "" And HidDocCode.Value.Trim <> "" Then
                        Dim dt1 As DataTable
                        dt1 = objIPVisitBLL.CheckDuplicateEntry(divLbl_IpNo.InnerText, HidDocCode.Value.Trim, hidVisitCode.Value, sdate)
                        If dt1.Rows.Count > 0 Then
                            actionState = "1"
                        Else
                            actionState = "0"
                        End If
                    Else
                        actionState = "0"
                    End If
                Else
                    actionState = "0"
                End If
            End If
            ' The consulting-fee check runs only for consult visits with no duplicate found.
            ' DoctorGroupCheck answering N leads to a check for a fee already recorded for this
            ' patient and doctor. Any other answer sets actionState to 1 directly.
            If hdnvisitconsult.Value.Trim = "Y" And actionState = "0" Then
                sRetVal = objIPVisitBLL.DoctorGroupCheck(divLbl_IpNo.InnerText, HidDocCode.Value.Trim)
                If sRetVal = "N" Then
                    If divLbl_pId.InnerText <> "" And HidDocCode.Value.Trim <> "" Then
                        Dim dt1 As DataTable
                        dt1 = objIPVisitBLL.CheckActFeeData(divLbl_pId.InnerText, HidDocCode.Value.Trim)
                        If dt1.Rows.Count > 0 Then
                            actionState = "1"
                        Else
                            actionState = "0"
                        End If
                    End If
                Else
                    actionState = "1"
                End If
            End If
            ' The credit-limit check is skipped on the confirmed second pass, when hdnActionState
            ' is already ContinueSave.
            If hdnActionState.Value <> "ContinueSave" Then

                Dim objService As ServiceEntryBLL
                objService = New ServiceEntryBLL

                Dim ClimtIPGiven As String = ""
                Dim LDiscount As Double = 0.0
                Dim PrevVisitSlNo As String = ""
                Dim PrevAmount As Double = 0.0

                ' When editing, the stored value of the existing visit is fetched so the limit
                ' check can allow for the amount it already uses.
                If Not IsNothing(hdnvisitno.Value) AndAlso hdnvisitno.Value.Trim.Length > 0 Then
                    PrevVisitSlNo = hdnvisitno.Value.Trim
                    PrevAmount = objService.GetPreviousValue("PATVIS", PrevVisitSlNo)
                End If
                ' The amount sent to the check is the net of discount, and only when the scheme
                ' box is ticked. For example, 1000 with a 100 discount sends 900; with the box
                ' clear, 0 is sent.
                If chkbox_optscheme.Checked = True Then
                    IfInsured.Value = "true"

                    LDiscount = (Convert.ToDouble(txtamount.Value) - Val(txtDiscountAmt.Value))
                End If

                ClimtIPGiven = objService.CreditLimit("I", Request.QueryString("IpNo"), hdn_inscode.Value, Session("HoCode").ToString.Trim, LDiscount, PrevAmount)  ''passes 'I' to call Inpatient part and rest are parameters

                Dim ArrClimtIPGiven() As String

                If Not IsNothing(ClimtIPGiven) And ClimtIPGiven.Length > 0 Then
                    ' The service answer is comma-separated. The first field Y blocks the save
                    ' with the fourth field as the message, and Q asks for confirmation using that
                    ' same field. Any other first field lets the save continue.
                    ArrClimtIPGiven = ClimtIPGiven.Split(",")
                    If ArrClimtIPGiven.Length > 0 Then
                        If ArrClimtIPGiven(0) = "Y" Then
                            oGenFn.RunScript(Me, "ShowError('Warning','" & ArrClimtIPGiven(3) & "');", True)
                            Exit Sub
                        ElseIf ArrClimtIPGiven(0) = "Q" Then
                            hdnActionState.Value = "ContinueSave"
                            oGenFn.RunScript(Me, "UserMsgBox('" & ArrClimtIPGiven(3) & "','Save Confirmation')", False)
                            Exit Sub
                        End If
                    End If
                End If

            End If

            ' A duplicate or collected fee stops here with a confirmation box, and no save is made
            ' on this pass.
            If actionState = "1" Then
                oGenFn.RunScript(Me, "FeeMsgBox('Consulting fees already collected. Do you want to continue ?','Consulting fee')", False)
                Exit Sub
            Else
                Dim ActRes As String
                ActRes = SaveVisitEntry()
                ' After a successful save, the view button is set to View Previous before
                ' DisplayDetails runs. DisplayDetails then switches to the visit list and relabels
                ' the button Back.
                If ActRes = "Data Saved" Then
                    oGenFn.RunScript(Me, "ShowError('Info','Data saved Successfully');", False)
                    RunScript("InitTaxFields();SetTaxOnNet();")

                    btSave.Enabled = True
                    ResetControls()
                    ViewButton.Text = "View Previous"
                    DisplayDetails()
                    ' Clearing ContinueSave makes the next save go through the credit-limit check
                    ' again.
                    hdnActionState.Value = ""
                    LoadTaxSettings()
                ElseIf ActRes = "False" Then

                    oGenFn.RunScript(Me, "ShowError('Error','Error While Saving ');", False)
                    hdnActionState.Value = ""
                Else
                    oGenFn.RunScript(Me, "ShowError('Warning','" & ActRes & "');", False)

                    hdnActionState.Value = ""
                End If

                ' The scheme box is cleared after every save attempt, whatever the result, and the
                ' client co-pay fields are disabled again.
                chkbox_optscheme.Checked = False
                oGenFn.RunScript(Me, "disableCopay();", False)

            End If
            ' The list and insurance figures are refreshed on every pass that gets this far,
            ' including the one that only showed the fee prompt.
            DisplayVisitList()
            GetInsuranceScheme()
        Catch ex As Exception
            hdnActionState.Value = ""
            oGenFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try

    End Sub
    ''' <summary>
    ''' Registers a client script with a key made unique by the current second plus a Rnd value.
    ''' When addScriptTag is True, the script is wrapped so it runs once the document is ready.
    ''' </summary>
    Private Sub RunScript(ByVal Script As String, Optional ByVal addScriptTag As Boolean = False)

        If addScriptTag Then
            Script = "$(document).ready(function() {   " & Script & "});"
        End If
        System.Web.UI.ScriptManager.RegisterClientScriptBlock(Me, Me.GetType(), Date.Now.ToString("yyyyMMddHHmmss") & Rnd(1500), Script, True)

    End Sub

    ''' <summary>
    ''' Hides the edit and delete icons on rows whose cancel status is C, and on every row when the
    ''' request is view-only.
    ''' </summary>
    Protected Sub VisitListRepeater_ItemDataBound(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterItemEventArgs) Handles VisitListRepeater.ItemDataBound
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            Dim Visitflag As String = DirectCast(e.Item.FindControl("hdnCancelStatus"), HtmlInputHidden).Value
            If Visitflag = "C" Then
                e.Item.FindControl("imgEdit").Visible = False
                e.Item.FindControl("imgDelete").Visible = False
            Else
                e.Item.FindControl("imgEdit").Visible = True
                e.Item.FindControl("imgDelete").Visible = True
            End If
            If Request("EditRightsDisBill") = "N" Or Request("DisViewOnly") = "Y" Then
                e.Item.FindControl("imgEdit").Visible = False
                e.Item.FindControl("imgDelete").Visible = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Handles the edit and cancel commands from the visit list, each keyed by the visit serial in
    ''' the command argument. Both apply the same bill-verification rule as SaveButton_Click. An
    ''' edit disables the save button for verified visits, while a cancel refuses outright. Any
    ''' exception is logged and leaves the form as far as it got.
    ''' </summary>
    Protected Sub VisitListRepeater_ItemCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.RepeaterCommandEventArgs) Handles VisitListRepeater.ItemCommand
        Dim objDto As New InPatientVisitDto
        Dim objBll As New InPatientVisitBLL
        Dim oGenFn As New GenFunction
        Dim objIPConsult As New IPConsultBLL
        Dim dtAdmitDetails As New DataTable
        Try
            Select Case e.CommandName
                Case "EditVisit"

                    ' Mode E keeps the save button visible even when the credit limit has been
                    ' reached, so an existing visit can still be edited.
                    CheckIPCreditLimit("E")
                    objDto.VisitSlno = e.CommandArgument.ToString()
                    objDto = objBll.getVisitDetails(objDto)

                    dtAdmitDetails = objIPConsult.Get_IPAdmissDetails(Request("IPNo").ToString)
                    'Nursing verify date check
                    Dim objNsDto As NurseStationDto
                    Dim objnsbll As NurseStationBLL
                    Dim VerifyDate As DateTime
                    objNsDto = New NurseStationDto
                    objnsbll = New NurseStationBLL
                    objNsDto = objnsbll.GetNurseParam(Session("OutletCode"))

                    If objNsDto.BlockBillAfterverify Then
                        If dtAdmitDetails IsNot Nothing AndAlso dtAdmitDetails.Rows.Count > 0 AndAlso Not IsNothing(objDto.VisitDate) Then
                            If Not IsDBNull(dtAdmitDetails.Rows(0).Item("IPD_VERIFIEDUPTO")) Then
                                VerifyDate = CDate(dtAdmitDetails.Rows(0).Item("IPD_VERIFIEDUPTO"))
                                If objDto.VisitDate <= VerifyDate Then
                                    btSave.Enabled = False
                                Else
                                    btSave.Enabled = True
                                End If
                            End If
                        End If
                    End If

                    ' The visit is read a second time with VisitEntryStatus set to Edit, and that
                    ' copy fills the form.
                    objDto.VisitSlno = e.CommandArgument.ToString()
                    hdnvisitno.Value = e.CommandArgument.ToString()
                    objDto.VisitEntryStatus = "Edit"
                    objDto = objBll.getVisitDetails(objDto)
                    hdnpagestate.Value = objDto.VisitEntryStatus
                    hidVisitCode.Value = objDto.VisitCode
                    txtEntDate.Value = oGenFn.GetDateString(objDto.VisitDate, "dd/MM/yyyy hh:mm:ss tt")
                    ' For a visit billed under a package, its visit and package codes are kept so
                    ' the package can be reapplied. Otherwise both are cleared.
                    If objDto.SVC_PACKAGE <> "" AndAlso objDto.SVC_PACKAGE <> "N" Then
                        hidPrevVsCode.Value = objDto.VisitCode
                        hdnItmPkCode.Value = objDto.VSC_PKCODE
                    Else
                        hidPrevVsCode.Value = ""
                        hdnItmPkCode.Value = ""
                    End If
                    HidDocCode.Value = objDto.DoctorCode
                    txtVisitDesc.Value = objDto.VisitDesc
                    txtDocName.Value = objDto.DoctorName
                    txtamount.Value = objDto.VisitRate
                    txtDiscount.Value = objDto.DiscountPerecnt
                    txtDiscountAmt.Value = objDto.DiscountAmount

                    Dim decimalno As Integer = 0

                    ' Tax figures are formatted with the decimal places stored in hdninvdecimal on
                    ' first load. A blank value fails the Integer conversion and ends in the
                    ' catch.
                    decimalno = hdninvdecimal.Value.Trim
                    hdnTaxCode.Value = objDto.TaxCode
                    txtTax.Value = objDto.TaxDesc
                    If objDto.TaxPer.ToString.Trim.Length > 0 Then
                        txtTaxper.Value = FormatNumber(objDto.TaxPer, decimalno)
                        hdnTaxPer.Value = FormatNumber(objDto.TaxPer, decimalno)
                    End If
                    If objDto.TotTax.ToString.Trim.Length > 0 Then
                        txtTaxAmt.Value = FormatNumber(objDto.TotTax, decimalno)
                    End If
                    If objDto.TotTaxCh.ToString.Trim.Length > 0 Then
                        hdnTotTaxCh.Value = FormatNumber(objDto.TotTaxCh, decimalno)
                    End If
                    If objDto.TotTaxCr.ToString.Trim.Length > 0 Then
                        hdnTotTaxCr.Value = FormatNumber(objDto.TotTaxCr, decimalno)
                    End If
                    hdnTaxonNet.Value = objDto.TaxOnNet
                    ' With a discount, the authority and category boxes are enabled and marked
                    ' mandatory according to the settings. Their codes and names are refilled from
                    ' the visit. Without a discount, both boxes are disabled and cleared.
                    If txtDiscount.Value > 0 Then
                        If hdnAuthorMand.Value = "Y" Then
                            oGenFn.RunScript(Me, "$('#txtDiscountAuth').addClass('Mandatory');", False)
                        Else
                            oGenFn.RunScript(Me, "$('#txtDiscountAuth').removeClass('Mandatory');", False)
                        End If
                        If hdnCategMand.Value = "Y" Then
                            oGenFn.RunScript(Me, "$('#txtDisCateg').addClass('Mandatory');", False)
                        Else
                            oGenFn.RunScript(Me, "$('#txtDisCateg').removeClass('Mandatory');", False)
                        End If
                        oGenFn.RunScript(Me, "$('#txtDiscountAuth').removeAttr('disabled', 'disabled');", False)
                        oGenFn.RunScript(Me, "$('#txtDisCateg').removeAttr('disabled', 'disabled');", False)
                        If objDto.Da_Code <> "" Then
                            hdnDiscAuthCode.Value = objDto.Da_Code
                            txtDiscountAuth.Value = objDto.Authority

                        Else
                            hdnDiscAuthCode.Value = ""
                            txtDiscountAuth.Value = ""

                        End If
                        If objDto.DC_Code <> "" Then
                            hdnCategCode.Value = objDto.DC_Code
                            txtDisCateg.Value = objDto.Category
                        Else
                            hdnCategCode.Value = ""
                            txtDisCateg.Value = ""
                        End If
                    Else
                        oGenFn.RunScript(Me, "$('#txtDiscountAuth').removeClass('Mandatory');", False)
                        oGenFn.RunScript(Me, "$('#txtDiscountAuth').attr('disabled', 'disabled');", False)
                        oGenFn.RunScript(Me, "$('#txtDisCateg').addClass('Mandatory');", False)
                        oGenFn.RunScript(Me, "$('#txtDisCateg').attr('disabled', 'disabled');", False)
                        hdnDiscAuthCode.Value = ""
                        txtDiscountAuth.Value = ""
                        hdnCategCode.Value = ""
                        txtDisCateg.Value = ""
                    End If
                    ' The old discount amount is written into HidPrevDiscAmount by a client
                    ' script. SaveVisitEntry and Save pass it as the previous amount to the limit
                    ' check when editing.
                    oGenFn.RunScript(Me, "$('#HidPrevDiscAmount').val('" & objDto.DiscountAmount & "');", True)
                    txtCo_Pay.Value = objDto.CoPayPersent
                    hidCoparPer.Value = txtCo_Pay.Value
                    txtCo_PayAmount.Value = objDto.CoPayAmount
                    If objDto.RpcSchem = "Y" Then
                        chkbox_optscheme.Checked = True
                        IfInsured.Value = "true"
                    Else
                        chkbox_optscheme.Checked = False
                        IfInsured.Value = "false"
                    End If
                    ' The scheme box is enabled only when a scheme code exists and the co-pay
                    ' right text is True.
                    If ScCode.Value <> "" AndAlso hdnCoPayRt.Value = "True" Then
                        chkbox_optscheme.Disabled = False
                    End If
                    ViewButton.Text = "View Previous"
                    hdnpagestate.Value = "Edit"
                    DisplayVisitList()
                    oGenFn.RunScript(Me, " setInsureTag();", False)

                ' A cancel records the visit serial and sets hdnActionState to CancelMasterEntry,
                ' then asks the user to confirm. The confirmation returns through MsgButton_Click,
                ' which calls CancelMasterListEntry.
                Case "CancelVisit"
                    hdnDbSlno.Value = e.CommandArgument.ToString()
                    objDto.VisitSlno = e.CommandArgument.ToString()
                    objDto = objBll.getVisitDetails(objDto)
                    hdnDrFee.Value = "(" & objDto.DoctorName & ")" & objDto.VisitRate
                    hdnActionState.Value = "CancelMasterEntry"
                    dtAdmitDetails = objIPConsult.Get_IPAdmissDetails(Request("IPNo").ToString)
                    'IP Cancel Restrict
                    Dim objNsDto As NurseStationDto
                    Dim objnsbll As NurseStationBLL
                    Dim VerifyDate As DateTime
                    objNsDto = New NurseStationDto
                    objnsbll = New NurseStationBLL
                    objNsDto = objnsbll.GetNurseParam(Session("OutletCode"))
                    If objNsDto.BlockBillAfterverify Then
                        If dtAdmitDetails IsNot Nothing AndAlso dtAdmitDetails.Rows.Count > 0 AndAlso Not IsNothing(objDto.VisitDate) Then
                            If Not IsDBNull(dtAdmitDetails.Rows(0).Item("IPD_VERIFIEDUPTO")) Then
                                VerifyDate = CDate(dtAdmitDetails.Rows(0).Item("IPD_VERIFIEDUPTO"))
                                If objDto.VisitDate <= VerifyDate Then
                                    oGenFn.RunScript(Me, "ShowError('Warning','Cannot cancel this entry. Bill verification done upto " & VerifyDate.ToString("dd/MM/yyyy hh:mm:ss tt", CultureInfo.InvariantCulture) & "');", False)
                                    ' Setting the text to View Previous before DisplayDetails
                                    ' makes it show the visit list again after the warning.
                                    ViewButton.Text = "View Previous"
                                    DisplayDetails()
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If

                    oGenFn.RunScript(Me, "UserMsgBox('Do you want to cancel this entry ?','Cancel Operation')", False)
                    ViewButton.Text = "View Previous"
                    DisplayDetails()
            End Select

        Catch ex As Exception
            oGenFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Carries out the action that hdnActionState names once the user confirms a message box:
    ''' either cancelling a visit or resubmitting a save.
    ''' </summary>
    Protected Sub MsgButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MsgButton.Click
        Dim oGenFn As New GenFunction
        If hdnActionState.Value = "CancelMasterEntry" Then
            Dim strCancelRes As String = CancelMasterListEntry()
            If strCancelRes = "Visit Cancelled Succesfully" Then

                oGenFn.RunScript(Me, "ShowError('Info','" & strCancelRes & "');", True)
            Else
                oGenFn.RunScript(Me, "ShowError('Warning','" & strCancelRes & "');", True)
            End If
            ViewButton.Text = "View Previous"
            DisplayDetails()
            hdnDrFee.Value = ""
            oGenFn.RunScript(Me, "$('#divRemarks').hide();", False)

        ElseIf hdnActionState.Value = "ContinueSave" Then
            ' Clicking save again in the browser posts a new request. ContinueSave is still set
            ' there, so SaveButton_Click skips the credit-limit prompt.
            oGenFn.RunScript(Me, "$('#btSave').trigger('click');", True)
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the patient discount balance, reports success and resets the form for a new entry.
    ''' When DFLTADMDOC is Y, it puts back the default doctor from the query string.
    ''' </summary>
    Protected Sub DiscButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DiscButton.Click
        Dim oGenFn As New GenFunction
        Dim objOB As New ObservationNotesBLL
        Dim dt As New DataTable
        If HidCrLmtPntNo.Value <> "" Then
            Dim objNsSearch As New NSPatientSearchBLL
            Dim DiscountLimitwithPNo As String = ""
            CreditLimtMsg.InnerHtml = ""
            CreditLimtMsg.Visible = False
            oGenFn.RunScript(Me, "$('#CreditLimtMsg').html('');", False)
            DiscountLimitwithPNo = objNsSearch.GetAvailableDIscountBalance(HidCrLmtPntNo.Value)
            If DiscountLimitwithPNo <> Nothing AndAlso DiscountLimitwithPNo <> "0" Then
                CreditLimtMsg.Visible = True
                CreditLimtMsg.InnerHtml = ""
                CreditLimtMsg.InnerHtml = DiscountLimitwithPNo
                oGenFn.RunScript(Me, "$('#CreditLimtMsg').html('" & DiscountLimitwithPNo & "');", False)
            Else
                CreditLimtMsg.InnerHtml = ""
                CreditLimtMsg.Visible = False
                oGenFn.RunScript(Me, "$('#CreditLimtMsg').html('');", False)
            End If
        End If
        oGenFn.RunScript(Me, "ShowError('Info','Data saved Successfully');", False)
        btSave.Enabled = True
        ResetControls()
        DisplayVisitList()
        If Request("DFLTADMDOC") = "Y" Then
            dt = objOB.GetDoctorList(Request("DoCode"))
            If dt.Rows.Count > 0 Then
                HidDocCode.Value = Request("DoCode")
                txtDocName.Value = dt.Rows(0).Item("DOC_NAME").ToString
                hdnDefaultDoc.Value = dt.Rows(0).Item("DOC_NAME").ToString
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables saving unless the request is view-only, switches between the entry form and the
    ''' visit list, and restores the default doctor when DFLTADMDOC is Y.
    ''' </summary>
    Protected Sub ViewButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewButton.Click
        Dim objOB As New ObservationNotesBLL
        Dim dt As New DataTable
        If Request("EditRightsDisBill") = "N" Or Request("DisViewOnly") = "Y" Then
            btSave.Enabled = False
        Else
            btSave.Enabled = True
        End If
        DisplayDetails()
        If Request("DFLTADMDOC") = "Y" Then
            dt = objOB.GetDoctorList(Request("DoCode"))
            If dt.Rows.Count > 0 Then
                HidDocCode.Value = Request("DoCode")
                txtDocName.Value = dt.Rows(0).Item("DOC_NAME").ToString
                hdnDefaultDoc.Value = dt.Rows(0).Item("DOC_NAME").ToString
            End If
        End If
    End Sub

    ''' <summary>
    ''' Page method that returns the charges for a doctor and visit type as DataSet XML holding one
    ''' row. A DataSet created without a name is serialised as NewDataSet, and its unnamed table as
    ''' Table1. It first reads the tax details, then the package availability, and finally the
    ''' service charge whenever the package field is not exactly Y. Any exception is logged and
    ''' Nothing is returned.
    ''' </summary>
    <WebMethod()> _
    Public Shared Function DocVisitFee(ByVal InPatientCode As String, ByVal sDocCode As String, ByVal VsCode As String, ByVal pkCode As String, ByVal ipNo As String, ByVal Qty As String, ByVal OldQty As String, ByVal hocode As String) As String
        Dim sXml As String
        Dim dt As DataTable
        Dim objBll As InPatientVisitBLL
        Dim objservice As ServiceEntryBLL
        Dim strRes As String
        Dim substr() As String
        Dim newRow As DataRow
        Dim dsDocCharge As DataSet
        Dim dtDocCharge As DataTable
        Try
            strRes = ""
            objBll = New InPatientVisitBLL
            objservice = New ServiceEntryBLL
            dsDocCharge = New DataSet
            dtDocCharge = New DataTable
            dtDocCharge.Columns.Add("VisitCharge")
            dtDocCharge.Columns.Add("DiscountPersent")
            dtDocCharge.Columns.Add("DiscountAmount")
            dtDocCharge.Columns.Add("CoPayPersent")
            dtDocCharge.Columns.Add("CoPayAmount")
            dtDocCharge.Columns.Add("DaCode")
            dtDocCharge.Columns.Add("DisAuthorty")
            dtDocCharge.Columns.Add("DcCode")
            dtDocCharge.Columns.Add("DisCategory")
            dtDocCharge.Columns.Add("pkApplicable")
            dtDocCharge.Columns.Add("pkCode")
            dtDocCharge.Columns.Add("balanceQty")
            dtDocCharge.Columns.Add("rate")
            dtDocCharge.Columns.Add("SchemeVisitFee")
            dtDocCharge.Columns.Add("TX_CODE")
            dtDocCharge.Columns.Add("TXC_DESC")
            dtDocCharge.Columns.Add("TXN_SALPER")
            dtDocCharge.Columns.Add("VSN_TAXSPLITPER")
            newRow = dtDocCharge.NewRow

            Dim dtTax As New DataTable
            dtTax = objBll.GetTaxDetailsForDoctor(sDocCode, VsCode)
            If Not IsNothing(dtTax) AndAlso dtTax.Rows.Count > 0 Then
                newRow("TX_CODE") = IIf(IsDBNull(dtTax.Rows(0).Item("VSC_TAXCODE")), "", dtTax.Rows(0).Item("VSC_TAXCODE"))
                newRow("TXC_DESC") = IIf(IsDBNull(dtTax.Rows(0).Item("TXC_DESC")), "", dtTax.Rows(0).Item("TXC_DESC"))
                newRow("TXN_SALPER") = IIf(IsDBNull(dtTax.Rows(0).Item("TXN_SALPER")), "", dtTax.Rows(0).Item("TXN_SALPER"))
                newRow("VSN_TAXSPLITPER") = IIf(IsDBNull(dtTax.Rows(0).Item("VSN_TAXSPLITPER")), "", dtTax.Rows(0).Item("VSN_TAXSPLITPER"))
            Else
                newRow("TX_CODE") = ""
                newRow("TXC_DESC") = ""
                newRow("TXN_SALPER") = ""
                newRow("VSN_TAXSPLITPER") = ""
            End If
            'package add
            strRes = ""
            ' The package answer is split on hyphens into applicability, balance quantity and
            ' rate, and the rate also becomes the visit charge. For example, Y-3-750 gives
            ' applicability Y, balance 3 and rate 750, with the package code kept. A first field
            ' of 0 is stored as N.
            If pkCode <> "" Then
                strRes = objservice.GetPackageItemAvail("R", pkCode, ipNo, VsCode, Qty, OldQty) ' Trans Qty and Stock Item code,InPatientNo
                If strRes <> "" Then
                    substr = strRes.Split("-")
                    If substr.Length > 0 Then
                        If substr.Length >= 1 Then
                            newRow("pkApplicable") = substr(0) 'N or 1  and 0 is Y
                            If substr(0) = "0" Then
                                newRow("pkApplicable") = "N"
                                newRow("pkCode") = ""
                            End If
                        Else
                            newRow("pkApplicable") = "N"
                            newRow("pkCode") = ""
                        End If
                        If substr.Length >= 2 Then
                            newRow("balanceQty") = substr(1) 'balanceqty
                        Else
                            newRow("balanceQty") = ""
                        End If
                        If substr.Length >= 3 Then
                            newRow("rate") = substr(2) 'rate
                            newRow("VisitCharge") = substr(2)
                        Else
                            newRow("rate") = ""
                            newRow("VisitCharge") = 0
                        End If
                        If newRow("pkApplicable") <> "N" Then 'for & pkCode
                            newRow("pkCode") = pkCode
                        End If
                    Else
                        newRow("pkCode") = ""
                        newRow("pkApplicable") = "N"
                        newRow("balanceQty") = ""
                        newRow("rate") = ""
                    End If
                Else
                    newRow("pkCode") = ""
                    newRow("pkApplicable") = "N"
                    newRow("balanceQty") = ""
                    newRow("rate") = ""
                End If
                newRow("SchemeVisitFee") = "N"  'Package
            Else
                newRow("pkCode") = ""
                newRow("pkApplicable") = "N"
                newRow("balanceQty") = ""
                newRow("rate") = ""
                newRow("SchemeVisitFee") = "N"
            End If
            'Service 
            If newRow("pkApplicable") <> "Y" Then
                dt = objBll.DocVisitCharge(sDocCode, InPatientCode, VsCode)
                If dt.Rows.Count <> 0 Then
                    If Not dt.Rows(0).Item("VisitCharge") = "" Then
                        newRow("VisitCharge") = dt.Rows(0).Item("VisitCharge")
                    Else
                        newRow("VisitCharge") = "0"
                    End If
                    If Not dt.Rows(0).Item("DiscountPersent") = "0" Then
                        newRow("DiscountPersent") = dt.Rows(0).Item("DiscountPersent")
                    Else
                        newRow("DiscountPersent") = "0"
                    End If
                    If Not dt.Rows(0).Item("DiscountAmount") = "" Then
                        newRow("DiscountAmount") = dt.Rows(0).Item("DiscountAmount")
                    Else
                        newRow("DiscountAmount") = "0"
                    End If
                    If Not dt.Rows(0).Item("CoPayPersent") = "" AndAlso Not dt.Rows(0).Item("CoPayPersent") = "0" Then
                        newRow("CoPayPersent") = dt.Rows(0).Item("CoPayPersent")
                    Else
                        newRow("CoPayPersent") = "0"
                    End If
                    If Not dt.Rows(0).Item("CoPayAmount") = "" Then
                        newRow("CoPayAmount") = dt.Rows(0).Item("CoPayAmount")
                    Else
                        newRow("CoPayAmount") = "0"
                    End If
                    If IsDBNull(dt.Rows(0).Item("DaCode")) = False Then
                        newRow("DaCode") = dt.Rows(0).Item("DaCode").ToString
                    Else
                        newRow("DaCode") = ""
                    End If
                    If IsDBNull(dt.Rows(0).Item("DisAuthorty")) = False Then
                        newRow("DisAuthorty") = dt.Rows(0).Item("DisAuthorty").ToString
                    Else
                        newRow("DisAuthorty") = ""
                    End If
                    If IsDBNull(dt.Rows(0).Item("DcCode")) = False Then
                        newRow("DcCode") = dt.Rows(0).Item("DcCode").ToString
                    Else
                        newRow("DcCode") = ""
                    End If
                    If IsDBNull(dt.Rows(0).Item("DisCategory")) = False Then
                        newRow("DisCategory") = dt.Rows(0).Item("DisCategory").ToString
                    Else
                        newRow("DisCategory") = ""
                    End If

                    newRow("pkCode") = ""
                    newRow("pkApplicable") = "N"
                    newRow("balanceQty") = ""
                    newRow("rate") = ""

                    If IsDBNull(dt.Rows(0).Item("SchemeVisitFee")) = False Then
                        newRow("SchemeVisitFee") = dt.Rows(0).Item("SchemeVisitFee").ToString
                    Else
                        newRow("SchemeVisitFee") = "N"
                    End If
                End If

            Else
                ' A package that applies is billed at the package rate with no discount or co-pay.
                newRow("DiscountPersent") = "0"
                newRow("DiscountAmount") = "0"
                newRow("CoPayPersent") = "0"
                newRow("CoPayAmount") = "0"
            End If
            dtDocCharge.Rows.Add(newRow)
            dsDocCharge.Tables.Add(dtDocCharge)
            sXml = dsDocCharge.GetXml()

        Catch ex As Exception
            Dim oGenFn As New GenFunction
            oGenFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            sXml = Nothing
        End Try
        Return sXml
    End Function

    ''' <summary>
    ''' Page method that returns 1 when the browser should warn about a duplicate visit or an
    ''' already collected consulting fee, and 0 otherwise. It uses the same checks as
    ''' SaveButton_Click, with two differences: Checkduplicate must be exactly Y, and there is no
    ''' edit-state exemption. A key missing from paramData makes the Dictionary indexer throw, and
    ''' this method does not catch it.
    ''' </summary>
    <WebMethod()> _
    Public Shared Function CheckconsultfeeExist(ByVal paramData As Dictionary(Of String, String)) As String
        Dim objIPBLL As New InPatientVisitBLL
        Dim vResult As String
        Dim ogenFn As New GenFunction
        Dim sdate As DateTime
        Dim result As String = "0"

        'duplicate visit Entry checking
        Dim strvisDate As String
        ' The visit time is dropped before the duplicate check, so any visit on the same calendar
        ' day with the same doctor and visit type counts.
        If paramData("visitdate") <> "" Then
            ogenFn.ConvertToDate(paramData("visitdate"), sdate, "dd/MM/yyyy hh:mm:ss tt")
            strvisDate = ogenFn.GetDateString(sdate, "dd/MM/yyyy")
        Else
            strvisDate = ""
        End If
        If paramData("Checkduplicate") = "Y" And paramData("InPatientNo") <> "" And paramData("doCode") <> "" Then
            Dim dt1 As DataTable
            dt1 = objIPBLL.CheckDuplicateEntry(paramData("InPatientNo"), paramData("doCode"), paramData("visitTypeCode"), strvisDate)
            If dt1.Rows.Count > 0 Then
                result = "1"
            Else
                result = "0"
            End If
        End If

        'consult 
        If paramData("VisitConsult") = "Y" And result = "0" Then
            vResult = objIPBLL.DoctorGroupCheck(paramData("InPatientNo"), paramData("doCode"))
            If vResult = "N" Then
                If paramData("ptno") <> "" And paramData("doCode") <> "" Then
                    Dim dt1 As DataTable
                    dt1 = objIPBLL.CheckActFeeData(paramData("ptno"), paramData("doCode"))
                    If dt1.Rows.Count > 0 Then
                        result = "1"
                    Else
                        result = "0"
                    End If
                Else
                    result = "0"
                End If
            Else
                result = "1"
            End If
        End If

        CheckconsultfeeExist = result
    End Function

    ''' <summary>
    ''' Page method that saves a visit from values the browser sends, following the same steps as
    ''' SaveVisitEntry. EnableSession is needed because the outlet and user codes come from the
    ''' session. It returns Data saved Successfully, Error While Save, a validation message, or the
    ''' business layer's text. A state other than Insert or Edit returns the initial empty string.
    ''' </summary>
    <WebMethod(EnableSession:=True)> _
    Public Shared Function Save(ByVal paramData As Dictionary(Of String, String)) As String
        Dim InsertCode As String = ""
        Dim objIPVisitBLL As InPatientVisitBLL
        Dim oDto As InPatientVisitDto
        Dim vAdmitDate As Date
        Dim sCheck As String
        Dim disccheck As String = ""
        Dim oGenFn As New GenFunction

        Try

            oDto = New InPatientVisitDto
            objIPVisitBLL = New InPatientVisitBLL

            If paramData("Ins") = "true" Then
                oDto.InsurStatus = True
            Else
                oDto.InsurStatus = False
            End If
            oDto.InsurSlNo = paramData("InsSlNo")
            oDto.VisitEntryStatus = paramData("VisitEntryStatus")
            oDto.InPatientNo = paramData("InPatientNo")
            oDto.PatientCode = paramData("PatientCode")
            oDto.OutletCode = HttpContext.Current.Session("OutletCode")
            oDto.UserCode = HttpContext.Current.Session("UserCode")
            oDto.BedCode = paramData("BedCode")
            oDto.VisitCode = paramData("VisitCode")
            oDto.DoctorCode = paramData("DoctorCode")
            oDto.VisitRate = paramData("VisitRate")
            oDto.MultiHospitalCode = paramData("MultiHospitalCode")
            ' Co-pay values are read only when the cop entry has text.
            If paramData("cop").Length > 0 Then
                oDto.CoPayPersent = paramData("CoPayPersent")
                oDto.CoPayAmount = paramData("CoPayAmount")
            End If
            oDto.VisitConsult = paramData("VisitConsult")
            oDto.RpcSchem = paramData("RpcSchem")
            ''''''''''''''' Package '''''''''''''''
            If (paramData("VSC_PKCODE") <> "") Then
                oDto.SVC_PACKAGE = "Y"
                oDto.VSC_PKCODE = paramData("VSC_PKCODE")
                oDto.PACKAGERATE = paramData("PACKAGERATE")
                'Hrate add
                oDto.VSN_HOSRATE = paramData("PACKAGERATE")
            Else
                oDto.SVC_PACKAGE = "N"
                oDto.VSC_PKCODE = ""
                oDto.PACKAGERATE = ""
                If paramData("VSN_HOSRATE") <> "" AndAlso paramData("VSN_HOSRATE") <> "0" Then
                    oDto.VSN_HOSRATE = paramData("VSN_HOSRATE")
                Else
                    oDto.VSN_HOSRATE = paramData("VisitRate")
                End If
            End If
            If Val(paramData("discount")) > 0 Then

                oDto.DiscountPerecnt = paramData("DiscountPerecnt")

                oDto.DiscountAmount = paramData("DiscountAmount")
                oDto.Da_Code = paramData("DiscAuth")
                oDto.DC_Code = paramData("CategCode")
                ' The discount limit is checked only when no insurance name is sent, a limit
                ' patient exists, and a current or previous discount is present. The balance is
                ' fetched again here, and a blank or 0 balance skips the check.
                If paramData("InsName").Trim = "" AndAlso paramData("CreditLmtPatientCode") <> "" AndAlso (oDto.DiscountAmount <> 0 Or paramData("PrevDiscAmount") <> "") Then
                    Dim objNsSearch As New NSPatientSearchBLL
                    Dim DiscountLimitwithPNo As String = ""
                    DiscountLimitwithPNo = objNsSearch.GetAvailableDIscountBalance(paramData("CreditLmtPatientCode"))
                    If DiscountLimitwithPNo <> Nothing AndAlso DiscountLimitwithPNo <> "0" Then
                        If paramData("state") = "Insert" Then
                            disccheck = New NSPatientSearchDAL().PatientWiseDiscCheck(paramData("CreditLmtPatientCode"), 0, oDto.DiscountAmount)
                        ElseIf paramData("state") = "Edit" Then
                            disccheck = New NSPatientSearchDAL().PatientWiseDiscCheck(paramData("CreditLmtPatientCode"), paramData("PrevDiscAmount"), oDto.DiscountAmount)
                        End If
                        If disccheck = "-1" Then
                            sCheck = "Discount Limit has Already Reached for the Patient"
                            Return sCheck
                        ElseIf disccheck = "-2" Then
                            sCheck = "Discount Limit Date is less than Current Date"
                            Return sCheck
                        ElseIf disccheck <> oDto.DiscountAmount Then
                            sCheck = "Given Discount is not within the Limit, Maximum Discount Limit is:" & disccheck
                            Return sCheck
                        End If

                    End If

                End If


            End If


            ' Unlike SaveVisitEntry, there is no fallback to the server time, so the browser must
            ' send the visit date.
            oGenFn.ConvertToDate(paramData("VisitDate"), oDto.VisitDate, "dd/MM/yyyy hh:mm:ss tt")

            If paramData("Admitdate") <> "" Then
                oGenFn.ConvertToDate(paramData("Admitdate"), vAdmitDate, "dd/MM/yyyy hh:mm:ss tt")
            End If

            If oDto.VisitDate < vAdmitDate Then
                sCheck = "Visit date should be greater than admission date"
                Return sCheck
            End If
            ''''''''''''''' Tax Details ''''''''''''''
            If Not IsNothing(paramData("TaxCode")) AndAlso paramData("TaxCode").Trim.Length > 0 Then
                oDto.TaxCode = paramData("TaxCode")
                oDto.TaxPer = Val(paramData("TaxPer"))
                oDto.TotTax = Val(paramData("TotTax"))
                oDto.TotTaxCh = Val(paramData("TotTaxCh"))
                oDto.TotTaxCr = Val(paramData("TotTaxCr"))
            End If
            oDto.TaxOnNet = paramData("TaxOnNet")
            ' Tax mode defaults to N only when the TaxMode entry holds null.
            oDto.GSTMode = IIf(IsNothing(paramData("TaxMode")), "N", paramData("TaxMode"))
            ''''''''''''''''''''
            If paramData("state") = "Insert" Then
                If paramData("CreditLmtPatientCode") <> "" And oDto.DiscountAmount <> 0 And paramData("InsName").Trim = "" Then
                    InsertCode = objIPVisitBLL.insertIPVisit(oDto, paramData("MultiHospitalCode"), paramData("CreditLmtPatientCode"))
                Else
                    InsertCode = objIPVisitBLL.insertIPVisit(oDto, paramData("MultiHospitalCode"), "")
                End If


            ElseIf paramData("state") = "Edit" Then
                If paramData("CreditLmtPatientCode") <> "" AndAlso (oDto.DiscountAmount <> 0 Or paramData("PrevDiscAmount") <> 0) AndAlso paramData("InsName").Trim = "" Then
                    oDto.VisitSlno = paramData("VisitSlno")
                    InsertCode = objIPVisitBLL.EditPatientVisit(oDto, paramData("CreditLmtPatientCode"))
                Else
                    oDto.VisitSlno = paramData("VisitSlno")
                    InsertCode = objIPVisitBLL.EditPatientVisit(oDto, "")
                End If
            End If

            If InsertCode = "True" Then
                Save = "Data saved Successfully"
                Return Save
            ElseIf InsertCode = "False" Then
                Save = "Error While Save"
                Return Save
            Else
                Save = InsertCode
                Return Save
            End If

        Catch ex As Exception
            oGenFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Save = "Error While Save"

        End Try
    End Function

    ''' <summary>
    ''' Page method that parses the package availability answer in the same way as DocVisitFee. It
    ''' returns its four parts under the keys pkapplicable, balanceQty, rate and pk. For example,
    ''' 0-2-300 gives N, 2, 300 and an empty code. If an exception is raised, the dictionary is
    ''' returned holding only the keys added before the error.
    ''' </summary>
    <WebMethod()> _
    Public Shared Function GetItemPackage(ByVal paramData As Dictionary(Of String, String)) As Dictionary(Of String, String)
        Dim oGenFn As New GenFunction
        Dim objServiceEntryBLL As New ServiceEntryBLL
        Dim oMdDic As New Dictionary(Of String, String)
        Dim pkApplicable As String = ""
        Dim balanceQty As String = ""
        Dim Rate As String = ""
        Dim pkcode As String = ""
        Dim strRes As String
        Dim substr() As String
        Try
            strRes = ""

            strRes = objServiceEntryBLL.GetPackageItemAvail("R", paramData("pkCode"), paramData("ipNo"), paramData("vscode"), paramData("Qty"), paramData("OldQty")) ' Trans Qty and Stock Item code,InPatientNo
            If strRes <> "" Then
                substr = strRes.Split("-")
                If substr.Length > 0 Then
                    If substr.Length >= 1 Then
                        pkApplicable = substr(0) 'N or 1  and 0 is Y
                        If substr(0) = "0" Then
                            pkApplicable = "N"
                            pkcode = ""
                        End If
                    Else
                        pkApplicable = "N"
                        pkcode = ""
                    End If
                    If substr.Length >= 2 Then
                        balanceQty = substr(1) 'balanceqty
                    Else
                        balanceQty = ""
                    End If
                    If substr.Length >= 3 Then
                        Rate = substr(2) 'rate
                    Else
                        Rate = ""
                    End If
                    If pkApplicable <> "N" Then 'for & pkCode
                        pkcode = paramData("pkCode")
                    End If
                Else
                    pkcode = ""
                    pkApplicable = "N"
                    balanceQty = ""
                    Rate = ""
                End If
            Else
                pkcode = ""
                pkApplicable = "N"
                balanceQty = ""
                Rate = ""
            End If
            oMdDic.Add("pkapplicable", pkApplicable)
            oMdDic.Add("balanceQty", balanceQty)
            oMdDic.Add("rate", Rate)
            oMdDic.Add("pk", pkcode)


        Catch ex As Exception
            oGenFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")


        End Try
        Return oMdDic
    End Function

    ''' <summary>
    ''' Reads the tax settings for the current hospital. GST mode and tax-on-net default to N when
    ''' null. The original tax-on-net value is kept in hdnTaxonNetOrg, so the browser can restore it
    ''' after it is changed.
    ''' </summary>
    Private Sub LoadTaxSettings()
        Dim objHosBLL As New HospitalBLL
        Dim dt As New DataTable
        dt = objHosBLL.GetTaxSettings(Session("HoCode"))
        If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
            hdnTaxMode.Value = IIf(IsDBNull(dt.Rows(0).Item("MHC_GST")), "N", dt.Rows(0).Item("MHC_GST"))
            hdnTaxonNet.Value = IIf(IsDBNull(dt.Rows(0).Item("MHC_TAXONNET")), "N", dt.Rows(0).Item("MHC_TAXONNET"))
            hdnTaxonNetOrg.Value = hdnTaxonNet.Value
        End If
    End Sub
    ''' <summary>
    ''' Disables the rate, discount and co-pay fields, then enables each one for which the user
    ''' holds the matching menu right. The Boolean rights are stored as the text True or False. The
    ''' co-pay right counts only when an insurance name is shown, which is why it must run after
    ''' GetInsuranceScheme. It returns True, or False after logging an exception.
    ''' </summary>
    Private Function LoadSpecificRights() As Boolean
        Dim objMenuBLL As New MenuBLL
        Dim dt As New DataTable
        Try
            txtamount.Disabled = True
            txtDiscount.Disabled = True
            txtDiscountAmt.Disabled = True
            txtCo_Pay.Disabled = True
            txtCo_PayAmount.Disabled = True
            hdnRateRt.Value = False
            hdnDiscRt.Value = False
            hdnCoPayRt.Value = False
            dt = objMenuBLL.GetUserMenuData(Session("HoCode"), Session("UserCode"), Session("UserName"), "NS", "S", "")
            If dt.Rows.Count > 0 Then
                For Each row As DataRow In dt.Select()
                    If row("CMENU_UNIQUEID") = "DAILYVISITRATE" Then
                        txtamount.Disabled = False
                        hdnRateRt.Value = True
                    ElseIf row("CMENU_UNIQUEID") = "DAILYVISITDISC" Then
                        txtDiscount.Disabled = False
                        txtDiscountAmt.Disabled = False
                        hdnDiscRt.Value = True
                    ElseIf row("CMENU_UNIQUEID") = "DAILYVISITCOPAY" Then
                        txtCo_Pay.Disabled = False
                        txtCo_PayAmount.Disabled = False
                        If divLbl_InsuranceName.InnerText.Trim <> "" Then
                            hdnCoPayRt.Value = True
                        End If
                    ElseIf row("CMENU_UNIQUEID") = "TAXCHANGE" Then
                        ' The tax-change right is only ever set to True here and is never reset to
                        ' False by this method.
                        hdnTaxRt.Value = True
                    End If
                Next
            End If
            Return True
        Catch ex As Exception
            Dim oGenFn As New GenFunction
            oGenFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Toggles between the entry form and the visit list using the view button's text as the
    ''' current state. Leaving the list also resets the form. The list is rebound in both
    ''' directions.
    ''' </summary>
    Private Sub DisplayDetails()
        Dim oGenFn As New GenFunction
        If ViewButton.Text = "Back" Then

            ResetControls()
            oGenFn.RunScript(Me, "$('#VisitListHolder').hide();", False)
            oGenFn.RunScript(Me, "$('#div_VisitEntryBlock').show();", False)
            ViewButton.Text = "View Previous"

        Else
            oGenFn.RunScript(Me, "$('#VisitListHolder').show();", False)
            oGenFn.RunScript(Me, "$('#div_VisitEntryBlock').hide();", False)
            ViewButton.Text = "Back"
        End If

        DisplayVisitList()
    End Sub

    ''' <summary>
    ''' Checks whether the query-string doctor may be used as the admitting doctor for the selected
    ''' visit code. If so, it fills the doctor code and name and moves focus to the amount;
    ''' otherwise it blanks the doctor name.
    ''' </summary>
    Protected Sub btnDummy_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDummy.ServerClick
        Dim objDoctorBLL As New DoctorBLL
        Dim dt As New DataTable
        Dim dtDoc As DataTable
        Dim objOB As New ObservationNotesBLL
        dtDoc = New DataTable
        Dim doCode As String = Request("DoCode").ToString()

        Dim sVisitCode As String = hidVisitCode.Value

        Try
            dt = objDoctorBLL.LoadDailyVisitAdmitDoc(doCode, sVisitCode)
            If dt.Rows.Count > 0 Then
                HidDocCode.Value = Request("DoCode")
                dtDoc = objOB.GetDoctorList(Request("DoCode"))
                txtDocName.Value = dtDoc.Rows(0).Item("DOC_NAME").ToString
                txtamount.Focus()
            Else
                txtDocName.Value = String.Empty

            End If
        Catch ex As Exception
            Dim oGenFn As New GenFunction
            oGenFn.AddToLogFile("Method : " & System.Reflection.MethodBase.GetCurrentMethod().Name & " , Exception: " & ex.Message & " Exception Path : " & HttpContext.Current.Request.RawUrl, ex, "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Asks the credit-limit service for the admission with zero amounts and shows the service
    ''' message in the co-pay label. When the limit is reached (first field Y), the save button is
    ''' hidden, unless Mode is E for an edit. It always clears the scheme box and marks the visit as
    ''' uninsured.
    ''' </summary>
    Protected Sub CheckIPCreditLimit(Optional ByVal Mode As String = "")
        Dim objService As ServiceEntryBLL
        objService = New ServiceEntryBLL
        Dim ClimtIPGiven As String = ""

        ClimtIPGiven = objService.CreditLimit("I", Request.QueryString("IpNo").ToString, hdn_inscode.Value, Session("HoCode").ToString.Trim, 0, 0)   ''passes 'I' to call Inpatient part and rest are parameters
        If Not IsNothing(ClimtIPGiven) AndAlso ClimtIPGiven.Length > 0 Then
            lblCreditLimt.InnerText = ""
            lblcopaybasedon.InnerText = ""
            lblCreditLimtBal.InnerText = ""
            Dim ArrClimtIPGiven() As String
            ArrClimtIPGiven = ClimtIPGiven.Split(",")
            If ArrClimtIPGiven(0) = "Y" Then
                If Mode.Length > 0 Then
                    If Mode <> "E" Then
                        btSave.Visible = False
                    Else
                        btSave.Visible = True
                    End If

                Else
                    btSave.Visible = False
                End If


            End If
            lblcopaybasedon.InnerText = ArrClimtIPGiven(3)

        End If
        chkbox_optscheme.Checked = False
        IfInsured.Value = "false"
    End Sub

    ''' <summary>
    ''' Lets the browser re-run the credit-limit check on demand and returns focus to the visit
    ''' description box.
    ''' </summary>
    Protected Sub btnCreditLimit_ServerClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCreditLimit.ServerClick
        CheckIPCreditLimit()
        txtVisitDesc.Focus()
    End Sub

End Class
