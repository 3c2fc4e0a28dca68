Imports System.Diagnostics
Imports System.IO
Imports System.Net
Imports System.Net.Http
Imports System.Text.RegularExpressions
Imports System.Xml.Linq
Imports Xunit

''' <summary>The site as its users run it: ./start, until it answers.</summary>
Public Class Site
    Implements IDisposable

    ''' <summary>
    ''' Root is four directory levels above the test binary's folder; both the start script and
    ''' src/web.config are found from it.
    ''' </summary>
    Public ReadOnly Root As String = Path.GetFullPath("../../../..", AppContext.BaseDirectory)
    Public ReadOnly Http As New HttpClient With {.BaseAddress = New Uri("http://127.0.0.1:8080/")}
    ''' <summary>
    ''' The server starts in a field initializer, so it is already launching when the constructor
    ''' begins polling.
    ''' </summary>
    Private ReadOnly Server As Process = Process.Start(Root & "/start")

    Public Sub New()
        ' Polls up to 150 times, two seconds apart (about five minutes); connection errors while
        ' the server boots are swallowed, and if it never answers the tests fail on their own
        ' requests.
        For i = 1 To 150
            Try
                If Http.GetAsync("sessionendprep.aspx").Result.IsSuccessStatusCode Then Return
            Catch
            End Try
            Threading.Thread.Sleep(2000)
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Kill(True) ends the whole process tree, so processes started by the script stop too.
        Server.Kill(True)
    End Sub
End Class

Public Class SessionEndTests
    Implements IClassFixture(Of Site)

    Private ReadOnly Site As Site

    Public Sub New(site As Site)
        Me.Site = site
    End Sub

    Private Function Styling() As String
        ' Takes the value of the first add element keyed CSSStyling, so the expected styling
        ' follows whatever web.config holds.
        Dim value = XDocument.Load(Site.Root & "/src/web.config").Descendants("add").First(Function(a) a.@key = "CSSStyling").@value
        ' The leading line feed means the style element must begin on its own line in the page.
        Return vbLf & "<style type=""text/css"">" & value & "</style>"
    End Function

    Private Function GetText(url As String) As String
        Return Site.Http.GetStringAsync(url).Result
    End Function

    <Fact>
    Public Sub PageStylesHeadAndSendsTopWindowToLoggedOut()
        Dim page = GetText("sessionendprep.aspx")
        Assert.Contains(Styling(), page.Split("</head>")(0))
        Assert.Matches("function pageLoad\(\) {\s*top\.document\.location\.href = '/loggedout\.aspx';", page)
        ' Script URLs sit HTML-encoded in src attributes, so each is decoded before it is fetched.
        Dim scripts = Regex.Matches(page, "src=""(/ScriptResource\.axd[^""]+)""").Select(Function(m) GetText(WebUtility.HtmlDecode(m.Groups(1).Value)))
        Assert.Contains(scripts, Function(s) s.Contains("Sys.Application"))
        Assert.Contains("logged out", GetText("loggedout.aspx"))
    End Sub

    <Fact>
    Public Sub PostbackKeepsStylingFromViewState()
        ' Only the view state is posted back, so the styling must come back through the postback.
        Dim viewState = Regex.Match(GetText("sessionendprep.aspx"), "id=""__VIEWSTATE"" value=""([^""]*)""").Groups(1).Value
        Dim form As New FormUrlEncodedContent({New KeyValuePair(Of String, String)("__VIEWSTATE", viewState)})
        Dim page = Site.Http.PostAsync("sessionendprep.aspx", form).Result.Content.ReadAsStringAsync().Result
        Assert.Contains(Styling(), page.Split("</head>")(0))
    End Sub
End Class
