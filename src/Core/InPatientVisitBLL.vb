Imports System.Globalization
Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>The doctors' daily visits of an in-patient: entry, edit, cancel, list and the charges and checks their entry needs.</summary>
    Public Class InPatientVisitBLL
        Private ReadOnly dal As New InPatientVisitDAL

        ''' <summary>"True" when saved, else "False". A non-empty crLimitPatientNo books the discount against that patient's discount limit.</summary>
        Public Function insertIPVisit(dto As InPatientVisitDto, hoCode As String, crLimitPatientNo As String) As String
            Return If(dal.InsertVisit(dto, hoCode, crLimitPatientNo), "True", "False")
        End Function

        ''' <summary>"True" when the visit was updated, "False" when there is no such visit or it is cancelled.</summary>
        Public Function EditPatientVisit(dto As InPatientVisitDto, crLimitPatientNo As String) As String
            Return If(dal.UpdateVisit(dto, crLimitPatientNo), "True", "False")
        End Function

        Public Sub CancelPatientVisit(outlet As String, visitSlNo As String, patientNo As String, drFee As String, remark As String, crLimitPatientNo As String)
            dal.CancelVisit(outlet, visitSlNo, patientNo, drFee, remark, crLimitPatientNo)
        End Sub

        ''' <summary>Fills the given dto with the visit whose VisitSlno it holds and returns it.</summary>
        Public Function getVisitDetails(dto As InPatientVisitDto) As InPatientVisitDto
            Dim dt As DataTable = dal.GetVisit(dto.VisitSlno)
            If dt.Rows.Count = 0 Then Return dto
            Dim r As DataRow = dt.Rows(0)
            dto.InPatientNo = r("IPC_IPNO").ToString : dto.PatientCode = r("PTC_PTNO").ToString
            dto.MultiHospitalCode = r("MHC_CODE").ToString : dto.OutletCode = r("OTC_CODE").ToString
            dto.UserCode = r("USC_CODE").ToString : dto.BedCode = r("BDC_CODE").ToString
            dto.VisitCode = r("VSC_CODE").ToString : dto.VisitDesc = r("VSC_DESC").ToString
            dto.VisitConsult = r("PVC_CONSULT").ToString : dto.VisitDate = r("PVD_VISITDATE")
            dto.DoctorCode = r("DOC_CODE").ToString : dto.DoctorName = r("DOC_NAME").ToString
            dto.VisitRate = Num(r("PVN_RATE")) : dto.VSN_HOSRATE = Num(r("PVN_HOSRATE"))
            dto.SVC_PACKAGE = r("PVC_PACKAGE").ToString : dto.VSC_PKCODE = r("PVC_PKCODE").ToString
            dto.PACKAGERATE = r("PVN_PKRATE").ToString
            dto.InsurStatus = r("PVC_INSURED").ToString = "Y" : dto.InsurSlNo = r("INN_SLNO").ToString
            dto.RpcSchem = r("PVC_SCHEME").ToString
            dto.DiscountPerecnt = Num(r("PVN_DISCPER")) : dto.DiscountAmount = Num(r("PVN_DISCAMT"))
            dto.Da_Code = r("DAC_CODE").ToString : dto.Authority = r("DAC_DESC").ToString
            dto.DC_Code = r("DCC_CODE").ToString : dto.Category = r("DCC_DESC").ToString
            dto.CoPayPersent = Num(r("PVN_COPAYPER")) : dto.CoPayAmount = Num(r("PVN_COPAYAMT"))
            dto.TaxCode = r("PVC_TAXCODE").ToString : dto.TaxDesc = r("TXC_DESC").ToString
            dto.TaxPer = Num(r("PVN_TAXPER")) : dto.TotTax = Num(r("PVN_TAXAMT"))
            dto.TotTaxCh = Num(r("PVN_TAXCH")) : dto.TotTaxCr = Num(r("PVN_TAXCR"))
            dto.TaxOnNet = r("PVC_TAXONNET").ToString : dto.GSTMode = r("PVC_GSTMODE").ToString
            Return dto
        End Function

        Private Shared Function Num(value As Object) As Double
            Return If(IsDBNull(value), 0, CDbl(value))
        End Function

        Public Function GetPatientVisitList(ipNo As String) As DataTable
            Return dal.GetPatientVisitList(ipNo)
        End Function

        ''' <summary>Visits not cancelled of the admission by the doctor for the visit type on the day given as dd/MM/yyyy, or today when it is empty.</summary>
        Public Function CheckDuplicateEntry(ipNo As String, doctor As String, visitCode As String, visitDate As String) As DataTable
            Dim day As Date = If(visitDate = "", Date.Today, Date.ParseExact(visitDate, "dd/MM/yyyy", CultureInfo.InvariantCulture))
            Return dal.CheckDuplicateEntry(ipNo, doctor, visitCode, day)
        End Function

        ''' <summary>"Y" when another doctor of the doctor's group has already charged a consultation in this admission, else "N".</summary>
        Public Function DoctorGroupCheck(ipNo As String, doctor As String) As String
            Return If(dal.GroupConsultCount(ipNo, doctor) > 0, "Y", "N")
        End Function

        Public Function CheckActFeeData(patientNo As String, doctor As String) As DataTable
            Return dal.CheckActFeeData(patientNo, doctor)
        End Function

        Public Function GetTaxDetailsForDoctor(doctor As String, visitCode As String) As DataTable
            Return dal.GetTaxDetailsForDoctor(doctor, visitCode)
        End Function

        Public Function DocVisitCharge(doctor As String, ipNo As String, visitCode As String) As DataTable
            Return dal.DocVisitCharge(doctor, ipNo, visitCode)
        End Function

    End Class

End Namespace
