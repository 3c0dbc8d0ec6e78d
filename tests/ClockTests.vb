''' <summary>
''' Clock adjust: the DT of new decode lines is averaged and, outside the no-adjust band, sets the
''' PC clock, here the clock stand-in (stubs/clock) that records each setting in CLOCK_RECORD.
''' </summary>
Public Class ClockTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own record file in the temp folder, named by a fresh GUID in "N"
    ''' form, so settings recorded for another instance are not read back here.
    ''' </summary>
    Private ReadOnly rec As String = Path.Combine(Path.GetTempPath(), "clock-" & Guid.NewGuid().ToString("N") & ".txt")

    Public Sub New()
        ' Settings reads back this same path, so the variable is set in the constructor, before
        ' any test starts a form that could set the clock.
        Environment.SetEnvironmentVariable("CLOCK_RECORD", rec)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Setting the variable to Nothing removes it from the process environment, so later test
        ' classes start without a record path.
        Environment.SetEnvironmentVariable("CLOCK_RECORD", Nothing)
    End Sub

    Private Function Settings() As String()
        ' Until the first setting is recorded the file may not exist; an empty array then stands
        ' for "no settings", so count checks fail plainly instead of throwing.
        Return If(File.Exists(rec), File.ReadAllLines(rec), New String() {})
    End Function

    ''' <summary>
    ''' The no-adjust band is ±0.5 and the usable range ±2.0, so the theory's DTs 0.2, 1.0 and 3.0
    ''' fall one into each case: inside the band, outside it but usable, and out of range.
    ''' </summary>
    Private Shared ReadOnly Adjust() As String = {"ClockAdjEnable=True", "ClockAdjReset=True", "ClockAdjSampleMin=0", "ClockAdjSampleMax=4",
        "ClockAdjThMin=-0.5", "ClockAdjThMax=+0.5", "ClockAdjUseMin=-2.0", "ClockAdjUseMax=+2.0", "ClockAdjDToffset=0.0", "ClockAdjVisible=True"}

    ''' <summary>Marks (third field) of the clock window's log lines, oldest first.</summary>
    Private Shared Function Marks(f As Form1) As String()
        ' Single throws unless exactly one Form3 is owned, so a missing or doubled clock window
        ' fails the test here.
        Dim log = f.OwnedForms.OfType(Of Form3)().Single().TextBox1.Text
        ' In VB's Like, "#" matches one digit, so the pattern keeps lines that begin with two
        ' three-digit fields; Split(" "c)(2) takes the third field, and Reverse gives oldest
        ' first, e.g. lines ending "X", "O", "-" become {"-","O","X"}.
        Return log.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries).Where(Function(l) l Like "### ### *").
            Select(Function(l) l.Split(" "c)(2)).Reverse().ToArray()
    End Function

    ''' <summary>
    ''' Each row gives a decoder's log key, the log file to create, the key of its decode file and a
    ''' decode-line format with {0} for the DT; in the HQX row {0,5} right-aligns the DT in five
    ''' characters, and the second WSJT-X row repeats the first with a sample maximum of 64.
    ''' </summary>
    <Theory>
    <InlineData("filePathWSJTLog", "WSJT.LOG", "filePathWSJTAll", "1200 1 -10 {0} 1234 0 * CQ JA1ABC PM95")>
    <InlineData("filePathHqxLog", "JT65-Log.sqlite", "filePathHqxDt", "2026-12-14 12:00:00 JT65A -10 1234 {0,5} CQ JA1ABC PM95")>
    <InlineData("filePathJT65HFLog", "jt65hf_log.adi", "filePathJT65HFLogCsv", "2026-12-14,12:00,-10,1234,#,""{0}"",CQ JA1ABC PM95")>
    <InlineData("filePathWSJTXLogAdi", "wsjtx_log.adi", "filePathWSJTXAll", "261214_120000    14.074 Rx FT8    -10  {0} 1234 CQ JA1ABC PM95")>
    <InlineData("filePathWSJTXLogAdi", "wsjtx_log.adi", "filePathWSJTXAll", "261214_120000    14.074 Rx FT8    -10  {0} 1234 CQ JA1ABC PM95", "64")>
    <InlineData("filePathJTDXLogAdi", "wsjtx_log.adi", "filePathJTDXAll", "20261214_120000  -10  {0}  1234 ~ CQ JA1ABC PM95")>
    <InlineData("filePathMSHVLogEdim", "mshvlog.edim", "filePathMSHVAllTxt", "120000|-10|FT8|1234|{0}|CQ JA1ABC PM95")>
    <InlineData("filePathMSHV2LogEdim", "mshvlog.edim", "filePathMSHV2AllTxt", "120000  -10  {0}  1234 ~ CQ JA1ABC PM95")>
    Public Sub DecodesOutsideTheBandSetTheClockOnceInsideItNoneAndOutOfRangeAreLeftOut(linkKey As String, linkFile As String, allKey As String, format As String,
                                                                                      Optional maxSamples As String = "4")
        Dim dir = NewFolder("dt-")
        Dim all = Path.Combine(dir, "ALL.TXT")
        Dim link = Path.Combine(dir, linkFile)
        ' The decoder's log gets one old QSO in its own format, so the link finds an existing file
        ' when the form starts.
        If linkFile = "WSJT.LOG" Then
            File.WriteAllText(link, "2026-12-14,11:00:00,JA1OLD,PM95,14.076,JT65" & vbCrLf)
        ElseIf linkFile.EndsWith(".sqlite") Then
            DecoderTests.HqxInsert(link, "JA1OLD", "202612141100")
        ElseIf linkFile.EndsWith(".edim") Then
            ' MSHV's monthly ALL.TXT is found from its log folder: X\log\mshvlog.edim gives
            ' X\AllTxtMonthly\ALL_yyyy_MM.TXT.
            Directory.CreateDirectory(Path.Combine(dir, "log"))
            Directory.CreateDirectory(Path.Combine(dir, "AllTxtMonthly"))
            ' The MSHV log holds eight copies of one old record.
            File.WriteAllText(Path.Combine(dir, "log", linkFile), String.Concat(Enumerable.Repeat("20261214;110000;20261214;110000;JA1OLD;22;-10;-12;QM05;20m;14074;;;" & vbCrLf, 8)))
            link = dir & "\log\" & linkFile
            ' The monthly file name comes from DateTime.Now, so it follows the month the test runs
            ' in, not the dates written in the lines.
            all = Path.Combine(dir, "AllTxtMonthly", "ALL_" & DateTime.Now.ToString("yyyy_MM") & ".TXT")
        Else
            File.WriteAllText(link, "<eoh>" & vbCrLf & "<call:6>JA1OLD <qso_date:8>20261214 <time_on:6>110000 <eor>" & vbCrLf)
        End If
        ' For the MSHV format, line("0.1") gives "120000|-10|FT8|1234|0.1|CQ JA1ABC PM95" plus CR
        ' LF.
        Dim line = Function(dt As String) String.Format(format, dt) & vbCrLf
        File.WriteAllText(all, line("0.1"))
        ' The row's ClockAdjSampleMax entry comes after Adjust's own ClockAdjSampleMax=4 in the
        ' list.
        Dim f = Start(Adjust.Concat({linkKey & "=" & link, allKey & "=" & all, "ClockAdjSampleMax=" & maxSamples}).ToArray())
        ' CheckBox1 mirrors ClockAdjEnable, as ClockWindowButtonsSetTheClock... shows when
        ' clicking it sets the value to True.
        Assert.True(f.OwnedForms.OfType(Of Form3)().Single().CheckBox1.Checked)
        Dim sent = 0
        ' Each DT is appended alone, and the loop waits until the window shows one more mark
        ' before the next, so every line gets its own mark.
        For Each dt In {"1.0", "0.2", "3.0"}
            File.AppendAllText(all, line(dt))
            sent += 1
            Pump(5000, until:=Function() Marks(f).Length = sent)
        Next
        Assert.Equal({"-", "O", "X"}, Marks(f))
        Dim s = Settings()
        ' Three new lines lead to exactly one clock setting.
        Assert.Single(s)
        Dim asked = TimeSpan.Parse(s(0))
        ' The recorded value is a time of day that must lie 0.5 to 4 seconds behind the moment of
        ' this check.
        Assert.InRange((DateTime.Now.TimeOfDay - asked).TotalSeconds, 0.5, 4)
        Close(f)
    End Sub

    <Fact>
    Public Sub ClockWindowButtonsSetTheClockClearTheLogAndCreateTheLogFile()
        Dim f = Start("ClockAdjVisible=True")
        Dim w = f.OwnedForms.OfType(Of Form3)().Single()
        Assert.True(w.Visible)
        Dim before = DateTime.Now.TimeOfDay
        w.Button1.PerformClick()
        w.Button2.PerformClick()
        Dim s = Settings()
        Assert.Equal(2, s.Length)
        ' The first setting lies 0.5 to 2 seconds before the time read ahead of the clicks, and
        ' the second as far after it, so Button1 sets the clock back and Button2 forward.
        Assert.InRange((before - TimeSpan.Parse(s(0))).TotalSeconds, 0.5, 2)
        Assert.InRange((TimeSpan.Parse(s(1)) - before).TotalSeconds, 0.5, 2)

        ' A nonzero counter makes Button3's reset to 0 visible.
        f.Ncounter = 12
        w.TextBox1.Text = "old lines"
        w.Button3.PerformClick()
        Assert.Equal(0, f.Ncounter)
        Assert.DoesNotContain("old lines", w.TextBox1.Text)

        Run(Sub() Click(w.CheckBox1))
        Assert.Equal("True", f.ClockAdjEnable)
        Click(w.CheckBox2)
        ' The expected value is read from the box after the click, so the check holds whichever
        ' state CheckBox2 started in.
        Assert.Equal(If(w.CheckBox2.Checked, "True", "False"), f.ClockAdjReset)
        Click(w.CheckBox3)
        Assert.Equal("True", f.ClockAdjCreateLog)
        Assert.True(File.Exists(f.ClockAdjLogfilePath))
        Close(f)
        ' The settings are checked after Close, once the form has written its file.
        Assert.Contains("ClockAdjEnable=True", IniText())
        Assert.Contains("ClockAdjCreateLog=True", IniText())
    End Sub
End Class
