Imports Cylaza.Mediware.CAS.SqlDataLayer

Namespace Cylaza.Mediware.CAS.Core

    Public Class MenuBLL

        ''' <summary>The user's menu entries (CMENU_UNIQUEID) of a module and type in the hospital; type S holds the specific rights.</summary>
        Public Function GetUserMenuData(hoCode As String, userCode As String, userName As String, moduleCode As String, menuType As String, parentMenu As String) As DataTable
            Return New MasterDAL().GetUserMenuData(hoCode, userCode, moduleCode, menuType)
        End Function

    End Class

End Namespace
