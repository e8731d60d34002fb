Imports System.Web.Mvc
Imports System.Web.Optimization

Public Class Global_asax
    Inherits System.Web.HttpApplication

    Sub Application_Start(sender As Object, e As EventArgs)
        ' Fires when the application is started
        AreaRegistration.RegisterAllAreas()

        ' Register routes
        Call RouteConfig.RegisterRoutes(System.Web.Routing.RouteTable.Routes)
        ' Runs once per application start, before any request uses the routes or bundles.
        Call BundleConfig.RegisterBundles(System.Web.Optimization.BundleTable.Bundles)
    End Sub

    ''' <summary>
    ''' Every new session starts with SiteMode set to 1.
    ''' </summary>
    Sub Session_Start(sender As Object, e As EventArgs)
        ' Fires when the session is started
        Session.Item("SiteMode") = 1
    End Sub

End Class
