Imports System.Net
Imports Xunit

<Collection("site")>
Public Class ExternalLoginTests
    ''' <summary>
    ''' Tests compare Location headers with this string verbatim, so its empty returnUrl is part of
    ''' what they expect.
    ''' </summary>
    Private Const Page As String = "/Account/RegisterExternalLogin?providerName=StandIn&returnUrl="

    <Fact>
    Public Sub NewVisitorCreatesTheAccountAndLaterSignsInAtOnce()
        Dim name = Visitor.NewName()
        Dim browser = New Visitor()
        ' The options constructor names the provider "StandIn", and the Login page lists it under
        ' that value.
        Assert.Contains("value=""StandIn""", browser.Text("/Account/Login"))
        ' After the name form posts, InvokeAsync redirects to the challenge's RedirectUri, which
        ' is this page.
        Assert.Equal(Page, browser.SignInExternally(name).Headers.Location.OriginalString)
        ' The name form on Page arrives prefilled with the name typed into the external form.
        Assert.Contains("value=""" & name & """", browser.Text(Page))
        ' Submitting the name creates the account and links the external login to it, then goes
        ' home signed in.
        Assert.Equal("/", browser.Post(Page, "ctl00$cp1$userName", name, "ctl00$cp1$LogIn", "Log in").Headers.Location.OriginalString)
        Assert.True(browser.SignedIn())
        AssertALaterSignInIsAtOnce(name)
    End Sub

    ' A new visitor whose external login is already linked goes home signed in, with no name form.
    Private Shared Sub AssertALaterSignInIsAtOnce(name As String)
        Dim later = New Visitor()
        later.SignInExternally(name)
        Assert.Equal("/", later.Get(Page).Headers.Location.OriginalString)
        Assert.True(later.SignedIn())
    End Sub

    <Fact>
    Public Sub SignedInUserLinksTheLoginToTheirAccount()
        Dim local = Visitor.NewName()
        Dim external = Visitor.NewName()
        Dim browser = New Visitor()
        browser.Register(local)
        browser.SignInExternally(external)
        ' The visitor already holds the application cookie, so Page links the external login to
        ' that account and redirects home without showing the name form. The later sign-in below
        ' proves the link was made.
        Assert.Equal("/", browser.Get(Page).Headers.Location.OriginalString)
        AssertALaterSignInIsAtOnce(external)
    End Sub

    <Fact>
    Public Sub WithoutProviderOrPendingSignInGoesToLogin()
        Dim browser = New Visitor()
        ' The first request has no providerName, and the second has no pending external cookie;
        ' both end at Login.
        Assert.Equal("/Account/Login", browser.Get("/Account/RegisterExternalLogin").Headers.Location.OriginalString)
        Assert.Equal("/Account/Login", browser.Get(Page).Headers.Location.OriginalString)
    End Sub

    <Fact>
    Public Sub EmptyUserNameIsStoppedByTheValidator()
        Dim browser = New Visitor()
        browser.SignInExternally(Visitor.NewName())
        ' The empty field is rejected on the server, so the page comes back with the validator's
        ' message and no cookie.
        Dim response = browser.Post(Page, "ctl00$cp1$userName", "", "ctl00$cp1$LogIn", "Log in")
        Assert.Contains("User name is required.", response.Content.ReadAsStringAsync().Result)
        Assert.False(browser.SignedIn())
    End Sub
End Class
