Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core

    Public Class PharmacyStoreBLL

        ''' <summary>HON_DECIMAL: the decimals of amounts.</summary>
        Public Function GetInventorySettingsForHospital() As DataTable
            ' Reads the same options table as NurseStationBLL.GetDiscDetls; callers take the
            ' HON_DECIMAL column from it.
            Return New MasterDAL().GetOptions()
        End Function

    End Class

End Namespace
