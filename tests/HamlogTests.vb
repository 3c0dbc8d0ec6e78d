''' <summary>sendHamlog drives the HAMLOG stand-in (stubs/hamlog) through user32.</summary>
Public Class HamlogTests
    Implements IDisposable

    ''' <summary>
    ''' The record file is per instance, named by a fresh GUID, like the clock tests' file.
    ''' </summary>
    Private ReadOnly rec As String = Path.Combine(Path.GetTempPath(), "hamlog-" & Guid.NewGuid().ToString("N") & ".txt")

    Public Sub New()
        Environment.SetEnvironmentVariable("HAMLOG_RECORD", rec)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("HAMLOG_RECORD", Nothing)
    End Sub

    ''' <summary>Fills the sample QSO (Test), then sends it again (Resend) as the user does.</summary>
    Private Function Resend(f As Form1, Optional call_ As String = Nothing) As String()
        ' Button3 fills the sample QSO; an optional call replaces the sample call before Button1
        ' sends it, and the record is read only after the form is closed.
        f.Button3.PerformClick()
        If call_ IsNot Nothing Then f.TextBox1.Text = call_
        Run(Sub() f.Button1.PerformClick())
        Close(f)
        Return If(File.Exists(rec), File.ReadAllLines(rec), New String() {})
    End Function

    Private Shared Function Commands(lines() As String) As String()
        ' For lines starting "MSG " this keeps the second and third fields, e.g. "MSG 15
        ' 0x01030000 x" gives "15 0x01030000".
        Return lines.Where(Function(l) l.StartsWith("MSG ")).Select(Function(l) String.Join(" ", l.Split(" "c).Skip(1).Take(2))).ToArray()
    End Function

    <Fact>
    Public Sub ResendClearsPutsSearchesAndSavesWithTheMessageBox()
        Dim f = Start()
        Dim lines = Resend(f, "JA1ABC")
        Assert.Equal({"16 0x01020000", "15 0x01030000", "115 0x00020000", "15 0x01020000", "18 0x01060000"}, Commands(lines))
        ' Substring(4) drops the first four characters of the last record line, and the rest is
        ' split on "|" into the QSO's fields.
        Dim qso = lines.Last().Substring(4).Split("|"c)
        Assert.Equal("JA1ABC", qso(0))
        Assert.Equal("J  ", qso(9))
        Assert.Equal("0", qso(14))
        Assert.Equal(f.Label12.Text, qso(13))
    End Sub

    <Fact>
    Public Sub SaveWithoutBoxAndNoEntitySearch()
        Dim f = Start("checkEntitySearch=False", "checkOFsave=True", "checkOFsaveMSG=False")
        Assert.False(f.CheckBox3.Checked)
        Dim lines = Resend(f)
        ' With entity search off, no "115" message is sent, and the other commands carry different
        ' second values.
        Assert.Equal({"16 0x00020000", "15 0x00030000", "15 0x00020000", "18 0x000A0000"}, Commands(lines))
    End Sub

    <Fact>
    Public Sub DxPollsUntilQthSearchMaxThenShowsTheTimeoutNotice()
        ' With a 100 interval and a maximum of 300, the search message is sent three times, and
        ' the notice then names the 300mS limit.
        Dim f = Start("checkOFDX=True", "QthSearchInterval=100", "QthSearchMax=300")
        f.Button3.PerformClick()
        Dim shown = Notices(Sub() f.Button1.PerformClick())
        Close(f)
        Dim lines = File.ReadAllLines(rec)
        Dim c = Commands(lines)
        Assert.Equal(3, c.Count(Function(x) x = "115 0x01020000"))
        Assert.Equal("8", lines.Last().Split("|"c)(14))
        Assert.Contains(shown, Function(t) t.StartsWith("エンティティサーチがタイムアウトです(300mS)"))
    End Sub

    <Fact>
    Public Sub Dc12TakesTheStatusFromHamlogAndSendsNoStatusLine()
        Dim f = Start("checkUseHamlogDC12=True")
        Dim lines = Resend(f)
        Dim c = Commands(lines)
        Assert.Equal("115 0x00020000", c(0))
        Dim put = lines.Where(Function(l) l.StartsWith("MSG 15 ")).Last()
        ' VB strings have no escapes, so "\n" here is a backslash and an n, exactly as they appear
        ' in the record line.
        Assert.EndsWith("\n" & f.Label12.Text & "\n", put)
        Assert.Equal("", lines.Last().Split("|"c)(14))
    End Sub

    <Fact>
    Public Sub HamlogNotRunningShowsItsMessageAndSendsNothing()
        ' Clearing the variable before start leaves the form without a HAMLOG to find.
        Environment.SetEnvironmentVariable("HAMLOG_RECORD", Nothing)
        Dim f = Start()
        f.Button3.PerformClick()
        Run(Sub() f.Button1.PerformClick())
        Assert.Contains(Messages, Function(m) m.StartsWith("'03: HamLog が見つかりません"))
        Close(f)
        Assert.False(File.Exists(rec))
    End Sub

    <Fact>
    Public Sub SecondLetterIsNFor8JStationsWhenSet()
        ' With "JE " as the default letters, the call 8J1RL must get "JN".
        Dim f = Start("set2ndLetterNif8J8N=True", "defaultQslLetters=JE ")
        Dim lines = Resend(f, "8J1RL")
        Assert.Equal("JN", lines.Last().Split("|"c)(9))
    End Sub
End Class
