' Stand-in for the Windows (Active Directory) sign-in service: the account name ("DOMAIN\user")
' is taken from HTTP Basic credentials as given, with no password check.
Imports System.Security.Principal
Imports System.Text

Public Class BasicSignInModule
    Implements IHttpModule

    Public Sub Init(application As HttpApplication) Implements IHttpModule.Init
        AddHandler application.AuthenticateRequest, AddressOf Authenticate
    End Sub

    Private Sub Authenticate(sender As Object, e As EventArgs)
        Dim application As HttpApplication = CType(sender, HttpApplication)
        Dim header As String = application.Request.Headers("Authorization")
        If header IsNot Nothing AndAlso header.StartsWith("Basic ") Then
            Dim credentials As String = Encoding.UTF8.GetString(Convert.FromBase64String(header.Substring(6)))
            application.Context.User = New GenericPrincipal(New GenericIdentity(credentials.Split(":"c)(0), "Basic"), New String() {})
        Else
            application.Response.StatusCode = 401
            application.Response.AddHeader("WWW-Authenticate", "Basic realm=""Security Administrators""")
            application.CompleteRequest()
        End If
    End Sub

    Public Sub Dispose() Implements IHttpModule.Dispose
    End Sub

End Class
