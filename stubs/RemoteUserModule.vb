' Stand-in for the application's web server sign-in: nginx's basic auth (stubs/htpasswd) signs the
' user in and passes REMOTE_USER, and this module makes that user the request's User.
Imports System.Security.Principal
Imports System.Web

Public Class RemoteUserModule
    Implements IHttpModule

    Public Sub Init(ByVal application As HttpApplication) Implements IHttpModule.Init
        AddHandler application.AuthenticateRequest, AddressOf Authenticate
    End Sub

    Private Sub Authenticate(ByVal sender As Object, ByVal e As EventArgs)
        Dim context As HttpContext = CType(sender, HttpApplication).Context
        context.User = New GenericPrincipal(New GenericIdentity(context.Request.ServerVariables("REMOTE_USER")), New String() {})
    End Sub

    Public Sub Dispose() Implements IHttpModule.Dispose
    End Sub
End Class
