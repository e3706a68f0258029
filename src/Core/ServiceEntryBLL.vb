Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core

    ''' <summary>Package items and the insurance credit limit of an in-patient's services.</summary>
    Public Class ServiceEntryBLL

        ''' <summary>Whether the package covers qty more of the item: "Y-balance-rate" when it does, "N-balance-rate" when its balance
        ''' is short, "0-0-0" when the item is not in the package. The balance counts oldQty, what the entry being edited took, back in.</summary>
        Public Function GetPackageItemAvail(itemType As String, pkCode As String, ipNo As String, itemCode As String, qty As String, oldQty As String) As String
            Dim dt As DataTable = New ServiceEntryDAL().GetPackageItem(itemType, pkCode, ipNo, itemCode)
            If dt.Rows.Count = 0 Then Return "0-0-0"
            Dim balance As Double = Math.Max(0, dt.Rows(0).Item("PIN_QTY") - dt.Rows(0).Item("USED") + Val(oldQty))
            Return If(balance >= Val(qty), "Y", "N") & "-" & balance & "-" & dt.Rows(0).Item("PIN_RATE")
        End Function

        ''' <summary>Checks an amount against the in-patient's insurance credit limit ("I"), previousAmount (what the entry being edited took)
        ''' given back. Returns "flag,limit,credit used,message": flag Y (blocked) or Q (ask) past the limit, as the hospital sets, else N;
        ''' "" when the patient has no insurance.</summary>
        Public Function CreditLimit(patientType As String, ipNo As String, insSlNo As String, hoCode As String, amount As Double, previousAmount As Double) As String
            If patientType <> "I" OrElse insSlNo = "" Then Return ""
            Dim rows() As DataRow = New NSPatientSearchDAL().GetPatientCreditLimt(ipNo, "").Select("INN_SLNO = " & CInt(insSlNo))
            If rows.Length = 0 Then Return ""
            Dim limit As Double = rows(0).Item("CREDIT_LIMIT")
            Dim used As Double = rows(0).Item("CREDIT_GIVEN") - previousAmount + amount
            Dim figures As String = limit.ToString("0.00") & "," & used.ToString("0.00") & ","
            If limit > 0 AndAlso used > limit Then
                Dim hospital As DataTable = New MasterDAL().GetHospital(hoCode)
                Dim block As Boolean = hospital.Rows.Count > 0 AndAlso hospital.Rows(0).Item("MHC_CRLIMITBLOCK") = "Y"
                Return If(block, "Y,", "Q,") & figures & "Insurance credit limit " & limit.ToString("0.00") & " exceeded: credit would be " & used.ToString("0.00") &
                    If(block, "", ". Do you want to continue?")
            End If
            Return "N," & figures & "Insurance credit limit " & limit.ToString("0.00") & " used " & used.ToString("0.00")
        End Function

        ''' <summary>What an entry took before this edit: for a patient visit ("PATVIS"), its amount after discount when charged to the scheme.</summary>
        Public Function GetPreviousValue(entryType As String, slNo As String) As Double
            If entryType <> "PATVIS" Then Return 0
            Return New ServiceEntryDAL().GetVisitCredit(slNo)
        End Function

    End Class

End Namespace
