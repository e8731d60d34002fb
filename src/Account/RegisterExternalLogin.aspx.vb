Imports System.Data.Entity.Core.Objects
Imports System.Web
Imports Microsoft.AspNet.Identity
Imports Microsoft.Owin.Security
Imports Microsoft.AspNet.Identity.Owin

Public Class RegisterExternalLogin
    Inherits System.Web.UI.Page
    Protected Property ProviderName() As String
        Get
            ' These values are kept in ViewState so they survive postbacks. A missing entry reads
            ' as an empty string, never Nothing.
            Return If(DirectCast(ViewState("ProviderName"), String), [String].Empty)
        End Get
        Private Set(value As String)
            ViewState("ProviderName") = value
        End Set
    End Property

    Protected Property ProviderAccountKey() As String
        Get
            Return If(DirectCast(ViewState("ProviderAccountKey"), String), [String].Empty)
        End Get
        Private Set(value As String)
            ViewState("ProviderAccountKey") = value
        End Set
    End Property

    Protected Sub Page_Load() Handles Me.Load
        ' The provider name is read again from the request on every load, including postbacks.
        ProviderName = IdentityHelper.GetProviderNameFromRequest(Request)

        If String.IsNullOrEmpty(ProviderName) Then
            Response.Redirect("~/Account/Login")
        End If

        If Not Page.IsPostBack Then
            ' Determine if user already has a local account
            Dim manager = New UserManager()
            ' Nothing here means there is no pending external sign-in, so the user goes back to
            ' the login page.
            Dim info = Context.GetOwinContext().Authentication.GetExternalLoginInfo()
            If info Is Nothing Then
                Response.Redirect("~/Account/Login")
            End If
            ' If this external login is already linked to a local account, that account is signed
            ' in directly.
            Dim appUser = manager.Find(info.Login)
            If appUser IsNot Nothing Then
                ' If we reach here then the user already has a local account and we can sign them in
                IdentityHelper.SignIn(manager, appUser, isPersistent:=False)
                IdentityHelper.RedirectToReturnUrl(Request.QueryString("ReturnUrl"), Response)
            Else
                If User.Identity.IsAuthenticated Then
                    ' The user is already logged in to a local account so we add a new external login and redirect back
                    Dim verifiedloginInfo As ExternalLoginInfo
                    ' This overload returns info only when the "xsrfKey" stored at challenge time
                    ' matches the current user id. A login started for another user is therefore
                    ' never linked.
                    verifiedloginInfo = Context.GetOwinContext().Authentication.GetExternalLoginInfo("xsrfKey", User.Identity.GetUserId())
                    If verifiedloginInfo Is Nothing Then
                        Response.Redirect("~/Account/Login")
                    End If

                    Dim result = manager.AddLogin(User.Identity.GetUserId(), verifiedloginInfo.Login)
                    If result.Succeeded Then
                        IdentityHelper.RedirectToReturnUrl(Request.QueryString("ReturnUrl"), Response)
                    Else
                        AddErrors(result)
                    End If
                Else
                    ' For a new visitor, the name suggested by the provider is prefilled. The
                    ' account itself is created in LogIn_Click.
                    userName.Text = info.DefaultUserName
                End If
            End If
        End If
    End Sub

    Protected Sub LogIn_Click(sender As Object, e As EventArgs)
        CreateAndLoginUser()
    End Sub

    Private Sub CreateAndLoginUser()
        ' IsValid reflects the page validators. Invalid input returns without creating anything.
        If Not IsValid Then
            Return
        End If
        Dim manager = New UserManager()
        Dim appUser = New ApplicationUser() With {
            .UserName = userName.Text
        }
        ' The account is created without a password. Sign-in relies on the external login added
        ' below.
        Dim result = manager.Create(appUser)
        If result.Succeeded Then
            ' If we get to this point, then the user still does not have an existing local user account, so we then create a user
            ' account and associate the additional external login and redirect the user back to the return url.
            Dim verifiedloginInfo As ExternalLoginInfo = Context.GetOwinContext().Authentication.GetExternalLoginInfo()
            If verifiedloginInfo Is Nothing Then
                Response.Redirect("~/Account/Login")
            Else
                result = manager.AddLogin(appUser.Id, verifiedloginInfo.Login)
                If result.Succeeded Then
                    IdentityHelper.SignIn(manager, appUser, isPersistent:=False)
                    IdentityHelper.RedirectToReturnUrl(Request.QueryString("ReturnUrl"), Response)
                Else
                    AddErrors(result)
                End If
            End If
        Else
            AddErrors(result)
        End If
    End Sub

    Private Sub AddErrors(result As IdentityResult)
        For Each [error] As String In result.Errors
            ' An empty key attaches the error to the page as a whole rather than to one field.
            ModelState.AddModelError("", [error])
        Next
    End Sub
End Class
