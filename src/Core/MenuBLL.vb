Namespace Cylaza.Mediware.CAS.Core
    Public Class MenuBLL
        ''' <summary>
        ''' The menu rights of a user of a hospital in one module and menu type, a row each, with column CMENU_UNIQUEID.
        ''' </summary>
        Public Function GetUserMenuData(ByVal hoCode As String, ByVal userCode As String, ByVal userName As String,
                                        ByVal moduleCode As String, ByVal menuType As String, ByVal menuId As String) As DataTable
            Return DataAccess.GetDataTable("select cmenu_uniqueid from usermenurights where mh_code = @ho and us_code = @user " &
                                           "and mn_module = @module and mn_type = @type",
                                           "ho", hoCode, "user", userCode, "module", moduleCode, "type", menuType)
        End Function
    End Class
End Namespace
