' Stand-in for Microsoft.AspNet.FriendlyUrls, which no registry here serves: only the members that RouteConfig
' uses. An extensionless path is served by its .aspx page when that file exists; .aspx URLs answer as they are.
Imports System.Web.Hosting
Imports System.Web.Routing

Namespace Global.Microsoft.AspNet.FriendlyUrls
    Public Enum RedirectMode
        Off
    End Enum

    Public Class FriendlyUrlSettings
        Public Property AutoRedirectMode As RedirectMode
    End Class

    Public Module FriendlyUrlsRouteExtensions
        <System.Runtime.CompilerServices.Extension>
        Public Sub EnableFriendlyUrls(routes As RouteCollection, settings As FriendlyUrlSettings)
            routes.Add(New FriendlyUrlRoute())
        End Sub
    End Module

    Public Class FriendlyUrlRoute
        Inherits RouteBase

        Public Overrides Function GetRouteData(httpContext As HttpContextBase) As RouteData
            Dim path = httpContext.Request.AppRelativeCurrentExecutionFilePath.TrimEnd("/"c)
            If path.Length <= 2 OrElse VirtualPathUtility.GetExtension(path) <> "" Then Return Nothing
            Dim page = path & ".aspx"
            If Not HostingEnvironment.VirtualPathProvider.FileExists(page) Then Return Nothing
            Return New RouteData(Me, New PageRouteHandler(page))
        End Function

        Public Overrides Function GetVirtualPath(requestContext As RequestContext, values As RouteValueDictionary) As VirtualPathData
            Return Nothing
        End Function
    End Class
End Namespace
