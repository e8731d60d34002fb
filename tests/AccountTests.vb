Imports System.Net
Imports Xunit

''' <summary>
''' The "site" collection shares one SiteFixture, so the site is started at most once for these
''' tests, and tests in the collection do not run in parallel with each other.
''' </summary>
<Collection("site")>
Public Class AccountTests
    <Fact>
    Public Sub RegisterSignsInAndGoesHome()
        Dim browser = New Visitor()
        Dim response = browser.Register(Visitor.NewName())
        Assert.Equal(HttpStatusCode.Found, response.StatusCode)
        ' Visitor does not follow redirects, so the target is read straight from the Location
        ' header.
        Assert.Equal("/", response.Headers.Location.OriginalString)
        Assert.True(browser.SignedIn())
        Assert.Contains(">Logout</a>", browser.Text("/"))
    End Sub

    <Fact>
    Public Sub RegisterGoesToALocalReturnUrlOnly()
        ' The return URL decodes to "/WebForms/SurveyLogin.aspx", which starts with one "/" and is
        ' kept. "//example.com/" below starts with "//", fails the IsLocalUrl rule and falls back
        ' to home.
        Dim response = New Visitor().Register(Visitor.NewName(), query:="?ReturnUrl=%2FWebForms%2FSurveyLogin.aspx")
        Assert.Equal("/WebForms/SurveyLogin.aspx", response.Headers.Location.OriginalString)
        response = New Visitor().Register(Visitor.NewName(), query:="?ReturnUrl=%2F%2Fexample.com%2F")
        Assert.Equal("/", response.Headers.Location.OriginalString)
    End Sub

    <Fact>
    Public Sub RegisterFailureShowsTheFirstErrorAndSignsNobodyIn()
        Dim name = Visitor.NewName()
        ' The first registration claims the name, so the second visitor's attempt with the same
        ' name must fail.
        Call New Visitor().Register(name)
        Dim again = New Visitor()
        Assert.Contains("Name " & name & " is already taken.", again.Register(name).Content.ReadAsStringAsync().Result)
        Assert.False(again.SignedIn())
        Dim shortPassword = New Visitor()
        ' Register sends "abc" as both password and confirmation, so only the length rule can
        ' reject it.
        Assert.Contains("Passwords must be at least 6 characters.", shortPassword.Register(Visitor.NewName(), "abc").Content.ReadAsStringAsync().Result)
        Assert.False(shortPassword.SignedIn())
    End Sub

    <Fact>
    Public Sub LogoutSignsOutAndGoesToTheSurveyLogin()
        Dim browser = New Visitor()
        browser.Register(Visitor.NewName())
        ' Setting __EVENTTARGET to the LoginStatus control's generated name makes WebForms treat
        ' the postback as a click on its logout link. Post also resends the page's hidden fields.
        Dim response = browser.Post("/", "__EVENTTARGET", "ctl00$LoginStatus1$ctl00")
        Assert.Equal("/WebForms/SurveyLogin.aspx", response.Headers.Location.OriginalString)
        Assert.False(browser.SignedIn())
        Assert.Contains(">Login</a>", browser.Text("/"))
    End Sub
End Class
