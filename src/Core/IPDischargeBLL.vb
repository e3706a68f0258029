Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core

    Public Class IPDischargeBLL

        ''' <summary>"" while the patient is not discharged, else when the discharge was.</summary>
        Public Function CheckDischarge(ipNo As String) As String
            Dim dt As DataTable = New InPatientDAL().GetAdmissionDetails(ipNo)
            If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0).Item("IPD_DISCHARGEDATE")) Then Return ""
            Return "Discharged on " & New GenFunction().GetDateString(dt.Rows(0).Item("IPD_DISCHARGEDATE"), "dd/MM/yyyy hh:mm tt")
        End Function

    End Class

End Namespace
