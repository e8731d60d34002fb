Imports System.Net
Imports Xunit

<Collection("site")>
Public Class SiteTests
    <Fact>
    Public Sub NewVisitorSeesTheClosedSurveyOnTheMasterPage()
        ' A fresh visitor's session has no SiteClosedMode, which compares as 0 rather than
        ' FullyOpen, so the page shows the closed survey.
        Dim page = New Visitor().Text("/")
        Assert.Contains("The survey is currently closed.", page)
        Assert.Matches("<title>\s*2027 HIC/PIT Survey\s*</title>", page)
        Assert.DoesNotContain("Having problems?", page)
    End Sub

    <Fact>
    Public Sub ModernizrBundleServesTheScript()
        Dim response = New Visitor().Get("/bundles/modernizr")
        Assert.Equal(HttpStatusCode.OK, response.StatusCode)
        Assert.Contains("Modernizr", response.Content.ReadAsStringAsync().Result)
    End Sub

    <Fact>
    Public Sub ExtensionlessUrlServesItsAspxPage()
        Dim visitor = New Visitor()
        ' "/default" has no extension, so FriendlyUrlRoute appends ".aspx" and serves default.aspx
        ' because that file exists. The direct ".aspx" request below must give the same page.
        Dim friendly = visitor.Get("/default")
        Assert.Equal(HttpStatusCode.OK, friendly.StatusCode)
        Assert.Contains("ctl00_cp1_lbl_SurveyInfoText", friendly.Content.ReadAsStringAsync().Result)
        Assert.Contains("ctl00_cp1_lbl_SurveyInfoText", visitor.Text("/default.aspx"))
    End Sub
End Class
