Imports System.Web.Script.Serialization

''' <summary>The page's four page methods over HTTP, called with the arguments the view's script sends.</summary>
Public Class PageMethodTests
    ''' <summary>
    ''' One client for each test keeps one cookie container, so all its calls share one session.
    ''' </summary>
    Private ReadOnly page As New PageClient
    Private ReadOnly json As New JavaScriptSerializer

    ''' <summary>
    ''' Each test starts from the reset, seeded database.
    ''' </summary>
    Public Sub New()
        TestDb.Reset()
    End Sub

    ''' <summary>
    ''' Sends the arguments as a JSON body and unwraps "d", the property that page-method answers
    ''' come wrapped in.
    ''' </summary>
    Private Function CallMethod(name As String, args As Object) As Object
        Return json.Deserialize(Of Dictionary(Of String, Object))(page.CallMethod(name, json.Serialize(args)))("d")
    End Function

    ''' <summary>
    ''' Passes the in-patient number both as InPatientCode and as ipNo, with quantity 1 and old
    ''' quantity 0 as for a new entry.
    ''' </summary>
    Private Function Fee(ipNo As String, doctor As String, visitCode As String, pkCode As String) As String
        Return CallMethod("DocVisitFee", New With {.InPatientCode = ipNo, .sDocCode = doctor, .VsCode = visitCode, .pkCode = pkCode, .ipNo = ipNo, .Qty = "1", .OldQty = "0", .hocode = "H01"})
    End Function

    <Fact>
    Public Sub DocVisitFeeGivesTheChargeOrThePackagesRate()
        ' The answer is XML text, so the test looks for whole elements: D02's 600 with 10%
        ' discount, no package and tax T05 at 5%.
        Dim xml = Fee("IP0002", "D02", "V01", "")
        For Each part In {"<VisitCharge>600.000</VisitCharge>", "<DiscountPersent>10.000</DiscountPersent>", "<DiscountAmount>60.00</DiscountAmount>", "<DaCode>A01</DaCode>",
                          "<pkApplicable>N</pkApplicable>", "<TX_CODE>T05</TX_CODE>", "<TXN_SALPER>5.000</TXN_SALPER>", "<SchemeVisitFee>N</SchemeVisitFee>"}
            Assert.Contains(part, xml)
        Next
        ' V02 is a PK01 item for IP0001, so the package rate of 200 with 3 left is given and no
        ' discount.
        xml = Fee("IP0001", "D01", "V02", "PK01")
        For Each part In {"<pkApplicable>Y</pkApplicable>", "<pkCode>PK01</pkCode>", "<balanceQty>3</balanceQty>", "<VisitCharge>200.000</VisitCharge>", "<DiscountAmount>0</DiscountAmount>"}
            Assert.Contains(part, xml)
        Next
    End Sub

    <Fact>
    Public Sub CheckconsultfeeExistFindsTheSameDaysVisitAndEarlierConsultations()
        Dim visits As New InPatientVisitBLL
        ' IP0001 gets a D01 consultation two days back and a D03 V02 visit today, which the calls
        ' below find or miss.
        visits.insertIPVisit(Visit("IP0001", "D01", "V01", 500, daysAgo:=2), "H01", "")
        visits.insertIPVisit(Visit("IP0001", "D03", "V02", 250), "H01", "")
        Dim ask = Function(doctor As String, visitCode As String, consult As String, duplicate As String)
                      Return CallMethod("CheckconsultfeeExist", New With {.paramData = New With {.ptno = "P1001", .doCode = doctor, .visitTypeCode = visitCode, .VisitConsult = consult,
                          .InPatientNo = "IP0001", .Checkduplicate = duplicate, .visitdate = Date.Now.ToString("dd/MM/yyyy hh:mm:ss tt", Globalization.CultureInfo.InvariantCulture)}})
                  End Function
        ' With Checkduplicate "Y", today's D03 V02 visit is found; with "N" and a non-consult
        ' visit nothing is checked, so "0".
        Assert.Equal("1", ask("D03", "V02", "N", "Y"))
        Assert.Equal("0", ask("D03", "V02", "N", "N"))
        ' A consultation finds D01's earlier consultation even without the duplicate check; D02 is
        ' answered "1" too, while D03 gets "0".
        Assert.Equal("1", ask("D01", "V01", "Y", "N"))
        Assert.Equal("1", ask("D02", "V01", "Y", "Y"))
        Assert.Equal("0", ask("D03", "V01", "Y", "Y"))
    End Sub

    ''' <summary>
    ''' Builds the field set the view's script sends for uninsured IP0002; "state" and
    ''' "VisitEntryStatus" carry the same value, the percent is 10 whenever a discount is given, and
    ''' dates use the invariant "dd/MM/yyyy hh:mm:ss tt".
    ''' </summary>
    Private Function SaveArgs(state As String, amount As String, discount As String, Optional slNo As String = "", Optional previousDiscount As String = "") As Object
        Return New With {.paramData = New Dictionary(Of String, String) From {
            {"state", state}, {"VisitEntryStatus", state}, {"VisitSlno", slNo}, {"Ins", "false"}, {"InsSlNo", ""}, {"InsName", ""}, {"InPatientNo", "IP0002"}, {"PatientCode", "P1002"},
            {"CreditLmtPatientCode", "P1002"}, {"PrevDiscAmount", previousDiscount}, {"UserCode", "U01"}, {"MultiHospitalCode", "H01"}, {"OutletCode", "OT01"}, {"BedCode", "B201B"},
            {"VisitCode", "V02"}, {"DoctorCode", "D03"}, {"VisitConsult", "N"}, {"VisitRate", amount}, {"VSN_HOSRATE", amount}, {"VSC_PKCODE", ""}, {"PACKAGERATE", ""}, {"RpcSchem", "N"},
            {"discount", If(discount = "0", "0", "10")}, {"DiscountPerecnt", If(discount = "0", "0", "10")}, {"DiscountAmount", discount}, {"DiscAuth", ""}, {"CategCode", ""},
            {"cop", "0"}, {"CoPayPersent", "0"}, {"CoPayAmount", "0"}, {"VisitDate", Date.Now.ToString("dd/MM/yyyy hh:mm:ss tt", Globalization.CultureInfo.InvariantCulture)},
            {"Admitdate", Date.Now.AddDays(-2).ToString("dd/MM/yyyy hh:mm:ss tt", Globalization.CultureInfo.InvariantCulture)},
            {"TaxCode", ""}, {"TaxPer", "0"}, {"TotTax", "0"}, {"TotTaxCh", "0"}, {"TotTaxCr", "0"}, {"TaxOnNet", "N"}, {"TaxMode", "Y"}}}
    End Function

    <Fact>
    Public Sub SaveInsertsAndEditsAVisitUnderTheSessionsUserAndRefusesADiscountOverTheLimit()
        Dim first = SaveArgs("Insert", "300", "30")
        ' The posted user and outlet are changed, yet the row is saved with U01 and OT01, the
        ' session's values.
        first.paramData("UserCode") = "U02" : first.paramData("OutletCode") = "OT02"
        Assert.Equal("Data saved Successfully", CallMethod("Save", first))
        Assert.Equal("U01 OT01", SqlHelper.ExecuteScalar("SELECT USC_CODE || ' ' || OTC_CODE FROM PATVISIT"))
        Dim row = New InPatientVisitBLL().GetPatientVisitList("IP0002").Rows(0)
        ' The net of 270 is 300 less the 30 discount.
        Assert.Equal({"Review Visit", "270.000"}, {row("VisitDesc"), row("NETAMOUNT").ToString})
        ' The edit passes its previous discount of 30, so the net is 400 - 40 = 360 and the limit
        ' is charged only 40: 1000 - 40 = 960.
        Assert.Equal("Data saved Successfully", CallMethod("Save", SaveArgs("Edit", "400", "40", row("VisitSlNo").ToString, "30")))
        Assert.Equal("360.000", New InPatientVisitBLL().GetPatientVisitList("IP0002").Rows(0).Item("NETAMOUNT").ToString)
        Assert.Equal("Discount Limit Balance: 960.00", New NSPatientSearchBLL().GetAvailableDIscountBalance("P1002"))
        ' A 1500 discount exceeds the 960 left and is refused, the message naming the maximum.
        Assert.Equal("Given Discount is not within the Limit, Maximum Discount Limit is:960", CallMethod("Save", SaveArgs("Insert", "2000", "1500")))
        Dim early = SaveArgs("Insert", "300", "0")
        ' A visit date before the admission, set two days back, is refused, so the list still
        ' holds only the first visit.
        early.paramData("VisitDate") = "01/01/2020 10:00:00 AM"
        Assert.Equal("Visit date should be greater than admission date", CallMethod("Save", early))
        Assert.Equal(1, New InPatientVisitBLL().GetPatientVisitList("IP0002").Rows.Count)
    End Sub

    <Fact>
    Public Sub GetItemPackageAnswersForThePackagesItem()
        Dim answer As Dictionary(Of String, Object) = CallMethod("GetItemPackage", New With {.paramData = New With {.pkCode = "PK01", .ipNo = "IP0001", .vscode = "V02", .Qty = "1", .OldQty = "0"}})
        ' V02 is in PK01, so the package, its 3 left and its rate come back; V01 is not, so "N",
        ' zeros and no package code.
        Assert.Equal({"Y", "3", "200.000", "PK01"}, {answer("pkapplicable"), answer("balanceQty"), answer("rate"), answer("pk")})
        answer = CallMethod("GetItemPackage", New With {.paramData = New With {.pkCode = "PK01", .ipNo = "IP0001", .vscode = "V01", .Qty = "1", .OldQty = "0"}})
        Assert.Equal({"N", "0", "0", ""}, {answer("pkapplicable"), answer("balanceQty"), answer("rate"), answer("pk")})
    End Sub
End Class
