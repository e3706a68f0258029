''' <summary>The page as its users run it, on the started site with the seeded database.</summary>
Public Class PageTests
    ''' <summary>
    ''' A new client for each test, so each opens the page in a fresh session.
    ''' </summary>
    Private ReadOnly page As New PageClient

    Public Sub New()
        TestDb.Reset()
    End Sub

    <Fact>
    Public Sub PageOpensWithThePatientTheDefaultDoctorAndTheVisitList()
        ' A D02 visit is saved before opening, so the list shows a row.
        Assert.Equal("True", New InPatientVisitBLL().insertIPVisit(Visit("IP0001", "D02", "V02", 350), "H01", ""))
        page.Open("IpNo=IP0001&Pt_No=P1001&DoCode=D01&Mod=IP&DFLTADMDOC=Y")
        Assert.StartsWith("Arun Menon", page.Text("divLbl_PatientName"))
        Assert.Equal({"IP0001", "201-A", "Sunrise Gold Plan"}, {page.Text("divLbl_IpNo"), page.Text("divLbl_BedNo"), page.Text("divLbl_InsuranceName")})
        ' DoCode D01 in the query fills the doctor fields with the admitting doctor.
        Assert.Equal({"Ravi Kumar", "D01"}, {page.Fields("txtDocName"), page.Fields("HidDocCode")})
        Assert.Contains("Dr.Meera Nair", page.Html)
        Assert.Contains("Review Visit", page.Html)
    End Sub
End Class
