Imports System.Web.Configuration

''' <summary>
''' Shows a survey status page, picking its title and message from the session's SiteMode when the
''' page loads. Modes 0, 1 and 2 build the title from the SurveyYear and SurveyTitle app settings,
''' and mode 3 adds a maintenance tag to it. Mode 2 also reads PIT_Date_Long to name both the email
''' day and the following day the survey opens.
''' </summary>
Public Class SurveyInfo
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Any SiteMode other than 0 to 3 leaves both labels at their markup defaults.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' A late-bound compare treats a missing SiteMode (Nothing) as 0, so a session without one
        ' gets the invalid-code message.
        If Session("SiteMode") = 0 Then
            ' Mode 0 means the agency code check failed, and the message repeats the same
            ' year-and-title text inline.
            lbl_SurveyInfoTitle.Text = WebConfigurationManager.AppSettings("SurveyYear") & " " & WebConfigurationManager.AppSettings("SurveyTitle")
            ' Label.Text is rendered unencoded, so the <br/> tags act as markup.
            lbl_SurveyInfoText.Text = "The agency code you have entered is not valid. <br/> <br/> If you are a New York City supportive housing provider and would like to complete the  " & WebConfigurationManager.AppSettings("SurveyYear") & " " & WebConfigurationManager.AppSettings("SurveyTitle") & ", please contact: <br/> <br/> Survey Coordinator (coordinator@housingsurvey.example) <br/> <br/> or <br/> <br/> Survey Support (support@housingsurvey.example) "
           
        ElseIf Session("SiteMode") = 2 Then
            ' Mode 2 means the survey is not yet open. If PIT_Date_Long matches none of the four
            ' ordinal formats, ParseExact throws FormatException. AddDays(1) rolls across month
            ' ends, so "January 31st" gives February 1.
            lbl_SurveyInfoTitle.Text = WebConfigurationManager.AppSettings("SurveyYear") & " " & WebConfigurationManager.AppSettings("SurveyTitle")
            ' The Tuesday is the day after the Monday in PIT_Date_Long (e.g. "February 8th, 2027").
            Dim pitTuesday As Date = Date.ParseExact(WebConfigurationManager.AppSettings("PIT_Date_Long"), {"MMMM d'st', yyyy", "MMMM d'nd', yyyy", "MMMM d'rd', yyyy", "MMMM d'th', yyyy"}, CultureInfo.InvariantCulture, DateTimeStyles.None).AddDays(1)
            ' Days 10 to 19 take "th" (12 \ 10 = 1). Otherwise the last digit picks the suffix: 22
            ' gives 2, which is index 1, so "nd". Days 20 and 25 give "th".
            Dim pitTuesdaySuffix As String = If(pitTuesday.Day \ 10 = 1 OrElse pitTuesday.Day Mod 10 = 0 OrElse pitTuesday.Day Mod 10 > 3, "th", {"st", "nd", "rd"}(pitTuesday.Day Mod 10 - 1))
            lbl_SurveyInfoText.Text = "Participating agencies will receive an email link to this survey on Monday, " & WebConfigurationManager.AppSettings("PIT_Date_Long") & ", and the survey will be active on Tuesday, " & pitTuesday.ToString("MMMM d", CultureInfo.InvariantCulture) & pitTuesdaySuffix & ". <br/> <br/>If you have any questions please contact: <br/> <br/>Survey Coordinator (coordinator@housingsurvey.example) <br/>  or <br/>  Survey Support (support@housingsurvey.example) "

        ElseIf Session("SiteMode") = 1 Then
            lbl_SurveyInfoTitle.Text = WebConfigurationManager.AppSettings("SurveyYear") & " " & WebConfigurationManager.AppSettings("SurveyTitle")
            lbl_SurveyInfoText.Text = "The survey is currently closed. <br/> <br/> If you have any questions please contact: <br/> <br/> Survey Coordinator (coordinator@housingsurvey.example) <br/>  or <br/>  Survey Support (support@housingsurvey.example) "

        ElseIf Session("SiteMode") = 3 Then
            ' Mode 3 appends a maintenance tag to the title and leaves the contact details out of
            ' the message.
            lbl_SurveyInfoTitle.Text = WebConfigurationManager.AppSettings("SurveyYear") & " " & WebConfigurationManager.AppSettings("SurveyTitle") & " - Site Maintenance"
            lbl_SurveyInfoText.Text = "The site is currently undergoing maintenance.  Check back later to access the survey. "

        End If


    End Sub

End Class
