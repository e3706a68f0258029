Namespace Cylaza.Mediware.CAS.SqlDataLayer

    ''' <summary>The in-patient's admission, bed, package and insurance.</summary>
    Public Class InPatientDAL

        Public Function GetInPatientInfo(ipNo As String) As DataTable
            ' PostgreSQL age() is split into whole years, months and days, so an age of 3 years 1
            ' month 23 days gives 3, 1 and 23. scCode is the lowest scheme code among the
            ' admission's insurances, NULL without any. The inner joins return no row when the
            ' bed, room, room type or nursing station row is missing.
            Return SqlHelper.GetDataTable("SELECT a.IPD_ADMITDATE AS AdmitDate, a.IPC_TAXREQ, p.PTC_CRLIMITPTNO, p.PTC_GENDER AS Gender, p.PTC_NAME AS PatientName, " &
                "CAST(date_part('year', age(current_date, p.PTD_DOB)) AS integer) AS YearAge, CAST(date_part('month', age(current_date, p.PTD_DOB)) AS integer) AS MonthAge, " &
                "CAST(date_part('day', age(current_date, p.PTD_DOB)) AS integer) AS DayAge, n.NSC_DESC AS NursingStation, t.RTC_DESC AS RoomType, r.RMC_DESC, b.BDC_NO AS BedNo, b.BDC_CODE AS BedCode, " &
                "localtimestamp AS SystemDate, (SELECT min(SCC_CODE) FROM IPINSURANCE i WHERE i.IPC_IPNO = a.IPC_IPNO) AS scCode, a.IPC_PKSTATUS AS Pkc_Status, k.PKC_DESC, a.PKC_CODE AS PK_CODE " &
                "FROM IPADMISSION a JOIN PATIENT p ON p.PTC_PTNO = a.PTC_PTNO JOIN BED b ON b.BDC_CODE = a.BDC_CODE JOIN ROOM r ON r.RMC_CODE = b.RMC_CODE JOIN ROOMTYPE t ON t.RTC_CODE = r.RTC_CODE " &
                "JOIN NURSESTATION n ON n.NSC_CODE = r.NSC_CODE LEFT JOIN PACKAGE k ON k.PKC_CODE = a.PKC_CODE WHERE a.IPC_IPNO = @p0", ipNo)
        End Function

        ''' <summary>The admission's insurance schemes, or the one whose code is given.</summary>
        Public Function InsuranceScheme(ipNo As String, schemeCode As String) As DataTable
            ' A Nothing code becomes "" so that @p1 = '' switches the scheme filter off and all
            ' schemes come back, ordered by INN_SLNO.
            Return SqlHelper.GetDataTable("SELECT s.SCC_DESC AS SchemeDesc, i.INN_SLNO AS InsurSlno, i.INN_COPAYPER AS CoPayPrsnt, i.SCC_CODE AS scCode FROM IPINSURANCE i JOIN SCHEME s ON s.SCC_CODE = i.SCC_CODE " &
                "WHERE i.IPC_IPNO = @p0 AND (@p1 = '' OR i.SCC_CODE = @p1) ORDER BY i.INN_SLNO", ipNo, If(schemeCode, ""))
        End Function

        Public Function GetInsuranceData(ipNo As String) As DataTable
            ' Columns are renamed to the names callers read; ordering by INN_SLNO puts the lowest
            ' serial first.
            Return SqlHelper.GetDataTable("SELECT INN_SLNO AS INS_SLNO, SCC_CODE AS SC_CODE, INC_COPERBASEDON AS IP_COPERBASEDON, CUC_CODE AS CU_CODE, INN_COPAYPER AS PHIP_COPAYMENTPER " &
                "FROM IPINSURANCE WHERE IPC_IPNO = @p0 ORDER BY INN_SLNO", ipNo)
        End Function

        ''' <summary>Admission details: admission, bill verification and discharge dates.</summary>
        Public Function GetAdmissionDetails(ipNo As String) As DataTable
            ' CheckDischarge treats no row, or a NULL IPD_DISCHARGEDATE, as not discharged;
            ' Get_IPAdmissDetails hands the same row on for IPD_VERIFIEDUPTO.
            Return SqlHelper.GetDataTable("SELECT IPC_IPNO, PTC_PTNO, DOC_CODE, IPD_ADMITDATE, IPD_VERIFIEDUPTO, IPD_DISCHARGEDATE FROM IPADMISSION WHERE IPC_IPNO = @p0", ipNo)
        End Function

    End Class

End Namespace
