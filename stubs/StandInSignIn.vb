' Stand-in for an external sign-in service (Microsoft, Google and the like), which cannot be reached here: OWIN
' authentication middleware that a challenge sends to a small form of its own, asking for the account's user name.
' The form posts back here; the visitor is signed in with the app's external cookie as the name that was typed, and
' goes on to the challenge's RedirectUri. The challenge's properties travel through the form in a protected state.
Imports System.Net
Imports System.Security.Claims
Imports System.Threading.Tasks
Imports Microsoft.Owin
Imports Microsoft.Owin.Security
Imports Microsoft.Owin.Security.DataHandler
Imports Microsoft.Owin.Security.DataProtection
Imports Microsoft.Owin.Helpers
Imports Microsoft.Owin.Security.Infrastructure
Imports Owin

Public Class StandInSignInOptions
    Inherits AuthenticationOptions

    Public Sub New()
        MyBase.New("StandIn")
        Description.Caption = "Stand-in sign-in"
        AuthenticationMode = AuthenticationMode.Passive
    End Sub

    Public Property CallbackPath As New PathString("/signin-standin")
    Public Property SignInAsAuthenticationType As String
    Public Property StateDataFormat As ISecureDataFormat(Of AuthenticationProperties)
End Class

Public Class StandInSignInMiddleware
    Inherits AuthenticationMiddleware(Of StandInSignInOptions)

    Public Sub New(nextMiddleware As OwinMiddleware, app As IAppBuilder, options As StandInSignInOptions)
        MyBase.New(nextMiddleware, options)
        options.SignInAsAuthenticationType = app.GetDefaultSignInAsAuthenticationType()
        options.StateDataFormat = New PropertiesDataFormat(app.CreateDataProtector(GetType(StandInSignInMiddleware).FullName))
    End Sub

    Protected Overrides Function CreateHandler() As AuthenticationHandler(Of StandInSignInOptions)
        Return New StandInSignInHandler()
    End Function
End Class

Public Class StandInSignInHandler
    Inherits AuthenticationHandler(Of StandInSignInOptions)

    ' The form's answer: the typed name as the identity, with the challenge's properties from the state.
    Protected Overrides Function AuthenticateCoreAsync() As Task(Of AuthenticationTicket)
        Dim form = WebHelpers.ParseForm(New IO.StreamReader(Request.Body).ReadToEnd())
        Dim properties = Options.StateDataFormat.Unprotect(form("state"))
        Dim name = form("userName")
        If properties Is Nothing OrElse String.IsNullOrEmpty(name) Then Return Task.FromResult(Of AuthenticationTicket)(Nothing)
        Dim identity = New ClaimsIdentity(Options.SignInAsAuthenticationType)
        identity.AddClaim(New Claim(ClaimTypes.NameIdentifier, name, ClaimValueTypes.String, Options.AuthenticationType))
        identity.AddClaim(New Claim(ClaimTypes.Name, name, ClaimValueTypes.String, Options.AuthenticationType))
        Return Task.FromResult(New AuthenticationTicket(identity, properties))
    End Function

    Protected Overrides Function ApplyResponseChallengeAsync() As Task
        Dim challenge = Helper.LookupChallenge(Options.AuthenticationType, Options.AuthenticationMode)
        If Response.StatusCode = 401 AndAlso challenge IsNot Nothing Then
            Response.Redirect(Request.PathBase.Add(Options.CallbackPath).Value & "?state=" & Uri.EscapeDataString(Options.StateDataFormat.Protect(challenge.Properties)))
        End If
        Return Task.FromResult(0)
    End Function

    ' Reads and writes stay synchronous: Mono's pipeline goes on to the page handler, ignoring the finished request,
    ' when the OWIN stage completes asynchronously.
    Public Overrides Async Function InvokeAsync() As Task(Of Boolean)
        If Request.Path <> Options.CallbackPath Then Return False
        If Request.Method = "GET" Then
            Response.ContentType = "text/html"
            Response.Write("<!DOCTYPE html><html><body><form method=""post""><input type=""hidden"" name=""state"" value=""" & WebUtility.HtmlEncode(Request.Query("state")) & """ />" &
                "<p>User name <input type=""text"" name=""userName"" /></p><input type=""submit"" value=""Sign in"" /></form></body></html>")
            Return True
        End If
        Dim ticket = Await AuthenticateAsync()
        If ticket Is Nothing Then
            Response.StatusCode = 400
        Else
            Context.Authentication.SignIn(ticket.Properties, ticket.Identity)
            Response.Redirect(ticket.Properties.RedirectUri)
        End If
        Return True
    End Function
End Class
