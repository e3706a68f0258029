Namespace Cylaza.Mediware.CAS.SqlDataLayer

    ''' <summary>Package items and insurance credit of an admission.</summary>
    Public Class ServiceEntryDAL

        ''' <summary>The package's quantity and rate of an item, and how many of it the admission has used.</summary>
        Public Function GetPackageItem(itemType As String, pkCode As String, ipNo As String, itemCode As String) As DataTable
            Return SqlHelper.GetDataTable("SELECT PIN_QTY, PIN_RATE, (SELECT count(*) FROM PATVISIT v WHERE v.IPC_IPNO = @p2 AND v.PVC_PKCODE = @p1 AND v.VSC_CODE = @p3 AND v.PVC_CANCEL IS NULL) AS USED " &
                "FROM PACKAGEITEM WHERE PIC_TYPE = @p0 AND PKC_CODE = @p1 AND PIC_ITEMCODE = @p3", itemType, pkCode, ipNo, itemCode)
        End Function

        ''' <summary>What a patient's visit took from the insurance credit: its amount after discount when charged to the scheme.</summary>
        Public Function GetVisitCredit(visitSlNo As String) As Double
            Dim value = SqlHelper.ExecuteScalar("SELECT CASE WHEN PVC_SCHEME = 'Y' THEN PVN_RATE - PVN_DISCAMT ELSE 0 END FROM PATVISIT WHERE PVN_SLNO = CAST(@p0 AS integer) AND PVC_CANCEL IS NULL", visitSlNo)
            Return If(value Is Nothing, 0, CDbl(value))
        End Function

    End Class

End Namespace
