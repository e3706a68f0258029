Imports System.Text.RegularExpressions

''' <summary>The page's postback jobs, posted as the browser posts the form, with the hidden fields its script would set.</summary>
Public Class PostBackTests
    ''' <summary>
    ''' One client per test; its cookies keep the same session across posts.
    ''' </summary>
    Private ReadOnly page As New PageClient
    ''' <summary>
    ''' IP0002 has no insurance and IP0001 has the scheme; both open in IP mode with the admitting
    ''' doctor as default.
    ''' </summary>
    Private Const Uninsured As String = "IpNo=IP0002&Pt_No=P1002&DoCode=D03&Mod=IP&DFLTADMDOC=Y"
    Private Const Insured As String = "IpNo=IP0001&Pt_No=P1001&DoCode=D01&Mod=IP&DFLTADMDOC=Y"

    Public Sub New()
        TestDb.Reset()
    End Sub

    ''' <summary>Fills the entry as the look-ups and DocVisitFee would, with the in-patient's admitting doctor.</summary>
    Private Sub Enter(visitCode As String, visitName As String, amount As String, Optional discountPercent As String = "0", Optional discount As String = "0")
        ' The bed field tells which admission is open: B201A is IP0001's, so its doctor D01 is
        ' used, else D03.
        Dim insured = page.Fields("hdnBedCode") = "B201A"
        page.Fields("HidDocCode") = If(insured, "D01", "D03") : page.Fields("txtDocName") = If(insured, "Ravi Kumar", "Sanjay Rao")
        page.Fields("txtVisitDesc") = visitName : page.Fields("hidVisitCode") = visitCode
        ' Only V01 is flagged as a consultation; the amount goes both to the box and to the hidden
        ' fee field.
        page.Fields("hdnvisitconsult") = If(visitCode = "V01", "Y", "N")
        page.Fields("txtamount") = amount : page.Fields("hdnfees") = amount
        page.Fields("txtDiscount") = discountPercent : page.Fields("txtDiscountAmt") = discount
    End Sub

    ''' <summary>
    ''' Matches only the start of the warning text, so a prefix is enough.
    ''' </summary>
    Private Function Warning(text As String) As Boolean
        Return page.Html.Contains("ShowError('Warning','" & text)
    End Function

    Private Function Saved() As Boolean
        Return page.Html.Contains("ShowError('Info','Data saved Successfully')")
    End Function

    ''' <summary>
    ''' Counts IP0002's visits unless another admission is named.
    ''' </summary>
    Private Function VisitCount(Optional ipNo As String = "IP0002") As Integer
        Return New InPatientVisitBLL().GetPatientVisitList(ipNo).Rows.Count
    End Function

    ''' <summary>
    ''' The name of the first grid input ending in kind; empty when the list has none, as for a
    ''' cancelled row.
    ''' </summary>
    Private Function RowButton(kind As String) As String
        Return Regex.Match(page.Html, "name=""([^""]*" & kind & ")""").Groups(1).Value
    End Function

    <Fact>
    Public Sub SaveAddsTheVisitToTheList()
        page.Open(Uninsured)
        Enter("V02", "Review Visit", "250.00")
        page.Post("btSave")
        Assert.True(Saved())
        Assert.Contains("Review Visit", page.Html)
        ' After a save the form returns to Insert state for the next entry.
        Assert.Equal("Insert", page.Fields("hdnpagestate"))
        Assert.Equal(1, VisitCount())
    End Sub

    <Fact>
    Public Sub SaveWarnsOfWhatTheEntryLacks()
        page.Open(Uninsured)
        ' The opened page's fields are kept and restored before each case, so each case breaks
        ' only one field.
        Dim entry As New Dictionary(Of String, String)(page.Fields)
        Dim cases = {
            ("Please Enter Visit", Sub() page.Fields("hidVisitCode") = ""),
            ("Please Enter Doctor", Sub() page.Fields("HidDocCode") = ""),
            ("Please Enter Amount", Sub() page.Fields("txtamount") = "0.00"),
            ("Invalid Co-Pay Amount", Sub() page.Fields("txtCo_Pay") = "abc"),
            ("Visit date should be greater than admission date", Sub() page.Fields("txtEntDate") = "01/01/2020 10:00:00 AM")}
        For Each c In cases
            page.Fields.Clear()
            For Each f In entry : page.Fields(f.Key) = f.Value : Next
            Enter("V02", "Review Visit", "250.00")
            c.Item2()
            page.Post("btSave")
            ' The expected text is also the failure message, naming the case that failed.
            Assert.True(Warning(c.Item1), c.Item1)
        Next
        ' No case saves a visit.
        Assert.Equal(0, VisitCount())
    End Sub

    <Fact>
    Public Sub SaveWantsTheDiscountsAuthorityAndCategoryWhereMandatory()
        Exec("UPDATE HOSOPTIONS SET HOC_DISCAUTHMAND = 'Y', HOC_DISCCATMAND = 'Y'")
        page.Open(Uninsured)
        Enter("V02", "Review Visit", "250.00", "10", "25.00")
        page.Post("btSave")
        ' The authority is checked before the category: only once it is given does the category
        ' warning appear.
        Assert.True(Warning("Discount authority cannot be blank"))
        page.Fields("txtDiscountAuth") = "Medical Superintendent" : page.Fields("hdnDiscAuthCode") = "A01"
        page.Post("btSave")
        Assert.True(Warning("Discount category cannot be blank"))
        Assert.Equal(0, VisitCount())
    End Sub

    <Fact>
    Public Sub DischargedPatientIsRefusedOutsideIPMode()
        Exec("UPDATE IPADMISSION SET IPD_DISCHARGEDATE = localtimestamp WHERE IPC_IPNO = 'IP0002'")
        ' Mod=NS with the discharge date set refuses the save.
        page.Open("IpNo=IP0002&Pt_No=P1002&DoCode=D03&Mod=NS")
        Enter("V02", "Review Visit", "250.00")
        page.Post("btSave")
        Assert.True(Warning("Patient Already Discharged"))
        Assert.Equal(0, VisitCount())
    End Sub

    <Fact>
    Public Sub CreditLimitBlocksOrAsksAndMsgButtonContinuesTheSave()
        page.Open(Insured)
        Enter("V01", "Consultation", "2500.00")
        ' Checking the scheme box charges the visit to insurance, and 2500 exceeds the 2000 limit.
        page.Fields("chkbox_optscheme") = "30"
        page.Post("btSave")
        Assert.Contains("UserMsgBox('Insurance credit limit 2000.00 exceeded", page.Html)
        ' The page asks through UserMsgBox and keeps ContinueSave as the pending action for
        ' MsgButton.
        Assert.Equal("ContinueSave", page.Fields("hdnActionState"))
        ' No, as the view answers it: the action is dropped and btnCreditLimit takes the visit off the scheme.
        page.Fields("hdnActionState") = ""
        page.Post("btnCreditLimit")
        ' The box is no longer rendered checked, so Read leaves it out; the amount stays and
        ' nothing is saved.
        Assert.False(page.Fields.ContainsKey("chkbox_optscheme"))
        Assert.Equal({"false", "2500.00"}, {page.Fields("IfInsured"), page.Fields("txtamount")})
        Assert.Equal("Insurance credit limit 2000.00 used 0.00", page.Text("lblcopaybasedon"))
        Assert.Equal(0, VisitCount("IP0001"))
        page.Fields("chkbox_optscheme") = "30"
        page.Post("btSave")
        ' Answering yes to the pending ContinueSave returns a script that clicks btSave again.
        page.Post("MsgButton")
        Assert.Contains("$('#btSave').trigger('click');", page.Html)
        ' The test posts that click itself, with the box checked again, and the visit is saved on
        ' the scheme.
        page.Fields("chkbox_optscheme") = "30"
        page.Post("btSave")
        Assert.True(Saved())
        Assert.Equal("Y", New InPatientVisitBLL().GetPatientVisitList("IP0001").Rows(0).Item("RpcScheme"))

        ' With blocking on, the next scheme visit is refused with a warning instead of a question.
        Exec("UPDATE HOSPITAL SET MHC_CRLIMITBLOCK = 'Y'")
        Enter("V02", "Review Visit", "300.00")
        page.Fields("chkbox_optscheme") = "30"
        page.Post("btSave")
        Assert.True(Warning("Insurance credit limit 2000.00 exceeded"))
        Assert.Equal(1, VisitCount("IP0001"))
    End Sub

    <Fact>
    Public Sub SecondConsultationOfTheDayAsksWithTheFeePrompt()
        page.Open(Uninsured)
        Enter("V01", "Consultation", "450.00")
        page.Post("btSave")
        Assert.True(Saved())
        Enter("V01", "Consultation", "450.00")
        page.Post("btSave")
        ' A second V01 the same day asks with the fee prompt and is not saved until answered.
        Assert.Contains("FeeMsgBox('Consulting fees already collected. Do you want to continue ?','Consulting fee')", page.Html)
        Assert.Equal(1, VisitCount())
    End Sub

    <Fact>
    Public Sub DiscountWithinTheLimitIsSavedAndOneOverItRefused()
        page.Open(Uninsured)
        ' The seeded limit shows 1000 left; the 50 discount leaves 950, and 1200 over that is
        ' refused.
        Assert.Equal("Discount Limit Balance: 1000.00", page.Text("CreditLimtMsg"))
        Enter("V02", "Review Visit", "250.00", "20", "50.00")
        page.Post("btSave")
        Assert.True(Saved())
        Assert.Contains("Discount Limit Balance: 950.00", page.Html)
        Enter("V01", "Consultation", "1500.00", "80", "1200.00")
        page.Post("btSave")
        Assert.True(Warning("Given Discount is not within the Limit, Maximum Discount Limit is:950"))
        Assert.Equal(1, VisitCount())
    End Sub

    <Fact>
    Public Sub EditFromTheListFillsTheFormAndSavesTheChange()
        page.Open(Uninsured)
        Enter("V02", "Review Visit", "250.00", "20", "50.00")
        page.Post("btSave")
        ' Image buttons post their click position, so the row's edit button is posted by name.
        page.Post(RowButton("imgEdit"), imageButton:=True)
        Assert.Equal({"Edit", "Review Visit", "Sanjay Rao", "250", "50"}, {page.Fields("hdnpagestate"), page.Fields("txtVisitDesc"), page.Fields("txtDocName"), page.Fields("txtamount"), page.Fields("txtDiscountAmt")})
        ' Set as the view's script would on edit, so the earlier 50 is given back: the limit is
        ' charged 100, leaving 900, and the net is 300 - 100 = 200.
        page.Fields("HidPrevDiscAmount") = "50"
        page.Fields("txtamount") = "300.00" : page.Fields("txtDiscountAmt") = "100.00" : page.Fields("txtDiscount") = "33.33"
        page.Post("btSave")
        Assert.True(Saved())
        Dim row = New InPatientVisitBLL().GetPatientVisitList("IP0002").Rows(0)
        Assert.Equal("200.000", row("NETAMOUNT").ToString)
        Assert.Equal(1, VisitCount())
        Assert.Contains("Discount Limit Balance: 900.00", page.Html)
    End Sub

    <Fact>
    Public Sub CancelFromTheListWithRemarksReturnsTheDiscount()
        page.Open(Uninsured)
        Enter("V02", "Review Visit", "250.00", "20", "50.00")
        page.Post("btSave")
        page.Post(RowButton("imgDelete"), imageButton:=True)
        Assert.Contains("UserMsgBox('Do you want to cancel this entry ?','Cancel Operation')", page.Html)
        ' Delete only asks; the pending CancelMasterEntry is carried out by the MsgButton post
        ' with the remarks.
        Assert.Equal("CancelMasterEntry", page.Fields("hdnActionState"))
        page.Fields("txtCancelRem") = "Entered twice, doctor's note"
        page.Post("MsgButton")
        Assert.Equal("Entered twice, doctor's note", SqlHelper.ExecuteScalar("SELECT PVC_CANCELREMARK FROM PATVISIT"))
        Assert.Contains("ShowError('Info','Visit Cancelled Succesfully')", page.Html)
        Assert.Contains("Cancelled", page.Html)
        ' The cancelled row has no edit button, and its 50 discount is back on the limit.
        Assert.Equal("", RowButton("imgEdit"))
        Assert.Contains("Discount Limit Balance: 1000.00", page.Html)
        Assert.Equal("C", New InPatientVisitBLL().GetPatientVisitList("IP0002").Rows(0).Item("VisitCancel"))
    End Sub

    <Fact>
    Public Sub BillVerificationBlocksEditingAndCancellingEarlierVisits()
        page.Open(Uninsured)
        Enter("V02", "Review Visit", "250.00")
        page.Post("btSave")
        page.Post(RowButton("imgEdit"), imageButton:=True)
        ' Verification up to a minute ahead covers the saved visit, so both the edit and the
        ' delete are refused with the same warning and the 250 stays.
        Exec("UPDATE IPADMISSION SET IPD_VERIFIEDUPTO = localtimestamp + interval '1 minute' WHERE IPC_IPNO = 'IP0002'")
        page.Fields("txtamount") = "300.00"
        page.Post("btSave")
        Assert.True(Warning("Cannot cancel this entry. Bill verification done upto"))
        page.Post(RowButton("imgDelete"), imageButton:=True)
        Assert.True(Warning("Cannot cancel this entry. Bill verification done upto"))
        Assert.DoesNotContain("UserMsgBox('Do you want to cancel", page.Html)
        Assert.Equal("250.000", New InPatientVisitBLL().GetPatientVisitList("IP0002").Rows(0).Item("NETAMOUNT").ToString)
    End Sub

    <Fact>
    Public Sub ViewButtonDummyAndDiscButtonDoTheirParts()
        page.Open(Insured)
        page.Post("ViewButton")
        ' ViewButton switches views: the first post shows the list, the second the entry block.
        Assert.Contains("$('#VisitListHolder').show();", page.Html)
        page.Post("ViewButton")
        Assert.Contains("$('#div_VisitEntryBlock').show();", page.Html)

        page.Fields("HidDocCode") = "" : page.Fields("txtDocName") = "" : page.Fields("hidVisitCode") = "V02"
        ' With the doctor cleared and a visit chosen, btnDummy puts back the admitting doctor D01.
        page.Post("btnDummy")
        Assert.Equal({"D01", "Ravi Kumar"}, {page.Fields("HidDocCode"), page.Fields("txtDocName")})

        page.Fields("HidDocCode") = "D02" : page.Fields("txtDocName") = "Meera Nair"
        ' DiscButton answers with the saved message and resets the form to Insert with the
        ' admitting doctor, whatever doctor was entered.
        page.Post("DiscButton")
        Assert.True(Saved())
        Assert.Equal({"D01", "Ravi Kumar", "Insert"}, {page.Fields("HidDocCode"), page.Fields("txtDocName"), page.Fields("hdnpagestate")})
    End Sub
End Class
