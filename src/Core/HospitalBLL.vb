Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core

    Public Class HospitalBLL

        ''' <summary>MHC_GST (tax mode) and MHC_TAXONNET of the hospital.</summary>
        Public Function GetTaxSettings(hoCode As String) As DataTable
            Return New MasterDAL().GetHospital(hoCode)
        End Function

    End Class

End Namespace
