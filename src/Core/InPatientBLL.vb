Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>The in-patient's admission: patient, bed, package and insurance scheme.</summary>
    Public Class InPatientBLL
        Private ReadOnly dal As New InPatientDAL

        Public Function GetInPatientInfo(ipNo As String) As DataTable
            Return dal.GetInPatientInfo(ipNo)
        End Function

        ''' <summary>The admission's insurance schemes (none for a patient without insurance), or the one whose code is given.</summary>
        Public Function InsuranceScheme(ipNo As String, schemeCode As String) As DataTable
            Return dal.InsuranceScheme(ipNo, schemeCode)
        End Function

    End Class

End Namespace
