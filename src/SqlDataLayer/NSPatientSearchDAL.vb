Namespace Cylaza.Mediware.CAS.SqlDataLayer

    ''' <summary>A patient's insurance credit and discount limit.</summary>
    Public Class NSPatientSearchDAL

        ''' <summary>The insurance credit limit of the admission with that insurance company, and the credit given: what its visits took.</summary>
        Public Function GetPatientCreditLimt(ipNo As String, customerCode As String) As DataTable
            Return SqlHelper.GetDataTable("SELECT i.INN_SLNO, i.INN_CREDITLIMIT AS CREDIT_LIMIT, (SELECT COALESCE(sum(" & ServiceEntryDAL.VisitCredit & "), 0) FROM PATVISIT v " &
                "WHERE v.IPC_IPNO = i.IPC_IPNO) AS CREDIT_GIVEN FROM IPINSURANCE i WHERE i.IPC_IPNO = @p0 AND (@p1 = '' OR i.CUC_CODE = @p1)",
                ipNo, If(customerCode, ""))
        End Function

        Public Function GetDiscountLimit(patientNo As String) As DataTable
            Return SqlHelper.GetDataTable("SELECT DLN_LIMIT, DLN_AVAILED, DLN_LIMIT - DLN_AVAILED AS BALANCE, DLD_VALIDUPTO, DLD_VALIDUPTO < current_date AS EXPIRED FROM DISCLIMIT WHERE DLC_PTNO = @p0", patientNo)
        End Function

        ''' <summary>Checks a discount against the patient's discount limit, the previous discount of the same visit given back:
        ''' "-1" when nothing is left, "-2" when the limit's date has passed, else the discount allowed (the new one, or what is left).</summary>
        Public Function PatientWiseDiscCheck(patientNo As String, previousDiscount As Double, newDiscount As Double) As String
            Dim dt As DataTable = GetDiscountLimit(patientNo)
            If dt.Rows.Count = 0 Then Return CStr(newDiscount)
            If dt.Rows(0).Item("EXPIRED") Then Return "-2"
            Dim available As Double = dt.Rows(0).Item("BALANCE") + previousDiscount
            If available <= 0 Then Return "-1"
            Return CStr(Math.Min(newDiscount, available))
        End Function

    End Class

End Namespace
