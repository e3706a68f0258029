Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core

    Public Class DoctorBLL

        ''' <summary>A row when the (admitting) doctor takes the visit type, else none.</summary>
        Public Function LoadDailyVisitAdmitDoc(doctor As String, visitCode As String) As DataTable
            Return New MasterDAL().GetDoctorVisitRate(doctor, visitCode)
        End Function

    End Class

End Namespace
