Namespace Cylaza.Mediware.CAS.Domain

    ''' <summary>One doctor's visit to an in-patient, as the Daily Visit Entry page saves and reads it.</summary>
    Public Class InPatientVisitDto
        ''' <summary>
        ''' Held as text; the data layer casts it to integer inside SQL, so an empty or non-numeric
        ''' value makes the query fail.
        ''' </summary>
        Public Property VisitSlno As String = ""
        Public Property VisitEntryStatus As String = ""
        Public Property InPatientNo As String = ""
        Public Property PatientCode As String = ""
        Public Property OutletCode As String = ""
        Public Property UserCode As String = ""
        Public Property MultiHospitalCode As String = ""
        Public Property BedCode As String = ""
        Public Property VisitCode As String = ""
        Public Property VisitDesc As String = ""
        Public Property VisitConsult As String = ""
        Public Property VisitDate As Date
        Public Property DoctorCode As String = ""
        Public Property DoctorName As String = ""
        Public Property VisitRate As Double
        Public Property VSN_HOSRATE As Double
        ''' <summary>
        ''' Y/N flags default to "N"; on save the data layer stores "Y" only for an exact "Y",
        ''' anything else as "N".
        ''' </summary>
        Public Property SVC_PACKAGE As String = "N"
        Public Property VSC_PKCODE As String = ""
        ''' <summary>
        ''' Kept as text: empty is saved as NULL, anything else is cast to numeric in SQL, and it is
        ''' read back via ToString.
        ''' </summary>
        Public Property PACKAGERATE As String = ""
        ''' <summary>
        ''' Saved as PVC_INSURED "Y" or "N"; reading a visit back sets True only for "Y".
        ''' </summary>
        Public Property InsurStatus As Boolean
        ''' <summary>
        ''' Empty is stored as NULL in INN_SLNO; Da_Code, DC_Code, TaxCode and VSC_PKCODE follow the
        ''' same rule.
        ''' </summary>
        Public Property InsurSlNo As String = ""
        Public Property RpcSchem As String = "N"
        Public Property DiscountPerecnt As Double
        Public Property DiscountAmount As Double
        Public Property Da_Code As String = ""
        Public Property Authority As String = ""
        Public Property DC_Code As String = ""
        Public Property Category As String = ""
        Public Property CoPayPersent As Double
        Public Property CoPayAmount As Double
        Public Property TaxCode As String = ""
        Public Property TaxDesc As String = ""
        Public Property TaxPer As Double
        Public Property TotTax As Double
        Public Property TotTaxCh As Double
        Public Property TotTaxCr As Double
        Public Property TaxOnNet As String = "N"
        Public Property GSTMode As String = "N"
    End Class

End Namespace
