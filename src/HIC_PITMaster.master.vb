' Master page that builds the title from two app settings and hides the help panel unless the
' session mode is fully open. It also clears the OWIN sign-in cookies when LoginStatus logs out.
Partial Public Class HIC_PITMaster
    Inherits System.Web.UI.MasterPage

    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The title is SurveyYear, a space, then SurveyTitle.
        Page.Header.Title = System.Web.Configuration.WebConfigurationManager.AppSettings("SurveyYear") & " " & System.Web.Configuration.WebConfigurationManager.AppSettings("SurveyTitle")

        If Session.Item("SiteClosedMode") <> SiteModes.FullyOpen Then
            pnl_HavingProblems.Visible = False
        End If

    End Sub

    Protected Sub LoginStatus1_LoggedOut(sender As Object, e As EventArgs) Handles LoginStatus1.LoggedOut
        ' LoginStatus clears only the forms ticket; the sign-ins here are OWIN cookies.
        Context.GetOwinContext().Authentication.SignOut(DefaultAuthenticationTypes.ApplicationCookie, DefaultAuthenticationTypes.ExternalCookie)
        ' The redirect goes to the survey login page rather than reloading the current page.
        Response.Redirect("~/WebForms/SurveyLogin.aspx")
    End Sub

End Class
