' Enables friendly Web Forms URLs and adds one MVC controller route.
Imports System.Web.Mvc
Imports Microsoft.AspNet.FriendlyUrls

Module RouteConfig
    Public Sub RegisterRoutes(routes As System.Web.Routing.RouteCollection)
        Dim settings = New FriendlyUrlSettings()
        ' Off stops requests for .aspx URLs from being redirected to their extensionless form.
        settings.AutoRedirectMode = RedirectMode.Off
        routes.EnableFriendlyUrls(settings)

        ' Resource handler (.axd) requests bypass routing, so the Default route cannot capture
        ' them.
        routes.IgnoreRoute("{resource}.axd/{*pathInfo}")

        routes.MapRoute("Default", "{controller}/{action}/{id}", New With {.action = "Index", .id = UrlParameter.Optional})
    End Sub
End Module
