' Starts external sign-in from a Web Forms user control. GetProviderNames lists the external
' authentication types registered in OWIN so the markup can offer them. A postback that carries a
' "provider" form field becomes an OWIN challenge to that provider. After the provider responds,
' the browser is sent on to RegisterExternalLogin, carrying the provider name and ReturnUrl, which
' the host page must set beforehand.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Web
Imports Microsoft.AspNet.FriendlyUrls
Imports Microsoft.AspNet.Identity
Imports Microsoft.Owin.Security

Public Class OpenAuthProviders
    Inherits System.Web.UI.UserControl

    Private m_ReturnUrl As String

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        If Page.IsPostBack Then
            Dim loginProvider = Request.Form("provider")
            ' Postbacks from other controls on the page carry no "provider" field and fall through
            ' untouched.
            If loginProvider Is Nothing Then
                Return
            End If
            Dim redirectUrl = ResolveUrl(String.Format(CultureInfo.InvariantCulture, "~/Account/RegisterExternalLogin?{0}={1}&returnUrl={2}", "providerName", loginProvider, Me.ReturnUrl))
            Dim properties = New AuthenticationProperties() With {
                .RedirectUri = redirectUrl
            }
            If (Context.User.Identity.IsAuthenticated) Then
                ' RegisterExternalLogin checks this key against the signed-in user's id before
                ' linking the new login to that account.
                properties.Dictionary("xsrfKey") = Context.User.Identity.GetUserId()
            End If
            Context.GetOwinContext().Authentication.Challenge(properties, loginProvider)
            ' OWIN security middleware acts on a 401 response by applying the challenge.
            ' Response.End then stops the page from rendering.
            Response.StatusCode = 401
            Response.[End]()
        End If
    End Sub

    Public Property ReturnUrl() As String
        Get
            Return m_ReturnUrl
        End Get
        Set(value As String)
            m_ReturnUrl = value
        End Set
    End Property

    Public Function GetProviderNames() As IEnumerable(Of String)
        Return Context.GetOwinContext().Authentication.GetExternalAuthenticationTypes().[Select](Function(t) t.AuthenticationType)
    End Function
End Class
