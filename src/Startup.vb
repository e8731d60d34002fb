' Builds the OWIN authentication pipeline: the application cookie, a temporary cookie for external
' sign-ins, then one more sign-in middleware, in that order.
Imports Microsoft.Owin
Imports Microsoft.Owin.Security.Cookies
Imports Owin

Public Class Startup
    Public Sub ConfigureAuth(app As IAppBuilder)
        app.UseCookieAuthentication(New CookieAuthenticationOptions() With {
            .AuthenticationType = DefaultAuthenticationTypes.ApplicationCookie,
            .LoginPath = New PathString("/Account/Login")
        })
        ' The external cookie holds the provider's identity until GetExternalLoginInfo reads it.
        app.UseExternalSignInCookie(DefaultAuthenticationTypes.ExternalCookie)
        ' The stand-in external sign-in service from stubs/.
        app.Use(GetType(StandInSignInMiddleware), app, New StandInSignInOptions())
    End Sub

    Public Sub Configuration(app As IAppBuilder)
        ConfigureAuth(app)
    End Sub
End Class
