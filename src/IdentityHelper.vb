Imports Microsoft.AspNet.Identity
Imports Microsoft.Owin.Security

Public Class IdentityHelper
    ''' <summary>
    ''' Drops any pending external sign-in and signs the user in with the application cookie.
    ''' </summary>
    Public Shared Sub SignIn(manager As UserManager, user As ApplicationUser, isPersistent As Boolean)
        Dim authenticationManager = HttpContext.Current.GetOwinContext().Authentication
        authenticationManager.SignOut(DefaultAuthenticationTypes.ExternalCookie)
        Dim identity = manager.CreateIdentity(user, DefaultAuthenticationTypes.ApplicationCookie)
        authenticationManager.SignIn(New AuthenticationProperties() With {.IsPersistent = isPersistent}, identity)
    End Sub

    ''' <summary>
    ''' The name that OpenAuthProviders puts into the query string as "providerName".
    ''' </summary>
    Public Shared Function GetProviderNameFromRequest(request As HttpRequest) As String
        Return request.QueryString("providerName")
    End Function

    ''' <summary>
    ''' Goes to the return URL when it is given and local to the site, else home.
    ''' </summary>
    Public Shared Sub RedirectToReturnUrl(returnUrl As String, response As HttpResponse)
        If Not String.IsNullOrEmpty(returnUrl) AndAlso IsLocalUrl(returnUrl) Then
            response.Redirect(returnUrl)
        Else
            response.Redirect("~/")
        End If
    End Sub

    Private Shared Function IsLocalUrl(url As String) As Boolean
        Return url.StartsWith("~/") OrElse (url.StartsWith("/") AndAlso Not url.StartsWith("//") AndAlso Not url.StartsWith("/\"))
    End Function
End Class
