Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports Xunit

''' <summary>
''' Starts the site with start.sh when nothing answers on its port, and stops exactly what it started.
''' </summary>
Public Class SiteFixture
    Implements IDisposable

    ''' <summary>
    ''' The PORT environment variable overrides the default 8080; the host is always loopback.
    ''' </summary>
    Public Shared ReadOnly BaseUrl As String = "http://127.0.0.1:" & If(Environment.GetEnvironmentVariable("PORT"), "8080")
    ''' <summary>
    ''' Stays Nothing when the site was already answering, which tells Dispose to leave that process
    ''' alone.
    ''' </summary>
    Private ReadOnly started As Process

    Public Sub New()
        If Answers() Then Return
        ' Four parent directories up from the test output directory is taken as the folder holding
        ' start.sh.
        Dim root = IO.Path.GetFullPath(IO.Path.Combine(AppContext.BaseDirectory, "..", "..", "..", ".."))
        started = Process.Start(New ProcessStartInfo("bash", IO.Path.Combine(root, "start.sh")))
        ' Polls once a second for up to three minutes, and gives up early if the script process
        ' exits first.
        Dim deadline = DateTime.Now.AddMinutes(3)
        Do Until Answers()
            If started.HasExited OrElse DateTime.Now > deadline Then Throw New Exception("the site did not start")
            Threading.Thread.Sleep(1000)
        Loop
    End Sub

    Private Shared Function Answers() As Boolean
        Try
            ' A single probe may wait up to a minute, so the total wait can run past the
            ' three-minute deadline.
            Using client As New HttpClient() With {.Timeout = TimeSpan.FromSeconds(60)}
                Return client.GetAsync(BaseUrl & "/default.aspx").Result.StatusCode = HttpStatusCode.OK
            End Using
        Catch
            ' A refused connection or a timeout surfaces as an exception and counts as not
            ' answering.
            Return False
        End Try
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If started Is Nothing Then Return
        ' SIGTERM goes to the bash process that runs start.sh. The code then waits for kill to
        ' finish and for bash to exit.
        Process.Start("kill", "-TERM " & started.Id).WaitForExit()
        started.WaitForExit()
    End Sub
End Class

''' <summary>
''' xUnit creates one SiteFixture before the first test of the "site" collection and disposes it
''' after the last.
''' </summary>
<CollectionDefinition("site")>
Public Class SiteCollection
    Implements ICollectionFixture(Of SiteFixture)
End Class

''' <summary>
''' One visitor: keeps its cookies and does not follow redirects.
''' </summary>
Public Class Visitor
    ''' <summary>
    ''' The handler stores every Set-Cookie here, so sessions and sign-in cookies carry across this
    ''' visitor's requests.
    ''' </summary>
    Public ReadOnly Cookies As New CookieContainer()
    Private ReadOnly client As HttpClient

    Public Sub New()
        ' With redirects turned off, a 302 comes back as is, and tests can assert on its Location.
        client = New HttpClient(New HttpClientHandler() With {.CookieContainer = Cookies, .AllowAutoRedirect = False}) With {.BaseAddress = New Uri(SiteFixture.BaseUrl)}
    End Sub

    Public Function [Get](url As String) As HttpResponseMessage
        Return client.GetAsync(url).Result
    End Function

    Public Function Text(url As String) As String
        Return [Get](url).Content.ReadAsStringAsync().Result
    End Function

    ''' <summary>
    ''' Posts the form of the page at url back to it: its hidden fields, then the given fields.
    ''' </summary>
    Public Function Post(url As String, ParamArray fields As String()) As HttpResponseMessage
        Dim values As New Dictionary(Of String, String)
        ' The page is fetched again first so that fresh hidden fields are posted back. The pattern
        ' needs type, then name, then value within one tag. HtmlDecode undoes encoding such as the
        ' StandIn form's HtmlEncode of state.
        For Each m As Match In Regex.Matches(Text(url), "<input type=""hidden"" name=""([^""]*)""[^>]*value=""([^""]*)""")
            values(m.Groups(1).Value) = WebUtility.HtmlDecode(m.Groups(2).Value)
        Next
        ' Fields come in name/value pairs, so their count must be even. A given field overwrites a
        ' hidden field of the same name.
        For i = 0 To fields.Length - 1 Step 2
            values(fields(i)) = fields(i + 1)
        Next
        Return client.PostAsync(url, New FormUrlEncodedContent(values)).Result
    End Function

    Public Function Register(name As String, Optional password As String = "secret1", Optional query As String = "") As HttpResponseMessage
        ' The ctl00$cp1$ prefix is the WebForms-generated name of controls inside the master
        ' page's content area. The password is sent twice so that the confirmation matches.
        Return Post("/Account/Register" & query, "ctl00$cp1$UserNameCtrl", name, "ctl00$cp1$Password", password, "ctl00$cp1$ConfirmPassword", password, "ctl00$cp1$RegisterButton", "Register")
    End Function

    ''' <summary>
    ''' Chooses the stand-in provider on the Login page and types the name into its form; answers where that leads.
    ''' </summary>
    Public Function SignInExternally(name As String) As HttpResponseMessage
        ' Posting the provider makes the challenge redirect to the callback path with a protected
        ' state. Post then GETs that form and submits userName with the hidden state.
        Dim form = Post("/Account/Login", "provider", "StandIn").Headers.Location.OriginalString
        Return Post(form, "userName", name)
    End Function

    Public Function SignedIn() As Boolean
        ' Being signed in is judged only by whether the application cookie is present in this
        ' visitor's container.
        Return Cookies.GetCookies(New Uri(SiteFixture.BaseUrl))(".AspNet.ApplicationCookie") IsNot Nothing
    End Function

    Public Shared Function NewName() As String
        ' "u" plus 12 hex digits of a new GUID gives a 13-character name that will not clash with
        ' accounts from earlier runs.
        Return "u" & Guid.NewGuid().ToString("N").Substring(0, 12)
    End Function
End Class
