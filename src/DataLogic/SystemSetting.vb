Namespace Passwordstate

    Public Class SystemSetting

        Public Shared Function QueryShowSecAdminMenus() As Boolean
            Return CBool(Common.ExecuteScalar("SELECT ShowSecAdminMenus FROM SystemSettings"))
        End Function

        Public Shared Sub UpdateShowSecAdminMenus(showSecAdminMenus As Boolean)
            Common.QueryTable("UPDATE SystemSettings SET ShowSecAdminMenus = @ShowSecAdminMenus", "@ShowSecAdminMenus", showSecAdminMenus)
        End Sub

    End Class

End Namespace
