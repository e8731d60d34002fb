Imports System.Net
Imports Xunit

<Collection("site")>
Public Class AccountTests
    <Fact>
    Public Sub RegisterSignsInAndGoesHome()
        Dim visitor = New Visitor()
        Dim response = visitor.Register(Visitor.NewName())
        Assert.Equal(HttpStatusCode.Found, response.StatusCode)
        Assert.Equal("/", response.Headers.Location.OriginalString)
        Assert.True(visitor.SignedIn())
        Assert.Contains(">Logout</a>", visitor.Text("/"))
    End Sub

    <Fact>
    Public Sub RegisterGoesToALocalReturnUrl()
        Dim response = New Visitor().Register(Visitor.NewName(), query:="?ReturnUrl=%2FWebForms%2FSurveyLogin.aspx")
        Assert.Equal("/WebForms/SurveyLogin.aspx", response.Headers.Location.OriginalString)
    End Sub

    <Fact>
    Public Sub RegisterFailureShowsTheFirstErrorAndSignsNobodyIn()
        Dim name = Visitor.NewName()
        Call New Visitor().Register(name)
        Dim again = New Visitor()
        Assert.Contains("Name " & name & " is already taken.", again.Register(name).Content.ReadAsStringAsync().Result)
        Assert.False(again.SignedIn())
        Dim shortPassword = New Visitor()
        Assert.Contains("Passwords must be at least 6 characters.", shortPassword.Register(Visitor.NewName(), "abc").Content.ReadAsStringAsync().Result)
        Assert.False(shortPassword.SignedIn())
    End Sub

    <Fact>
    Public Sub LogoutSignsOutAndGoesToTheSurveyLogin()
        Dim visitor = New Visitor()
        visitor.Register(Visitor.NewName())
        Dim response = visitor.Post("/", "__EVENTTARGET", "ctl00$LoginStatus1$ctl00")
        Assert.Equal("/WebForms/SurveyLogin.aspx", response.Headers.Location.OriginalString)
        Assert.False(visitor.SignedIn())
        Assert.Contains(">Login</a>", visitor.Text("/"))
    End Sub
End Class
