''' <summary>
''' Starts the site the way the README does, waits until the page answers, and stops it afterwards.
''' </summary>
Public Class SiteFixture
    Implements IDisposable

    ''' <summary>
    ''' Every URL the tests request starts with this loopback address, including PageUrl below and
    ''' the jQuery script fetched in the first test.
    ''' </summary>
    Public Const Site As String = "http://127.0.0.1:8080"
    Public Const PageUrl As String = Site & "/passwords/auth/safenet.aspx?SessionSource=Mobile"

    Private ReadOnly root As String = AppDomain.CurrentDomain.BaseDirectory
    Private ReadOnly monoServer As Process

    Public Sub New()
        ' Walks up one directory per pass until one holds nginx.conf; TrimEnd makes
        ' GetDirectoryName return the parent, so "/w/tests/bin/" becomes "/w/tests/bin" and then
        ' "/w/tests".
        Do Until File.Exists(Path.Combine(root, "nginx.conf"))
            root = Path.GetDirectoryName(root.TrimEnd("/"c))
        Loop
        ' The Mono process is kept so Dispose can kill it; nginx is started without keeping it and
        ' is stopped later with its own stop signal.
        monoServer = Start("fastcgi-mono-server4", "/applications=/:src /socket=tcp:127.0.0.1:9000")
        Start("nginx", "-p """ & root & """ -c nginx.conf")
        Using client As New WebClient()
            ' Polls the page once a second, up to 60 tries; if it never answers, the constructor
            ' still returns and the tests fail on their own requests.
            For attempt As Integer = 1 To 60
                Try
                    client.DownloadString(PageUrl)
                    Exit For
                Catch ex As WebException
                    Threading.Thread.Sleep(1000)
                End Try
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Each command runs directly rather than through the shell, from the directory that holds
    ''' nginx.conf.
    ''' </summary>
    Private Function Start(ByVal command As String, ByVal arguments As String) As Process
        Dim info As New ProcessStartInfo(command, arguments)
        info.WorkingDirectory = root
        info.UseShellExecute = False
        Return Process.Start(info)
    End Function

    ''' <summary>
    ''' Waits for the nginx stop command to finish before killing the Mono server.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Start("nginx", "-p """ & root & """ -c nginx.conf -s stop").WaitForExit()
        monoServer.Kill()
    End Sub

End Class

''' <summary>
''' xUnit creates one SiteFixture for both tests in this class and disposes it after they finish.
''' </summary>
Public Class SiteTests
    Implements IClassFixture(Of SiteFixture)

    <Fact>
    Public Sub GetShowsTheLogonScreen()
        Using client As New WebClient()
            Dim page As String = client.DownloadString(SiteFixture.PageUrl)
            Assert.Contains("id=""ScreenOptions"" style=""margin-left: 20px; display: block;", page)
            Assert.Contains("SafeNet Two-Factor Authentication", page)
            Assert.Contains("name=""Username""", page)
            Assert.Contains("<input type=""password"" name=""Passcode"" id=""Passcode"" autocomplete=""off"" onkeydown=""if (event.keyCode == 13) { clickLogonButton(); return false; }""", page)
            Assert.Contains("<a id=""LogonButton""", page)
            Assert.Contains("Status: Awaiting Login", page)
            Assert.Contains("$(""#LoadingImage"").hide();", page)
            Assert.Contains("ASP.NET_SessionId=", client.ResponseHeaders("Set-Cookie"))
            Assert.Contains("jQuery v1.9.1", client.DownloadString(SiteFixture.Site & "/App_JScript/jquery-1.9.1.min.js"))
        End Using
    End Sub

    <Fact>
    Public Sub LogonPostsBackAndHidesTheScreen()
        Using client As New WebClient()
            Dim page As String = client.DownloadString(SiteFixture.PageUrl)
            Dim form As New NameValueCollection()
            ' Copies the hidden state fields from the first response; a field that is not found is
            ' posted as an empty string.
            For Each field As String In {"__VIEWSTATE", "__EVENTVALIDATION"}
                form(field) = Regex.Match(page, "id=""" & field & """ value=""([^""]*)""").Groups(1).Value
            Next
            ' Naming LogonButton as the event target does what the link's __doPostBack call does.
            form("__EVENTTARGET") = "LogonButton"
            form("Username") = "alice"
            form("Passcode") = "pass<word"
            Dim reply As String = Text.Encoding.UTF8.GetString(client.UploadValues(SiteFixture.PageUrl, form))
            Assert.Contains("id=""ScreenOptions"" style=""margin-left: 20px; display: none;", reply)
            Assert.Matches("CDATA\[\s*clickLogonButton\(\);", reply)
            Assert.Contains("href=""javascript:__doPostBack(&#39;LogonButton&#39;", reply)
            Assert.Contains("value=""alice"" name=""Username""", reply)
            Assert.Contains("<input type=""password"" name=""Passcode""", reply)
        End Using
    End Sub

End Class

Public Class GetParameterByKeyTests

    <Fact>
    Public Sub FollowsTheRulesOfItsComment()
        ' These calls expect keys to match case-insensitively with the later pair winning, a key
        ' without "=" or an empty key to give Nothing, and "%20", "%2B" and "+" to be decoded.
        Assert.Equal("2", passwords_auth_safenet.getParameterByKey("a=1&A=2&b", "a"))
        Assert.Null(passwords_auth_safenet.getParameterByKey("a=1&A=2&b", "b"))
        Assert.Null(passwords_auth_safenet.getParameterByKey("=x", ""))
        Assert.Null(passwords_auth_safenet.getParameterByKey(Nothing, "a"))
        Assert.Equal("a+b c", passwords_auth_safenet.getParameterByKey("name%20x=a%2Bb+c", "name x"))
    End Sub

End Class
