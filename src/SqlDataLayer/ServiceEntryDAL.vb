Namespace Cylaza.Mediware.CAS.SqlDataLayer

    ''' <summary>Package items and insurance credit of an admission.</summary>
    Public Class ServiceEntryDAL

        ''' <summary>What a visit v takes from the insurance credit: its amount after discount when charged to the scheme and not cancelled.</summary>
        Friend Const VisitCredit As String = "CASE WHEN v.PVC_SCHEME = 'Y' AND v.PVC_CANCEL IS NULL THEN v.PVN_RATE - v.PVN_DISCAMT ELSE 0 END"

        ''' <summary>The package's quantity and rate of an item, and how many of it the admission has used.</summary>
        Public Function GetPackageItem(itemType As String, pkCode As String, ipNo As String, itemCode As String) As DataTable
            Return SqlHelper.GetDataTable("SELECT PIN_QTY, PIN_RATE, (SELECT count(*) FROM PATVISIT v WHERE v.IPC_IPNO = @p2 AND v.PVC_PKCODE = @p1 AND v.VSC_CODE = @p3 AND v.PVC_CANCEL IS NULL) AS USED " &
                "FROM PACKAGEITEM WHERE PIC_TYPE = @p0 AND PKC_CODE = @p1 AND PIC_ITEMCODE = @p3", itemType, pkCode, ipNo, itemCode)
        End Function

        Public Function GetVisitCredit(visitSlNo As String) As Double
            Dim value = SqlHelper.ExecuteScalar("SELECT " & VisitCredit & " FROM PATVISIT v WHERE v.PVN_SLNO = CAST(@p0 AS integer)", visitSlNo)
            Return If(value Is Nothing, 0, CDbl(value))
        End Function

    End Class

End Namespace
