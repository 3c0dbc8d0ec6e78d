' Stand-in for the web logs that JT_Linker checks and uploads to: eQSL (www.eqsl.cc), LoTW
' (lotw.arrl.org), ClubLog (clublog.org) and HRDLog (www.hrdlog.net, robot.hrdlog.net). It is not
' those services: it is the HTTP proxy on 127.0.0.1 that http_proxy and https_proxy name. Proxied
' http requests are answered directly; for CONNECT host:443 it answers 200 and speaks TLS with the
' certificate that the start-up makes (a CA that cert-sync adds to Mono's trust store).
' It does each service's work from a data folder that a run or a test fills:
'   eqsl-users.txt        callsigns registered at eQSL, one a line
'   eqsl-accounts.txt     CALL,password
'   AGMemberListDated.txt eQSL's AG list, served as it is
'   lotw-user-activity.csv LoTW's activity list, served as it is
'   clublog-accounts.txt  email,password,CALL
'   hrdlog-accounts.txt   CALL,code
' and keeps what is uploaded there: eqsl-uploads.adi, clublog-uploads.adi, hrdlog-uploads.txt
' (CALL, upload time and record, tab-separated). requests.log gets a line for every request.
' Usage: mono WebLogs.exe PORT DATA-FOLDER CERTIFICATE.pfx
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Threading

Module WebLogs
    Private data As String
    Private certificate As X509Certificate2
    Private ReadOnly gate As New Object

    Sub Main(args() As String)
        data = args(1)
        certificate = New X509Certificate2(args(2), "")
        Directory.CreateDirectory(data)
        Dim listener As New TcpListener(IPAddress.Loopback, Integer.Parse(args(0)))
        listener.Start()
        Console.WriteLine("weblogs stand-in on 127.0.0.1:" & args(0))
        While True
            Dim client = listener.AcceptTcpClient()
            Dim t As New Thread(Sub() Serve(client)) With {.IsBackground = True}
            t.Start()
        End While
    End Sub

    Private Sub Serve(client As TcpClient)
        Try
            Using client
                Dim stream As Stream = client.GetStream()
                Dim head = ReadHead(stream)
                If head Is Nothing Then Return
                Dim parts = head(0).Split(" "c)
                If parts(0) = "CONNECT" Then
                    Dim host = parts(1).Split(":"c)(0)
                    Write(stream, "HTTP/1.1 200 Connection established" & vbCrLf & vbCrLf)
                    Dim tls As New SslStream(stream)
                    tls.AuthenticateAsServer(certificate, False, System.Security.Authentication.SslProtocols.Tls12, False)
                    head = ReadHead(tls)
                    If head Is Nothing Then Return
                    Handle(tls, head, "https://" & host)
                Else
                    Handle(stream, head, "")
                End If
            End Using
        Catch ex As Exception
            Console.Error.WriteLine("weblogs: " & ex.Message)
        End Try
    End Sub

    ''' <summary>The request line and headers, up to the empty line; Nothing when the peer closed.</summary>
    Private Function ReadHead(s As Stream) As List(Of String)
        Dim lines As New List(Of String)
        Dim line As New StringBuilder()
        While True
            Dim b = s.ReadByte()
            If b < 0 Then Return Nothing
            If b = 10 Then
                Dim l = line.ToString().TrimEnd(ChrW(13))
                If l = "" Then Return lines
                lines.Add(l)
                line.Clear()
            Else
                line.Append(ChrW(b))
            End If
        End While
        Return lines
    End Function

    Private Sub Write(s As Stream, text As String)
        Dim b = Encoding.ASCII.GetBytes(text)
        s.Write(b, 0, b.Length)
        s.Flush()
    End Sub

    Private Function Header(head As List(Of String), name As String) As String
        For Each h In head.Skip(1)
            Dim i = h.IndexOf(":"c)
            If i > 0 AndAlso String.Compare(h.Substring(0, i), name, True) = 0 Then Return h.Substring(i + 1).Trim()
        Next
        Return ""
    End Function

    Private Sub Handle(s As Stream, head As List(Of String), origin As String)
        Dim parts = head(0).Split(" "c)
        Dim url As New Uri(If(origin = "", parts(1), origin & parts(1)))
        Dim body As String = ""
        Dim length = Header(head, "Content-Length")
        If length <> "" Then
            If String.Compare(Header(head, "Expect"), "100-continue", True) = 0 Then Write(s, "HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
            Dim buffer(Integer.Parse(length) - 1) As Byte
            Dim got = 0
            While got < buffer.Length
                Dim n = s.Read(buffer, got, buffer.Length - got)
                If n <= 0 Then Exit While
                got += n
            End While
            body = Encoding.UTF8.GetString(buffer, 0, got)
        End If
        Dim form = Web.HttpUtility.ParseQueryString(body, Encoding.UTF8)
        Dim status As String = "200 OK"
        Dim type As String = "text/html; charset=utf-8"
        Dim content As Byte()
        SyncLock gate
            File.AppendAllText(Path.Combine(data, "requests.log"), parts(0) & " " & url.Host & url.AbsolutePath & vbLf)
            Dim answer As String = Nothing
            Select Case url.Host & url.AbsolutePath
                Case "www.eqsl.cc/qslcard/SearchUser.cfm"
                    answer = SearchUser(form("Callsign"))
                Case "www.eqsl.cc/qslcard/importADIF.cfm"
                    answer = ImportAdif(form("ADIFData"))
                Case "www.eqsl.cc/qslcard/DownloadedFiles/AGMemberListDated.txt"
                    answer = Served("AGMemberListDated.txt")
                    type = "text/plain"
                Case "lotw.arrl.org/lotw-user-activity.csv"
                    answer = Served("lotw-user-activity.csv")
                    type = "text/csv"
                Case "clublog.org/realtime.php"
                    answer = Realtime(form)
                    type = "text/plain"
                Case "robot.hrdlog.net/NewEntry.aspx"
                    answer = NewEntry(form)
                    type = "text/xml"
                Case "www.hrdlog.net/Viewlogbook.aspx"
                    answer = ViewLogbook(form("User"))
            End Select
            If answer IsNot Nothing Then
                content = Encoding.UTF8.GetBytes(answer)
            ElseIf url.Host = "www.eqsl.cc" AndAlso url.AbsolutePath.StartsWith("/Graphics/") AndAlso url.AbsolutePath.EndsWith(".gif") Then
                ' A blank badge: a 1x1 transparent GIF.
                content = Convert.FromBase64String("R0lGODlhAQABAIAAAAAAAP///yH5BAEAAAAALAAAAAABAAEAAAIBRAA7")
                type = "image/gif"
            Else
                ' Any other host or path is answered 404 here, including pages the real sites
                ' serve.
                status = "404 Not Found"
                content = Encoding.UTF8.GetBytes("not found")
            End If
        End SyncLock
        Write(s, "HTTP/1.1 " & status & vbCrLf & "Content-Type: " & type & vbCrLf & "Content-Length: " & content.Length & vbCrLf &
              "Connection: close" & vbCrLf & vbCrLf)
        s.Write(content, 0, content.Length)
        s.Flush()
    End Sub

    Private Function Lines(name As String) As String()
        Dim p = Path.Combine(data, name)
        Return If(File.Exists(p), File.ReadAllLines(p).Where(Function(l) l.Trim() <> "").ToArray(), New String() {})
    End Function

    Private Function Served(name As String) As String
        Dim p = Path.Combine(data, name)
        Return If(File.Exists(p), File.ReadAllText(p), Nothing)
    End Function

    ''' <summary>The value of an ADIF field in a record, "" when it is not there.</summary>
    Private Function Field(record As String, name As String) As String
        Dim m = RegularExpressions.Regex.Match(record, "<" & name & ":(\d+)(:[^>]*)?>", RegularExpressions.RegexOptions.IgnoreCase)
        If Not m.Success Then Return ""
        Dim start = m.Index + m.Length
        Return record.Substring(start, Math.Min(Integer.Parse(m.Groups(1).Value), record.Length - start))
    End Function

    ''' <summary>The QSO records of an ADIF text: what follows the header, cut at each end of record.</summary>
    Private Function Records(adif As String) As String()
        Dim i = adif.IndexOf("<eoh>", StringComparison.OrdinalIgnoreCase)
        Dim body = If(i >= 0, adif.Substring(i + 5), adif)
        Return RegularExpressions.Regex.Split(body, "<eor>", RegularExpressions.RegexOptions.IgnoreCase).Where(Function(r) r.Trim() <> "").ToArray()
    End Function

    Private Function Accepted(record As String) As Boolean
        Return Field(record, "call") <> "" And Field(record, "qso_date") <> "" And Field(record, "time_on") <> ""
    End Function

    Private Function SearchUser(callsign As String) As String
        If Lines("eqsl-users.txt").Any(Function(l) String.Compare(l.Trim(), callsign, True) = 0) Then
            Return "<html><body>" & callsign & " is registered at eQSL.cc</body></html>"
        End If
        Return "<html><body>" & callsign & " is not registered yet at eQSL.cc</body></html>"
    End Function

    Private Function ImportAdif(adif As String) As String
        adif = If(adif, "")
        Dim user = Field(adif, "EQSL_USER")
        Dim pswd = Field(adif, "EQSL_PSWD")
        If Not Lines("eqsl-accounts.txt").Contains(user & "," & pswd) Then
            Return "<HTML><BODY>Error: No match on eQSL_User/eQSL_Pswd</BODY></HTML>"
        End If
        Dim all = Records(adif)
        Dim ok = all.Where(AddressOf Accepted).ToArray()
        ' Each accepted record is appended with no duplicate check, so the same QSO sent twice is
        ' stored and counted twice, whereas eQSL reports a repeated QSO as a duplicate.
        For Each r In ok
            File.AppendAllText(Path.Combine(data, "eqsl-uploads.adi"), r.Trim() & "<eor>" & vbLf)
        Next
        Return "<HTML><BODY>Result: " & ok.Length & " out of " & all.Length & " records added<BR></BODY></HTML>"
    End Function

    Private Function Realtime(form As Specialized.NameValueCollection) As String
        ' Only email, password and callsign are matched, against one exact line. The API key that
        ' ClubLog's realtime.php also requires is not read, so a missing or wrong key passes here.
        If Not Lines("clublog-accounts.txt").Contains(form("email") & "," & form("password") & "," & form("callsign")) Then
            Return "Login rejected: invalid email, password or callsign"
        End If
        Dim all = Records(If(form("adif"), ""))
        If all.Length <> 1 OrElse Not Accepted(all(0)) Then Return "Rejected: the adif must hold one QSO record"
        ' A repeated QSO is stored again and answered OK, where ClubLog answers Dupe.
        File.AppendAllText(Path.Combine(data, "clublog-uploads.adi"), all(0).Trim() & "<eor>" & vbLf)
        Return "OK"
    End Function

    Private Function NewEntry(form As Specialized.NameValueCollection) As String
        Dim reply = "<?xml version=""1.0"" ?><HrdLog xmlns=""http://xml.hrdlog.com""><NewEntry>"
        If Not Lines("hrdlog-accounts.txt").Contains(form("Callsign") & "," & form("Code")) Then
            Return reply & "<insert>0</insert><error>Invalid code for " & form("Callsign") & "</error></NewEntry></HrdLog>"
        End If
        Dim all = Records(If(form("ADIFData"), "")).Where(AddressOf Accepted).ToArray()
        For Each r In all
            File.AppendAllText(Path.Combine(data, "hrdlog-uploads.txt"),
                               form("Callsign") & vbTab & DateTime.UtcNow.ToString("yyyy-MM-dd HH:mm:ss") & vbTab & r.Trim() & vbLf)
        Next
        Return reply & "<insert>" & all.Length & "</insert></NewEntry></HrdLog>"
    End Function

    Private Function ViewLogbook(user As String) As String
        If Not Lines("hrdlog-accounts.txt").Any(Function(l) l.StartsWith(user & ",")) Then
            Return "<html><body>" & user & " is not a HRDLog user</body></html>"
        End If
        Dim last = Lines("hrdlog-uploads.txt").Select(Function(l) l.Split(vbTab(0))).Where(Function(c) c(0) = user).
            Select(Function(c) DateTime.SpecifyKind(DateTime.Parse(c(1), Globalization.CultureInfo.InvariantCulture), DateTimeKind.Utc)).
            DefaultIfEmpty(DateTime.MinValue).Max()
        Dim age As String = "never"
        If last > DateTime.MinValue Then
            Dim span = DateTime.UtcNow - last
            If span.TotalHours < 1 Then
                age = CInt(Math.Floor(span.TotalMinutes)) & " minutes ago"
            ElseIf span.TotalDays < 1 Then
                age = CInt(Math.Floor(span.TotalHours)) & " hours ago"
            ElseIf span.TotalDays < 31 Then
                age = CInt(Math.Floor(span.TotalDays)) & " days ago"
            ElseIf span.TotalDays < 365 Then
                age = CInt(Math.Floor(span.TotalDays / 30)) & " month(s) ago"
            Else
                age = CInt(Math.Floor(span.TotalDays / 365)) & " year(s) ago"
            End If
        End If
        Return "<html><body><h1>" & user & "</h1><p>Logbook update: " & age & "</p></body></html>"
    End Function
End Module
