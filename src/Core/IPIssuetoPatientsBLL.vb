Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core

    Public Class IPIssuetoPatientsBLL

        ''' <summary>The admission's insurance with its co-pay rule, or Nothing when the patient has none.</summary>
        Public Function GetIsuranceDataDetails(ipNo As String) As DataTable
            Dim dt As DataTable = New InPatientDAL().GetInsuranceData(ipNo)
            Return If(dt.Rows.Count = 0, Nothing, dt)
        End Function

    End Class

End Namespace
