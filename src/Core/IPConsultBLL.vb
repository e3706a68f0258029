Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core

    Public Class IPConsultBLL

        ''' <summary>The admission's details, IPD_VERIFIEDUPTO (the date the bill is verified up to) among them.</summary>
        Public Function Get_IPAdmissDetails(ipNo As String) As DataTable
            Return New InPatientDAL().GetAdmissionDetails(ipNo)
        End Function

    End Class

End Namespace
