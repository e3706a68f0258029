Imports Cylaza.Mediware.CAS.Domain
Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core

    Public Class NurseStationBLL

        ''' <summary>AuthorityMand and CategoryMand: Y when a discount needs an authority or a category.</summary>
        Public Function GetDiscDetls() As DataTable
            Return New MasterDAL().GetOptions()
        End Function

        Public Function GetNurseParam(outlet As String) As NurseStationDto
            Dim dt As DataTable = New MasterDAL().GetOutlet(outlet)
            Return New NurseStationDto With {.BlockBillAfterverify = dt.Rows.Count > 0 AndAlso dt.Rows(0).Item("OTC_BLOCKBILLVERIFY") = "Y"}
        End Function

    End Class

End Namespace
