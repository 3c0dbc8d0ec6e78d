''' <summary>
''' Starts the web logs' stand-in (stubs/weblogs) once for the web tests: the HTTP proxy that
''' http_proxy and https_proxy name, with its own data folder; ComSpec names the TQSL stand-in.
''' </summary>
Public Class WebLogsStandIn
    Implements IDisposable

    ''' <summary>
    ''' Four folders above the test binaries. The stubs folder is resolved from here.
    ''' </summary>
    Public ReadOnly Repo As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."))
    ''' <summary>
    ''' A unique temporary folder where the server keeps its data files.
    ''' </summary>
    Public ReadOnly Data As String = Path.Combine(Path.GetTempPath(), "weblogs-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly server As Diagnostics.Process

    Public Sub New()
        ' A free port of this machine; the program reads the proxy when it makes its first request.
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port = DirectCast(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        ' Both variables send plain and TLS requests to the local server.
        Environment.SetEnvironmentVariable("http_proxy", "http://127.0.0.1:" & port)
        Environment.SetEnvironmentVariable("https_proxy", "http://127.0.0.1:" & port)
        ' ComSpec is set to the cmd under stubs/tqsl, so a command shell the program starts runs
        ' that file.
        Environment.SetEnvironmentVariable("ComSpec", Path.Combine(Repo, "stubs", "tqsl", "cmd"))
        Directory.CreateDirectory(Data)
        ' Mono runs the server with the quoted exe path, the port, the quoted data folder and the
        ' quoted certificate path.
        server = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("mono",
            """" & Path.Combine(Repo, "stubs", "weblogs", "bin", "Debug", "net48", "WebLogs.exe") & """ " & port & " """ & Data & """ """ &
            Path.Combine(Repo, "stubs", "weblogs", "certs", "server.pfx") & """") With {.UseShellExecute = False})
        ' Ready when a request through the proxy and its TLS comes back, as the program's will.
        For i = 1 To 100
            Try
                Using c As New Net.WebClient()
                    c.DownloadData("https://www.eqsl.cc/Graphics/AuthGuaranteed.gif")
                End Using
                Exit For
            Catch ex As Net.WebException
                Threading.Thread.Sleep(200)
            End Try
        Next
    End Sub

    ''' <summary>Empties the data folder and writes the given files into it.</summary>
    Public Sub Fill(ParamArray files() As String)
        ' Only files are deleted. Called with no arguments, Fill just empties the folder.
        For Each f In Directory.GetFiles(Data)
            File.Delete(f)
        Next
        ' Arguments come in name/content pairs. For example, Fill("a.txt", "x", "b.txt", "y")
        ' writes two files.
        For i = 0 To files.Length - 1 Step 2
            File.WriteAllText(Path.Combine(Data, files(i)), files(i + 1))
        Next
    End Sub

    Public Function Read(name As String) As String
        Dim p = Path.Combine(Data, name)
        ' A missing file reads as "", so a test can assert that no request was logged.
        Return If(File.Exists(p), File.ReadAllText(p), "")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The fixture is disposed once, after the whole class has run, so the server process ends
        ' then.
        server.Kill()
    End Sub
End Class

''' <summary>
''' With internet access allowed, sendLog checks the contact and uploads the QSO at eQSL, LoTW,
''' ClubLog and HRDLog (here the stand-ins), writes the response page and sets the QSL letters.
''' </summary>
Public Class WebLogTests
    Implements IClassFixture(Of WebLogsStandIn)

    Private ReadOnly web As WebLogsStandIn
    ''' <summary>
    ''' Recent is a month ago and Old is four years ago, both as yyyy-MM-dd dates that the lists
    ''' compare with the upload period.
    ''' </summary>
    Private Shared ReadOnly Recent As String = DateTime.Now.AddMonths(-1).ToString("yyyy-MM-dd")
    Private Shared ReadOnly Old As String = DateTime.Now.AddYears(-4).ToString("yyyy-MM-dd")

    ''' <summary>
    ''' xUnit passes the same fixture instance to every test in the class.
    ''' </summary>
    Public Sub New(web As WebLogsStandIn)
        Me.web = web
    End Sub

    ''' <summary>
    ''' Sends the sample QSO to JA1ABC again (Resend), as the user does after Test; handle answers
    ''' the dialogs, by default closing all but the response window, which closes itself.
    ''' </summary>
    Private Function Resend(f As Form1, Optional handle As Action(Of Form) = Nothing) As String
        ' Button3 and a fresh callsign are set before Button1 sends the contact again. TextBox10
        ' then holds the QSL letters.
        f.Button3.PerformClick()
        f.TextBox1.Text = "JA1ABC"
        Run(Sub() f.Button1.PerformClick(), If(handle, Sub(d) If Not TypeOf d Is Form6 Then d.Close()))
        Return f.TextBox10.Text
    End Function

    Private Shared Function Page(f As Form1) As String
        ' Backslashes become slashes so the path also resolves under Mono.
        Return File.ReadAllText(Path.Combine(f.fOlderPathInidata.Replace("\", "/"), "responseRoot", "responseMessage.html"))
    End Function

    <Fact>
    Public Sub EqslMembershipCheckFindsTheRegisteredCall()
        web.Fill("eqsl-users.txt", "JA1ABC")
        Dim f = Start("allowInternetAccess=True", "eqslCheckVerifyMembership=True")
        ' Only the membership check is on, so the letters are "E  ".
        Assert.Equal("E  ", Resend(f))
        ' The server logs each request as method, host and path.
        Assert.Contains("POST www.eqsl.cc/qslcard/SearchUser.cfm", web.Read("requests.log"))
        Assert.Contains("JA1ABC is registered", Page(f))
        Close(f)
    End Sub

    <Fact>
    Public Sub EqslAgCheckComparesTheListDateWithTheUploadPeriod()
        ' One line per callsign with a quoted date, lines separated by LF.
        web.Fill("AGMemberListDated.txt", "JA1ABC,""" & Old & """" & vbLf & "JA2XYZ,""" & Recent & """" & vbLf)
        Dim f = Start("allowInternetAccess=True", "eqslCheckVerifyAgMembership=True", "eqslLastUploaded=2 Years")
        Resend(f)
        Assert.Contains("JA1ABC : Find callsign on AGMemberListDated.txt.", Page(f))
        Assert.Contains("No uploaded within this 2 Years.", Page(f))
        ' Changing the field is enough. With 5 Years, the date four years old falls inside the
        ' period, and the letters become "A  ".
        f.eqslLastUploaded = "5 Years"
        Assert.Equal("A  ", Resend(f))
        Assert.Contains("Uploaded within this 5 Years.", Page(f))
        Close(f)
    End Sub

    <Fact>
    Public Sub EqslUploadIsAcceptedWithTheAccountAndRefusedWithAWrongPassword()
        web.Fill("eqsl-users.txt", "JA1ABC", "eqsl-accounts.txt", "JA1TST,secret")
        Dim f = Start("allowInternetAccess=True", "eqslCheckVerifyMembership=True", "eqslCheckUploadAsRequested=True")
        f.eqslPswd = "secret"
        ' The membership check and the accepted upload give two E's.
        Assert.Equal("EE ", Resend(f))
        Assert.Contains("<call:6>JA1ABC", web.Read("eqsl-uploads.adi"))
        Assert.Contains("Success to upload to eQSL.", Page(f))
        f.eqslPswd = "wrong"
        Assert.Equal("E  ", Resend(f))
        Assert.Contains("Error to upload to eQSL.", Page(f))
        ' Only one upload line exists, so the refused upload added nothing.
        Assert.Single(web.Read("eqsl-uploads.adi").Split({vbLf}, StringSplitOptions.RemoveEmptyEntries))
        Close(f)
    End Sub

    <Fact>
    Public Sub LotwActivityCheckAndUploadThroughTqsl()
        ' Each line holds callsign, date and time.
        web.Fill("lotw-user-activity.csv", "JA1ABC," & Recent & ",12:00:00" & vbLf)
        ' The location contains a space and must reach TQSL whole, as ResultsErr.txt shows below.
        Dim f = Start("allowInternetAccess=True", "lotwCheckVerifyMembership=True", "lotwCheckUploadAsRequested=True",
                      "lotwLastUploaded=1 Year", "tqslFolderPath=" & Path.Combine(web.Repo, "stubs", "tqsl"),
                      "lotwLocation=Tokyo Home", "lotwLocationList=Tokyo Home")
        ' The response window's badges cannot be fetched: it still shows the page and closes on its
        ' own timer (a window left open is closed here after ten seconds).
        Dim proxy = Net.WebRequest.DefaultWebProxy
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:1")
        Dim shown As Diagnostics.Stopwatch = Nothing
        Dim stuck As Boolean = False
        Dim letters As String
        Try
            ' The first time the response window appears, a stopwatch starts. A window still open
            ' after 10 s is closed and counted as stuck.
            letters = Resend(f, Sub(d)
                                    If Not TypeOf d Is Form6 Then d.Close() : Return
                                    If shown Is Nothing Then shown = Diagnostics.Stopwatch.StartNew()
                                    If shown.ElapsedMilliseconds > 10000 Then stuck = True : d.Close()
                                End Sub)
        Finally
            ' Restored in Finally, so the port-1 proxy does not reach later tests.
            Net.WebRequest.DefaultWebProxy = proxy
        End Try
        Assert.False(stuck)
        Assert.Equal("LL ", letters)
        Assert.Contains("JA1ABC : Find callsign on LotwUserActivity.csv.", Page(f))
        Assert.Contains("Success to upload to LoTW.", Page(f))
        Dim folder = f.fOlderPathInidata.Replace("\", "/")
        ' The TQSL run leaves ResultsErr.txt and Upload.adi in the program's data folder.
        Assert.Contains("Success(0)", File.ReadAllText(Path.Combine(folder, "ResultsErr.txt")))
        Assert.Contains("station location Tokyo Home", File.ReadAllText(Path.Combine(folder, "ResultsErr.txt")))
        Assert.Contains("<call:6>JA1ABC", File.ReadAllText(Path.Combine(folder, "Upload.adi")))
        Close(f)
    End Sub

    <Fact>
    Public Sub ClublogLogSearchAndUpload()
        ' Each account line holds email, password and callsign.
        web.Fill("lotw-user-activity.csv", "JA1ABC," & Recent & ",12:00:00" & vbLf, "clublog-accounts.txt", "op@example.org,pw,JA1TST")
        ' The log search reads the LoTW activity list, fetched at start for it alone.
        Dim f = Start("allowInternetAccess=True", "clublogCheckLogSearch=True", "clublogCheckUploadAsRequested=True", "clublogEmail=op@example.org")
        f.clublogPswd = "pw"
        Assert.Equal("CC ", Resend(f))
        Assert.Contains("JA1ABC : Find callsign on ClubLog.", Page(f))
        Assert.Contains("<call:6>JA1ABC", web.Read("clublog-uploads.adi"))
        Assert.Contains("Success to upload to Clublog.", Page(f))
        Close(f)
    End Sub

    <Fact>
    Public Sub HrdlogLogSearchAndUpload()
        ' The accounts file holds callsign and code. One earlier upload, three hours old, lies
        ' within the one-month period.
        web.Fill("hrdlog-accounts.txt", "JA1ABC,c1" & vbLf & "JA1TST,code9",
                 "hrdlog-uploads.txt", "JA1ABC" & vbTab & DateTime.UtcNow.AddHours(-3).ToString("yyyy-MM-dd HH:mm:ss") & vbTab & "<call:4>JA9Z" & vbLf)
        Dim f = Start("allowInternetAccess=True", "hrdlogCheckLogSearch=True", "hrdlogCheckUploadAsRequested=True", "hrdlogLastUploaded=1 Month")
        f.hrdlogCode = "code9"
        Assert.Equal("#H ", Resend(f))
        Assert.Contains("JA1ABC : Find callsign on HRDLog.", Page(f))
        ' The hours come from the UTC time that Fill wrote three hours ago.
        Assert.Contains("Logbook update: 3 hours ago", Page(f))
        ' The new upload appends a line that starts with the station callsign and a tab.
        Assert.Contains("JA1TST" & vbTab, web.Read("hrdlog-uploads.txt"))
        Assert.Contains("Success to upload to HRDLog.", Page(f))
        Close(f)
    End Sub

    <Fact>
    Public Sub MembershipFilesAreFetchedAtStartAndTheOldOneIsKeptWhenAFetchFails()
        web.Fill("AGMemberListDated.txt", "JA1ABC,""" & Recent & """", "lotw-user-activity.csv", "JA1ABC," & Recent & ",12:00:00")
        ' NewHome returns the folder where the fetched lists are saved.
        Dim folder = NewHome(Station.Concat({"allowInternetAccess=True", "eqslCheckVerifyAgMembership=True", "lotwCheckVerifyMembership=True"}).ToArray())
        Dim f As New Form1
        Run(Sub() f.Show())
        ' Notices runs the pump while a second thread reads the Form7 labels.
        Dim shown = Notices(Sub() Pump(2500))
        ' The progress windows of a fast fetch may come and go unseen; the total stays up.
        Assert.Contains(shown, Function(n) n.Contains("トータル"))
        Assert.Contains("JA1ABC", File.ReadAllText(Path.Combine(folder, "AGMemberListDated.txt")))
        Assert.Contains("JA1ABC", File.ReadAllText(Path.Combine(folder, "LotwUserActivity.csv")))
        Close(f)

        ' Emptying the server's folder makes every fetch at the next start fail.
        web.Fill()
        Dim g As New Form1
        Run(Sub() g.Show())
        Pump(2500)
        Assert.Contains(Messages, Function(m) m.StartsWith("eQSLサイト上にAGMemberListDated.txtが見つかりません。"))
        ' The copy from the first start is kept when the fetch fails.
        Assert.Contains("JA1ABC", File.ReadAllText(Path.Combine(folder, "AGMemberListDated.txt")))
        Close(g)
    End Sub

    <Fact>
    Public Sub WithoutInternetAccessANoticeAndNoRequest()
        web.Fill("eqsl-users.txt", "JA1ABC")
        NewHome(Station.Concat({"allowInternetAccess=False", "eqslCheckVerifyMembership=True", "hrdlogCheckLogSearch=True"}).ToArray())
        Dim f As New Form1
        Run(Sub() f.Show())
        Dim shown = Notices(Sub() Pump(2500))
        Assert.Contains("インターネット接続の許可が無いので、eQSL、LoTW、ClubLogは使えません。", shown)
        ' Each of the four services is marked X.
        Assert.Equal("Upload (eQSL: X , LoTW: X , ClubLog: X , HRDLog: X)", f.Label13.Text)
        Assert.Equal("J  ", Resend(f))
        ' No request reached the server, so requests.log was never written.
        Assert.Equal("", web.Read("requests.log"))
        Close(f)
    End Sub
End Class
