''' <summary>The rules the page's jobs rest on, through the real classes against the seeded database.</summary>
Public Class DataLayerTests
    ''' <summary>
    ''' One business object serves all the steps of a test, so saves and checks within a test see
    ''' the same rows.
    ''' </summary>
    Private ReadOnly visits As New InPatientVisitBLL

    ''' <summary>
    ''' xUnit builds a new instance for each fact, so every fact starts from the database as
    ''' TestDb.Reset leaves it.
    ''' </summary>
    Public Sub New()
        TestDb.Reset()
    End Sub

    ''' <summary>
    ''' Saves under hospital H01 and returns the VisitSlNo of the list's first row; the callers that
    ''' use it have only that one visit on the admission.
    ''' </summary>
    Private Function Save(dto As InPatientVisitDto, Optional crLimitPatientNo As String = "") As String
        Assert.Equal("True", visits.insertIPVisit(dto, "H01", crLimitPatientNo))
        Return visits.GetPatientVisitList(dto.InPatientNo).Rows(0).Item("VisitSlNo").ToString
    End Function

    <Fact>
    Public Sub DiscountLimitCheckAllowsWithinRefusesOverAndAfterItsDate()
        Dim dal As New NSPatientSearchDAL
        ' 300 fits the seeded balance; 1200 comes back as 1000, which is Math.Min(1200, balance),
        ' so the balance is 1000.
        Assert.Equal("300", dal.PatientWiseDiscCheck("P1002", 0, 300))
        Assert.Equal("1000", dal.PatientWiseDiscCheck("P1002", 0, 1200))
        ' The 900 discount of this visit is taken from the limit, so 1000 - 900 leaves the 100
        ' asserted next.
        Save(Visit("IP0002", "D03", "V01", 1500, 900), "P1002")
        Assert.Equal("Discount Limit Balance: 100.00", New NSPatientSearchBLL().GetAvailableDIscountBalance("P1002"))
        ' The previous discount of 200 is given back first: 100 + 200 = 300 available, and 250
        ' fits, so 250 is returned unchanged.
        Assert.Equal("250", dal.PatientWiseDiscCheck("P1002", 200, 250))
        Exec("UPDATE DISCLIMIT SET DLN_AVAILED = DLN_LIMIT")
        ' With availed equal to the limit the balance is 0, and 0 + 0 is not above zero, so "-1";
        ' the expiry check runs first, which is why the next step gives "-2" even with the balance
        ' restored.
        Assert.Equal("-1", dal.PatientWiseDiscCheck("P1002", 0, 50))
        Assert.Equal("0", New NSPatientSearchBLL().GetAvailableDIscountBalance("P1002"))
        Exec("UPDATE DISCLIMIT SET DLN_AVAILED = 0, DLD_VALIDUPTO = current_date - 1")
        Assert.Equal("-2", dal.PatientWiseDiscCheck("P1002", 0, 50))
    End Sub

    <Fact>
    Public Sub CreditLimitAsksOrBlocksPastTheLimitAndCountsTheEditedVisitOnce()
        Dim service As New ServiceEntryBLL
        Dim insSlNo As String = New InPatientBLL().InsuranceScheme("IP0001", "").Rows(0).Item("InsurSlno").ToString
        Dim dto = Visit("IP0001", "D01", "V01", 1500)
        ' RpcSchem "Y" charges the visit to the scheme, so VisitCredit counts its 1500 as credit
        ' given.
        dto.RpcSchem = "Y"
        Dim slNo = Save(dto)
        ' 1500 given + 400 = 1900, within the 2000 limit, so "N"; 600 makes 2100, so "Q" with the
        ' limit, the new total and the question.
        Assert.Equal("N", service.CreditLimit("I", "IP0001", insSlNo, "H01", 400, 0).Split(","c)(0))
        Dim ask = service.CreditLimit("I", "IP0001", insSlNo, "H01", 600, 0).Split(","c)
        Assert.Equal({"Q", "2000.00", "2100.00"}, ask.Take(3).ToArray())
        Assert.Contains("Do you want to continue?", ask(3))
        ' With the hospital's block flag on, the same 2100 is refused outright with "Y" instead of
        ' asked.
        Exec("UPDATE HOSPITAL SET MHC_CRLIMITBLOCK = 'Y'")
        Assert.Equal("Y", service.CreditLimit("I", "IP0001", insSlNo, "H01", 600, 0).Split(","c)(0))
        Dim previous = service.GetPreviousValue("PATVIS", slNo)
        Assert.Equal(1500.0, previous)
        ' The visit's own 1500 is passed as previous and taken off: 1500 - 1500 + 1900 = 1900,
        ' within the limit, so the edited visit is not counted twice.
        Assert.Equal("N", service.CreditLimit("I", "IP0001", insSlNo, "H01", 1900, previous).Split(","c)(0))
        ' IP0002 has no insurance, so no check is made and the answer is empty.
        Assert.Equal("", service.CreditLimit("I", "IP0002", "", "H01", 5000, 0))
    End Sub

    <Fact>
    Public Sub PackageCoversItsItemsUntilItsQuantityIsUsed()
        Dim service As New ServiceEntryBLL
        ' The answer reads available-balance-rate: V02 is in PK01 with 3 left at 200; V01 is not
        ' in the package, so "0-0-0".
        Assert.Equal("Y-3-200.000", service.GetPackageItemAvail("R", "PK01", "IP0001", "V02", "1", "0"))
        Assert.Equal("0-0-0", service.GetPackageItemAvail("R", "PK01", "IP0001", "V01", "1", "0"))
        For i = 1 To 3
            Dim dto = Visit("IP0001", "D01", "V02", 200)
            dto.SVC_PACKAGE = "Y" : dto.VSC_PKCODE = "PK01" : dto.PACKAGERATE = "200"
            Save(dto)
        Next
        Assert.Equal("N-0-200.000", service.GetPackageItemAvail("R", "PK01", "IP0001", "V02", "1", "0"))
        ' An old quantity of 1, as when editing one of the three saved package visits, gives one
        ' back: "Y-1".
        Assert.Equal("Y-1-200.000", service.GetPackageItemAvail("R", "PK01", "IP0001", "V02", "1", "1"))
    End Sub

    <Fact>
    Public Sub DuplicateAndConsultFeeChecksFindEarlierFees()
        Save(Visit("IP0001", "D01", "V01", 500, daysAgo:=1))
        ' The dated check finds yesterday's visit; an empty date finds none until a visit is saved
        ' today.
        Assert.Equal(1, visits.CheckDuplicateEntry("IP0001", "D01", "V01", Date.Today.AddDays(-1).ToString("dd/MM/yyyy")).Rows.Count)
        Assert.Equal(0, visits.CheckDuplicateEntry("IP0001", "D01", "V01", "").Rows.Count)
        Save(Visit("IP0001", "D01", "V01", 500))
        Assert.Equal(1, visits.CheckDuplicateEntry("IP0001", "D01", "V01", "").Rows.Count)
        Assert.Equal(0, visits.CheckDuplicateEntry("IP0001", "D01", "V02", "").Rows.Count)
        ' Of the three doctors only D02 gives "Y" after D01's visits.
        Assert.Equal("Y", visits.DoctorGroupCheck("IP0001", "D02"))
        Assert.Equal("N", visits.DoctorGroupCheck("IP0001", "D01"))
        Assert.Equal("N", visits.DoctorGroupCheck("IP0001", "D03"))
        ' The two D01 visits saved above are the fees found for P1001; D03 has none.
        Assert.Equal(2, visits.CheckActFeeData("P1001", "D01").Rows.Count)
        Assert.Equal(0, visits.CheckActFeeData("P1001", "D03").Rows.Count)
    End Sub

    <Fact>
    Public Sub DocVisitChargeGivesTheDoctorsOrTheSchemesFeeWithDiscountAndCoPay()
        Dim r = visits.DocVisitCharge("D02", "IP0002", "V01").Rows(0)
        ' D02's rate of 600 with 10% discount gives 60.00; IP0002 has no scheme, so no co-pay and
        ' "N".
        Assert.Equal({"600.000", "10.000", "60.00", "0", "0.00", "A01", "Medical Superintendent", "C01", "Staff Family", "N"},
                     {r("VisitCharge"), r("DiscountPersent"), r("DiscountAmount"), r("CoPayPersent"), r("CoPayAmount"), r("DaCode"), r("DisAuthorty"), r("DcCode"), r("DisCategory"), r("SchemeVisitFee")})
        r = visits.DocVisitCharge("D01", "IP0001", "V01").Rows(0)
        Assert.Equal({"400.000", "10.000", "40.00", "Y"}, {r("VisitCharge"), r("CoPayPersent"), r("CoPayAmount"), r("SchemeVisitFee")})
        Exec("UPDATE IPINSURANCE SET INC_COPERBASEDON = 'N'")
        Exec("UPDATE DOCVISITRATE SET DVN_DISCPER = 50 WHERE DOC_CODE = 'D01'")
        ' 20.00 is 10% of 200, the 400 fee after the 50% discount.
        Assert.Equal("20.00", visits.DocVisitCharge("D01", "IP0001", "V01").Rows(0).Item("CoPayAmount"))
        Dim tax = visits.GetTaxDetailsForDoctor("D01", "V01").Rows(0)
        Assert.Equal({"T05", "GST 5%"}, {tax("VSC_TAXCODE"), tax("TXC_DESC")})
        Assert.Equal(0, visits.GetTaxDetailsForDoctor("D01", "V02").Rows.Count)
    End Sub

    <Fact>
    Public Sub VisitIsInsertedEditedAndCancelledAsTheListShows()
        Dim dto = Visit("IP0002", "D03", "V01", 450, 50)
        dto.TaxCode = "T05" : dto.TaxPer = 5 : dto.TotTax = 20
        Dim slNo = Save(dto, "P1002")
        Dim row = visits.GetPatientVisitList("IP0002").Rows(0)
        ' NETAMOUNT 420 is 450 - 50 discount + 20 tax.
        Assert.Equal({"Sanjay Rao", "Consultation", "420.000", "20.000", "Nurse Anna"}, {row("DocName"), row("VisitDesc"), row("NETAMOUNT").ToString, row("taxamount").ToString, row("UserName")})
        Assert.True(IsDBNull(row("VisitCancel")))

        Dim edit = visits.getVisitDetails(New InPatientVisitDto With {.VisitSlno = slNo, .VisitEntryStatus = "Edit"})
        Assert.Equal({"Edit", "D03", "Sanjay Rao", "V01", "T05", "GST 5%"}, {edit.VisitEntryStatus, edit.DoctorCode, edit.DoctorName, edit.VisitCode, edit.TaxCode, edit.TaxDesc})
        Assert.Equal(50.0, edit.DiscountAmount)
        edit.VisitRate = 600 : edit.DiscountAmount = 100
        Assert.Equal("True", visits.EditPatientVisit(edit, "P1002"))
        Assert.Equal(600.0, visits.getVisitDetails(New InPatientVisitDto With {.VisitSlno = slNo}).VisitRate)
        ' After the edit the net is 600 - 100 + 20 = 520, and the limit balance is 1000 - 100 =
        ' 900.
        Assert.Equal("520.000", visits.GetPatientVisitList("IP0002").Rows(0).Item("NETAMOUNT").ToString)
        Assert.Equal("Discount Limit Balance: 900.00", New NSPatientSearchBLL().GetAvailableDIscountBalance("P1002"))

        visits.CancelPatientVisit("OT01", slNo, "P1002", "(Sanjay Rao)600", "entered twice", "P1002")
        Assert.Equal("C", visits.GetPatientVisitList("IP0002").Rows(0).Item("VisitCancel"))
        ' Cancelling gives the 100 discount back to the limit; a cancelled visit can no longer be
        ' edited, so the later edit answers "False".
        Assert.Equal("Discount Limit Balance: 1000.00", New NSPatientSearchBLL().GetAvailableDIscountBalance("P1002"))
        Assert.Equal("False", visits.EditPatientVisit(edit, ""))
    End Sub
End Class
