Namespace Cylaza.Mediware.CAS.SqlDataLayer

    ''' <summary>Settings, rights and masters of the hospital.</summary>
    Public Class MasterDAL

        Public Function GetHospital(hoCode As String) As DataTable
            Return SqlHelper.GetDataTable("SELECT MHC_CODE, MHC_NAME, MHC_GST, MHC_TAXONNET, MHC_CRLIMITBLOCK FROM HOSPITAL WHERE MHC_CODE = @p0", hoCode)
        End Function

        Public Function GetOptions() As DataTable
            Return SqlHelper.GetDataTable("SELECT HON_DECIMAL, HOC_DISCAUTHMAND AS AuthorityMand, HOC_DISCCATMAND AS CategoryMand FROM HOSOPTIONS")
        End Function

        Public Function GetOutlet(outlet As String) As DataTable
            Return SqlHelper.GetDataTable("SELECT OTC_CODE, OTC_BLOCKBILLVERIFY FROM OUTLET WHERE OTC_CODE = @p0", outlet)
        End Function

        ''' <summary>The menu entries of a module and type that the user has in the hospital.</summary>
        Public Function GetUserMenuData(hoCode As String, userCode As String, moduleCode As String, menuType As String) As DataTable
            Return SqlHelper.GetDataTable("SELECT m.CMENU_UNIQUEID, m.CMC_DESC FROM USERMENU u JOIN MENU m ON m.CMENU_UNIQUEID = u.CMENU_UNIQUEID " &
                "WHERE u.MHC_CODE = @p0 AND u.USC_CODE = @p1 AND m.CMC_MODULE = @p2 AND m.CMC_TYPE = @p3", hoCode, userCode, moduleCode, menuType)
        End Function

        Public Function GetDoctor(doctor As String) As DataTable
            Return SqlHelper.GetDataTable("SELECT DOC_CODE, DOC_NAME, DOC_GROUP FROM DOCTOR WHERE DOC_CODE = @p0", doctor)
        End Function

        ''' <summary>The doctor's rate for the visit type, when the doctor takes that visit type.</summary>
        Public Function GetDoctorVisitRate(doctor As String, visitCode As String) As DataTable
            Return SqlHelper.GetDataTable("SELECT DOC_CODE, VSC_CODE, DVN_RATE FROM DOCVISITRATE WHERE DOC_CODE = @p0 AND VSC_CODE = @p1", doctor, visitCode)
        End Function

    End Class

End Namespace
