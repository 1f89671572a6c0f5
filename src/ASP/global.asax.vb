Imports System.Configuration
Imports Passwordstate

Namespace ASP

    ' The application class that the precompiled site names for /global.asax.
    Public Class global_asax
        Inherits System.Web.HttpApplication

        Protected Sub Session_Start(sender As Object, e As EventArgs)
            Session("UserID") = User.Identity.Name
            Session("ShowSecAdminMenus") = SystemSetting.QueryShowSecAdminMenus().ToString()
            Session("PassiveNode") = CBool(If(ConfigurationManager.AppSettings("PassiveNode"), "False"))
        End Sub

    End Class

End Namespace
