' Creates a local user from the user name and password fields, then signs them in without a
' persistent cookie and sends them to ReturnUrl.
Imports System.Web.ModelBinding
Imports Microsoft.AspNet.Identity

Public Class Register
    Inherits System.Web.UI.Page
    Protected Sub CreateUser_Click(sender As Object, e As EventArgs)
        Dim userName As String = UserNameCtrl.Text
        Dim manager = New UserManager()
        Dim user = New ApplicationUser() With {
            .UserName = userName
        }
        Dim result = manager.Create(user, Password.Text)
        If result.Succeeded Then
            IdentityHelper.SignIn(manager, user, isPersistent:=False)
            IdentityHelper.RedirectToReturnUrl(Request.QueryString("ReturnUrl"), Response)
        Else
            ' Only the first validation error is shown.
            ErrorMessage.Text = result.Errors.FirstOrDefault()
        End If
    End Sub
End Class
