' Stand-in for Windows (IIS) sign-in, which is not here: it gives each request the signed-in
' identity named by the appSetting "SignedInUser" in web.config, and decides nothing else. With the
' setting empty, nobody is signed in.
Imports System.Configuration
Imports System.Security.Principal

Public Class WindowsSignInModule
    Implements IHttpModule

    Public Sub Init(ByVal context As HttpApplication) Implements IHttpModule.Init
        AddHandler context.AuthenticateRequest, AddressOf AuthenticateRequest
    End Sub

    Private Sub AuthenticateRequest(ByVal sender As Object, ByVal e As EventArgs)
        Dim UserName As String = ConfigurationManager.AppSettings("SignedInUser")
        If UserName <> "" Then
            HttpContext.Current.User = New GenericPrincipal(New GenericIdentity(UserName, "Windows"), New String() {})
        End If
    End Sub

    Public Sub Dispose() Implements IHttpModule.Dispose
    End Sub

End Class
