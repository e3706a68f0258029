Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core

    Public Class NSPatientSearchBLL
        Private ReadOnly dal As New NSPatientSearchDAL

        ''' <summary>CREDIT_LIMIT and CREDIT_GIVEN of the admission's insurance with that insurance company.</summary>
        Public Function GetPatientCreditLimt(ipNo As String, customerCode As String) As DataTable
            Return dal.GetPatientCreditLimt(ipNo, customerCode)
        End Function

        ''' <summary>The discount still available on the patient's discount limit, as text to show; "0" when there is none or its date has passed.</summary>
        Public Function GetAvailableDIscountBalance(patientNo As String) As String
            Dim dt As DataTable = dal.GetDiscountLimit(patientNo)
            If dt.Rows.Count = 0 OrElse dt.Rows(0).Item("EXPIRED") OrElse dt.Rows(0).Item("BALANCE") <= 0 Then Return "0"
            Return "Discount Limit Balance: " & CDbl(dt.Rows(0).Item("BALANCE")).ToString("0.00")
        End Function

    End Class

End Namespace
