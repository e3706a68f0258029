Imports Cylaza.Mediware.CAS.Domain

Namespace Cylaza.Mediware.CAS.SqlDataLayer

    ''' <summary>The PATVISIT rows of the doctors' daily visits and the look-ups their entry needs.</summary>
    Public Class InPatientVisitDAL

        ''' <summary>Inserts the visit; a non-empty crLimitPatientNo books its discount against that patient's discount limit.</summary>
        Public Function InsertVisit(dto As InPatientVisitDto, hoCode As String, crLimitPatientNo As String) As Boolean
            ' Using disposes the transaction if Commit is not reached, which rolls it back, so the
            ' insert and the discount booking are kept or lost together.
            Using con = SqlHelper.Open(), tran = con.BeginTransaction()
                ' NULLIF stores empty codes as NULL, and the package rate is cast to numeric only
                ' after that, so "" gives NULL instead of an error. The array order must match @p0
                ' to @p31, and Flag reduces each Y/N field to "Y" or "N".
                Dim n = SqlHelper.Command(con, "INSERT INTO PATVISIT (IPC_IPNO, PTC_PTNO, MHC_CODE, OTC_CODE, USC_CODE, BDC_CODE, VSC_CODE, DOC_CODE, PVD_VISITDATE, PVC_CONSULT, PVN_RATE, PVN_HOSRATE, PVC_PACKAGE, PVC_PKCODE, PVN_PKRATE, PVC_INSURED, INN_SLNO, PVC_SCHEME, PVN_DISCPER, PVN_DISCAMT, DAC_CODE, DCC_CODE, PVN_COPAYPER, PVN_COPAYAMT, PVC_TAXCODE, PVN_TAXPER, PVN_TAXAMT, PVN_TAXCH, PVN_TAXCR, PVC_TAXONNET, PVC_GSTMODE, PVC_DISCLIMITPTNO) " &
                    "VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, NULLIF(@p13, ''), CAST(NULLIF(@p14, '') AS numeric), @p15, NULLIF(@p16, ''), @p17, @p18, @p19, NULLIF(@p20, ''), NULLIF(@p21, ''), @p22, @p23, NULLIF(@p24, ''), @p25, @p26, @p27, @p28, @p29, @p30, NULLIF(@p31, ''))",
                    {dto.InPatientNo, dto.PatientCode, hoCode, dto.OutletCode, dto.UserCode, dto.BedCode, dto.VisitCode, dto.DoctorCode, dto.VisitDate, Flag(dto.VisitConsult), dto.VisitRate, dto.VSN_HOSRATE,
                     Flag(dto.SVC_PACKAGE), dto.VSC_PKCODE, dto.PACKAGERATE, If(dto.InsurStatus, "Y", "N"), dto.InsurSlNo, Flag(dto.RpcSchem), dto.DiscountPerecnt, dto.DiscountAmount, dto.Da_Code, dto.DC_Code,
                     dto.CoPayPersent, dto.CoPayAmount, dto.TaxCode, dto.TaxPer, dto.TotTax, dto.TotTaxCh, dto.TotTaxCr, Flag(dto.TaxOnNet), Flag(dto.GSTMode), crLimitPatientNo}, tran).ExecuteNonQuery()
                ' Runs in the same transaction; with crLimitPatientNo empty nothing is booked,
                ' otherwise a discount of 150 adds 150 to that patient's DLN_AVAILED.
                BookDiscount(con, tran, crLimitPatientNo, dto.DiscountAmount)
                tran.Commit()
                ' True only when exactly one row was inserted.
                Return n = 1
            End Using
        End Function

        ''' <summary>Updates a visit that is not cancelled; the discount booked before is returned to its limit and the new one booked against crLimitPatientNo.</summary>
        Public Function UpdateVisit(dto As InPatientVisitDto, crLimitPatientNo As String) As Boolean
            Using con = SqlHelper.Open(), tran = con.BeginTransaction()
                ' Must come before the UPDATE, because it reads the stored PVN_DISCAMT and
                ' PVC_DISCLIMITPTNO that the update overwrites. For example, 100 booked before and
                ' 80 now on the same limit gives DLN_AVAILED -100 then +80, a net -20.
                ReleaseDiscount(con, tran, dto.VisitSlno)
                ' PVC_CANCEL IS NULL leaves cancelled visits untouched; the admission, patient,
                ' hospital, outlet and bed columns stay as inserted.
                Dim n = SqlHelper.Command(con, "UPDATE PATVISIT SET VSC_CODE = @p1, DOC_CODE = @p2, PVD_VISITDATE = @p3, PVC_CONSULT = @p4, PVN_RATE = @p5, PVN_HOSRATE = @p6, PVC_PACKAGE = @p7, PVC_PKCODE = NULLIF(@p8, ''), PVN_PKRATE = CAST(NULLIF(@p9, '') AS numeric), " &
                    "PVC_INSURED = @p10, INN_SLNO = NULLIF(@p11, ''), PVC_SCHEME = @p12, PVN_DISCPER = @p13, PVN_DISCAMT = @p14, DAC_CODE = NULLIF(@p15, ''), DCC_CODE = NULLIF(@p16, ''), PVN_COPAYPER = @p17, PVN_COPAYAMT = @p18, PVC_TAXCODE = NULLIF(@p19, ''), PVN_TAXPER = @p20, " &
                    "PVN_TAXAMT = @p21, PVN_TAXCH = @p22, PVN_TAXCR = @p23, PVC_TAXONNET = @p24, PVC_GSTMODE = @p25, PVC_DISCLIMITPTNO = NULLIF(@p26, ''), USC_CODE = @p27 WHERE PVN_SLNO = CAST(@p0 AS integer) AND PVC_CANCEL IS NULL",
                    {dto.VisitSlno, dto.VisitCode, dto.DoctorCode, dto.VisitDate, Flag(dto.VisitConsult), dto.VisitRate, dto.VSN_HOSRATE, Flag(dto.SVC_PACKAGE), dto.VSC_PKCODE, dto.PACKAGERATE, If(dto.InsurStatus, "Y", "N"), dto.InsurSlNo,
                     Flag(dto.RpcSchem), dto.DiscountPerecnt, dto.DiscountAmount, dto.Da_Code, dto.DC_Code, dto.CoPayPersent, dto.CoPayAmount, dto.TaxCode, dto.TaxPer, dto.TotTax, dto.TotTaxCh, dto.TotTaxCr,
                     Flag(dto.TaxOnNet), Flag(dto.GSTMode), crLimitPatientNo, dto.UserCode}, tran).ExecuteNonQuery()
                ' Leaving the Using block without Commit rolls back the release done above, so a
                ' missing or cancelled visit leaves the limit as it was.
                If n <> 1 Then Return False
                ' The new discount goes to the limit passed now, which need not be the one
                ' released.
                BookDiscount(con, tran, crLimitPatientNo, dto.DiscountAmount)
                tran.Commit()
                Return True
            End Using
        End Function

        ''' <summary>Marks a visit cancelled; with crLimitPatientNo its discount goes back to that patient's limit.
        ''' The page hands the doctor fee and remark escaped for a SQL literal: bound as parameters, they are stored as typed.</summary>
        Public Sub CancelVisit(outlet As String, visitSlNo As String, patientNo As String, drFee As String, remark As String, crLimitPatientNo As String)
            Using con = SqlHelper.Open(), tran = con.BeginTransaction()
                ' The release finds the limit through the visit's stored PVC_DISCLIMITPTNO, not
                ' this argument, and must run before the cancel because it only matches visits not
                ' yet cancelled.
                If crLimitPatientNo <> "" Then ReleaseDiscount(con, tran, visitSlNo)
                ' Doubled quotes are turned back into single ones before binding, so a remark that
                ' arrives as Dr''s visit is stored as Dr's visit. The visit must also belong to
                ' patientNo to be cancelled.
                SqlHelper.Command(con, "UPDATE PATVISIT SET PVC_CANCEL = 'C', PVD_CANCELDATE = localtimestamp, PVC_CANCELOUTLET = @p1, PVC_CANCELFEE = @p3, PVC_CANCELREMARK = @p4 " &
                    "WHERE PVN_SLNO = CAST(@p0 AS integer) AND PTC_PTNO = @p2 AND PVC_CANCEL IS NULL", {visitSlNo, outlet, patientNo, drFee.Replace("''", "'"), remark.Replace("''", "'")}, tran).ExecuteNonQuery()
                tran.Commit()
            End Using
        End Sub

        Private Shared Sub BookDiscount(con As Npgsql.NpgsqlConnection, tran As Npgsql.NpgsqlTransaction, patientNo As String, amount As Double)
            ' Adds amount to DLN_AVAILED of each DISCLIMIT row with that patient number; when no
            ' row matches, nothing changes and no error is raised.
            If patientNo <> "" Then SqlHelper.Command(con, "UPDATE DISCLIMIT SET DLN_AVAILED = DLN_AVAILED + @p1 WHERE DLC_PTNO = @p0", {patientNo, amount}, tran).ExecuteNonQuery()
        End Sub

        Private Shared Sub ReleaseDiscount(con As Npgsql.NpgsqlConnection, tran As Npgsql.NpgsqlTransaction, visitSlNo As String)
            ' Subtracts the visit's stored discount from the limit named in PVC_DISCLIMITPTNO; a
            ' visit without one, or already cancelled, matches nothing.
            SqlHelper.Command(con, "UPDATE DISCLIMIT l SET DLN_AVAILED = l.DLN_AVAILED - v.PVN_DISCAMT FROM PATVISIT v " &
                "WHERE v.PVN_SLNO = CAST(@p0 AS integer) AND v.PVC_CANCEL IS NULL AND l.DLC_PTNO = v.PVC_DISCLIMITPTNO", {visitSlNo}, tran).ExecuteNonQuery()
        End Sub

        Private Shared Function Flag(value As String) As String
            ' Only an exact "Y" stays "Y"; "y", "" and Nothing all become "N".
            Return If(value = "Y", "Y", "N")
        End Function

        Public Function GetVisit(visitSlNo As String) As DataTable
            ' The inner joins drop a visit whose visit type or doctor row is missing, and
            ' getVisitDetails then returns its dto unchanged. The LEFT JOINs give NULL
            ' descriptions for blank codes.
            Return SqlHelper.GetDataTable("SELECT v.*, t.VSC_DESC, d.DOC_NAME, a.DAC_DESC, c.DCC_DESC, x.TXC_DESC FROM PATVISIT v JOIN VISITTYPE t ON t.VSC_CODE = v.VSC_CODE JOIN DOCTOR d ON d.DOC_CODE = v.DOC_CODE " &
                "LEFT JOIN DISCAUTHORITY a ON a.DAC_CODE = v.DAC_CODE LEFT JOIN DISCCATEGORY c ON c.DCC_CODE = v.DCC_CODE LEFT JOIN TAX x ON x.TXC_CODE = v.PVC_TAXCODE WHERE v.PVN_SLNO = CAST(@p0 AS integer)", visitSlNo)
        End Function

        Public Function GetPatientVisitList(ipNo As String) As DataTable
            ' NETAMOUNT is rate minus discount plus tax, e.g. 500 - 50 + 45 = 495. Cancelled
            ' visits are listed too, marked by VisitCancel, with the newest date first and the
            ' higher serial first within a date.
            Return SqlHelper.GetDataTable("SELECT v.PVN_SLNO AS VisitSlNo, d.DOC_NAME AS DocName, v.PVN_DISCAMT AS DiscountAmt, v.PVC_PACKAGE AS SVC_PACKAGE, v.PVC_PKCODE AS VSC_PKCODE, t.VSC_DESC AS VisitDesc, " &
                "v.PVD_VISITDATE AS VisitDate, v.PVN_RATE - v.PVN_DISCAMT + v.PVN_TAXAMT AS NETAMOUNT, v.PVN_TAXAMT AS taxamount, v.PVC_SCHEME AS RpcScheme, v.PVC_CANCEL AS VisitCancel, u.USC_NAME AS UserName " &
                "FROM PATVISIT v JOIN DOCTOR d ON d.DOC_CODE = v.DOC_CODE JOIN VISITTYPE t ON t.VSC_CODE = v.VSC_CODE LEFT JOIN USERS u ON u.USC_CODE = v.USC_CODE " &
                "WHERE v.IPC_IPNO = @p0 ORDER BY v.PVD_VISITDATE DESC, v.PVN_SLNO DESC", ipNo)
        End Function

        ''' <summary>Visits not cancelled of this admission, doctor and visit type on the given day.</summary>
        Public Function CheckDuplicateEntry(ipNo As String, doctor As String, visitCode As String, day As Date) As DataTable
            ' Both sides are cast to date so the time of day is ignored: a visit at 18:30 matches
            ' a day passed as midnight.
            Return SqlHelper.GetDataTable("SELECT PVN_SLNO FROM PATVISIT WHERE IPC_IPNO = @p0 AND DOC_CODE = @p1 AND VSC_CODE = @p2 AND PVC_CANCEL IS NULL AND CAST(PVD_VISITDATE AS date) = CAST(@p3 AS date)",
                ipNo, doctor, visitCode, day)
        End Function

        ''' <summary>Consultations not cancelled in this admission by another doctor of the doctor's group.</summary>
        Public Function GroupConsultCount(ipNo As String, doctor As String) As Long
            ' d is the given doctor and o the doctor of each visit. Pairing them on DOC_GROUP
            ' counts consultations by other members of the group, and a NULL group matches nobody
            ' since NULL = NULL is not true.
            Return SqlHelper.ExecuteScalar("SELECT count(*) FROM PATVISIT v JOIN DOCTOR o ON o.DOC_CODE = v.DOC_CODE JOIN DOCTOR d ON d.DOC_GROUP = o.DOC_GROUP " &
                "WHERE v.IPC_IPNO = @p0 AND d.DOC_CODE = @p1 AND v.DOC_CODE <> @p1 AND v.PVC_CONSULT = 'Y' AND v.PVC_CANCEL IS NULL", ipNo, doctor)
        End Function

        ''' <summary>Consultation fees not cancelled that the patient was charged by the doctor.</summary>
        Public Function CheckActFeeData(patientNo As String, doctor As String) As DataTable
            ' Filters on PTC_PTNO, not the admission, so fees from all the patient's admissions
            ' are returned.
            Return SqlHelper.GetDataTable("SELECT PVN_SLNO, IPC_IPNO, PVD_VISITDATE, PVN_RATE FROM PATVISIT WHERE PTC_PTNO = @p0 AND DOC_CODE = @p1 AND PVC_CONSULT = 'Y' AND PVC_CANCEL IS NULL", patientNo, doctor)
        End Function

        Public Function GetTaxDetailsForDoctor(doctor As String, visitCode As String) As DataTable
            ' Returns a row only when the doctor has a rate for the visit type and that type's tax
            ' code exists in TAX.
            Return SqlHelper.GetDataTable("SELECT t.VSC_TAXCODE, x.TXC_DESC, x.TXN_SALPER, t.VSN_TAXSPLITPER FROM DOCVISITRATE r JOIN VISITTYPE t ON t.VSC_CODE = r.VSC_CODE JOIN TAX x ON x.TXC_CODE = t.VSC_TAXCODE " &
                "WHERE r.DOC_CODE = @p0 AND r.VSC_CODE = @p1", doctor, visitCode)
        End Function

        ''' <summary>The doctor's charge for the visit type (the scheme's own fee where the patient's scheme has one), its default
        ''' discount and the patient's co-pay, as text rounded to the decimals of the installation.</summary>
        Public Function DocVisitCharge(doctor As String, ipNo As String, visitCode As String) As DataTable
            ' rate is the scheme's SVN_RATE when the patient's scheme has one for the visit type,
            ' else the doctor's DVN_RATE. Take rate 1000, DVN_DISCPER 10, co-pay 20 and
            ' HON_DECIMAL 2: DiscountAmount is 100.00, and CoPayAmount is 200.00 when
            ' INC_COPERBASEDON is G or D, else 900 × 20 / 100 = 180.00. Without insurance, co-pay
            ' is 0 and SchemeVisitFee is N. Each insurance row and each HOSOPTIONS row multiplies
            ' the rows returned.
            Return SqlHelper.GetDataTable("SELECT CAST(q.rate AS text) AS VisitCharge, CAST(q.DVN_DISCPER AS text) AS DiscountPersent, CAST(round(q.rate * q.DVN_DISCPER / 100, q.HON_DECIMAL) AS text) AS DiscountAmount, " &
                "CAST(q.copay AS text) AS CoPayPersent, CAST(round(CASE WHEN q.INC_COPERBASEDON IN ('G', 'D') THEN q.rate ELSE q.rate * (100 - q.DVN_DISCPER) / 100 END * q.copay / 100, q.HON_DECIMAL) AS text) AS CoPayAmount, " &
                "q.DAC_CODE AS DaCode, q.DAC_DESC AS DisAuthorty, q.DCC_CODE AS DcCode, q.DCC_DESC AS DisCategory, q.SchemeVisitFee FROM (" &
                "SELECT COALESCE(s.SVN_RATE, r.DVN_RATE) AS rate, r.DVN_DISCPER, COALESCE(i.INN_COPAYPER, 0) AS copay, i.INC_COPERBASEDON, o.HON_DECIMAL, r.DAC_CODE, a.DAC_DESC, r.DCC_CODE, c.DCC_DESC, " &
                "CASE WHEN s.SVN_RATE IS NULL THEN 'N' ELSE 'Y' END AS SchemeVisitFee FROM DOCVISITRATE r CROSS JOIN HOSOPTIONS o LEFT JOIN IPINSURANCE i ON i.IPC_IPNO = @p1 " &
                "LEFT JOIN SCHEMEVISITRATE s ON s.SCC_CODE = i.SCC_CODE AND s.VSC_CODE = r.VSC_CODE LEFT JOIN DISCAUTHORITY a ON a.DAC_CODE = r.DAC_CODE LEFT JOIN DISCCATEGORY c ON c.DCC_CODE = r.DCC_CODE " &
                "WHERE r.DOC_CODE = @p0 AND r.VSC_CODE = @p2) q", doctor, ipNo, visitCode)
        End Function

    End Class

End Namespace
