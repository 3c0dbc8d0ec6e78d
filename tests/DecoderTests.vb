''' <summary>
''' Each decoder link: a new QSO that the decoder writes reaches the main window and the local log
''' (JT_Linker_Log.adi) through Timer1's polling.
''' </summary>
Public Class DecoderTests
    ''' <summary>
    ''' Each ADIF field is "&lt;name:length&gt;value"; only the call's length is computed, e.g.
    ''' "JA9NEW" gives "&lt;call:6&gt;JA9NEW", so time must have six characters to match
    ''' "&lt;time_on:6&gt;".
    ''' </summary>
    Private Shared Function Adif(call_ As String, time As String) As String
        Return "<call:" & call_.Length & ">" & call_ & " <gridsquare:4>QM05 <mode:3>FT8 <rst_sent:3>-10 <rst_rcvd:3>-12 " &
            "<qso_date:8>20261214 <time_on:6>" & time & " <qso_date_off:8>20261214 <time_off:6>" & time &
            " <band:3>20m <freq:9>14.075123 <station_callsign:6>JA1TST <my_gridsquare:4>PM95 <eor>" & vbCrLf
    End Function

    Private Shared Function LocalLog(f As Form1) As String
        ' The local log lives under XDG_DATA_HOME\MIDEVO\JT_Linker; a missing file reads as empty
        ' text, so polling predicates can call this before the first write.
        Dim p = Path.Combine(Environment.GetEnvironmentVariable("XDG_DATA_HOME"), "MIDEVO", "JT_Linker", "JT_Linker_Log.adi")
        Return If(File.Exists(p), File.ReadAllText(p), "")
    End Function

    ''' <summary>The remarks that the tests choose; the local log holds each of them once.</summary>
    Private Shared ReadOnly Remarks() As String = {"Remarks1List=TNX FB QSO,b,c,d,e,f,g,h", "Remarks1Default=TNX FB QSO",
        "Remarks2List=via UDP bar,b,c,d,e,f,g,h", "Remarks2Default=via UDP bar"}

    Private Shared Function Count(log As String, what As String) As Integer
        ' Escape makes "<", ":" and the other characters literal; the result counts
        ' non-overlapping occurrences.
        Return Text.RegularExpressions.Regex.Matches(log, Text.RegularExpressions.Regex.Escape(what)).Count
    End Function

    ''' <summary>Starts with the decoder's file holding one old QSO, then the decoder logs a new one.</summary>
    Private Shared Function Poll(key As String, file_ As String, header As String, first As String, newer As String, ParamArray ini() As String) As Form1
        Dim dir = NewFolder("dec-")
        Dim p = Path.Combine(dir, file_)
        ' The old QSO is written before the form starts, so it is already present when the link
        ' opens the file.
        File.WriteAllText(p, header & first)
        ' The "key=path" setting goes first, followed by any extra settings lines.
        Dim f = Start({key & "=" & p}.Concat(ini).ToArray())
        ' Before the append, the main window must not show the new call yet.
        Assert.NotEqual("JA9NEW", f.TextBox1.Text)
        File.AppendAllText(p, newer)
        ' Waiting ends once the new record has reached the local log, the last stop of the QSO's
        ' path.
        Pump(5000, until:=Function() LocalLog(f).Contains("JA9NEW"))
        Return f
    End Function

    ''' <summary>
    ''' JTDX and WSJT-X use the same file name, wsjtx_log.adi; each row gives the text the link's
    ''' status shows in GroupBox1.
    ''' </summary>
    <Theory>
    <InlineData("filePathJT65HFLog", "jt65hf_log.adi", "HF: O")>
    <InlineData("filePathWSJTXLogAdi", "wsjtx_log.adi", "JT-X: O")>
    <InlineData("filePathJTDXLogAdi", "wsjtx_log.adi", "DX: O")>
    <InlineData("filePathJTAlertLogAdi", "log.adi", "Al: O")>
    <InlineData("filePathJS8CallLogAdi", "js8call_log.adi", "JS: O")>
    Public Sub AdifLogSourceGivesItsNewQso(key As String, file_ As String, link As String)
        Dim f = Poll(key, file_, "ADIF Export" & vbCrLf & "<adif_ver:5>3.1.0" & vbCrLf & "<eoh>" & vbCrLf,
                     Adif("JA1OLD", "110000"), Adif("JA9NEW", "120000"))
        Assert.Contains(link, f.GroupBox1.Text)
        Assert.Equal("JA9NEW", f.TextBox1.Text)
        Assert.Equal("-10", f.TextBox4.Text)
        Assert.Equal("QM05", f.TextBox8.Text)
        Dim log = LocalLog(f)
        Close(f)
        Assert.Contains("<call:6>JA9NEW <qso_date:8>20261214", log)
        ' The QSO already in the file at start is not copied into the local log.
        Assert.DoesNotContain("JA1OLD", log)
    End Sub
    ''' <summary>
    ''' A JA contact after 15:00 UTC, seen in JST: the boxes show the next day once, however many
    ''' ALL.TXT lines (our call, his call, his report at column 36 behind a "*") match.
    ''' </summary>
    <Fact>
    Public Sub WsjtLogAndAllTxtGiveTheNewQso()
        ' Setting TZ and clearing TimeZoneInfo's cache makes local time JST (UTC+9), so 15:09 UTC
        ' on 14 December shows as 26/12/15 and 00:09J; Finally puts both back.
        Environment.SetEnvironmentVariable("TZ", "Asia/Tokyo")
        TimeZoneInfo.ClearCachedData()
        Try
            Dim dir = NewFolder("dec-")
            Dim all = Path.Combine(dir, "ALL.TXT")
            ' The first part is padded to 28 characters and followed by "*" and six spaces, so the
            ' message starts at column 36, e.g. "JA1TST JA9NEW -15".
            Dim rx = Function(hhmm As String, report As String) (hhmm & "  -10  0.1  1234").PadRight(28) & "*      " & ("JA1TST JA9NEW " & report).PadRight(40) & vbCrLf
            ' Two lines match the QSO; the report box must show -15, from the 1509 line, not R-14.
            File.WriteAllText(all, rx("1509", "-15") & rx("1510", "R-14"))
            ' The key argument carries the ALL.TXT setting, a line break and then the WSJT.LOG
            ' key, so one string holds both settings; Remarks adds the chosen remarks.
            Dim f = Poll("filePathWSJTAll=" & all & vbCrLf & "filePathWSJTLog", "WSJT.LOG", "",
                         "2026-12-14,11:00:00,JA1OLD,PM95,14.076,JT65" & vbCrLf, "2026-12-14,15:09:00,JA9NEW,QM05,14.076,JT65" & vbCrLf, Remarks)
            Assert.Contains("JT: O", f.GroupBox1.Text)
            Assert.Equal("JA9NEW", f.TextBox1.Text)
            Assert.Equal("QM05", f.TextBox8.Text)
            Assert.Equal("-15", f.TextBox5.Text)
            Assert.Equal("26/12/15", f.TextBox2.Text)
            Assert.Equal("00:09J", f.TextBox3.Text)
            Dim log = LocalLog(f)
            Close(f)
            ' The local log keeps the UTC date 20261214 and writes time_on as four digits, 1509,
            ' though WSJT.LOG gives seconds.
            Assert.Contains("<call:6>JA9NEW <qso_date:8>20261214 <qso_date_off:8>20261214 <time_on:4>1509", log)
            Assert.Contains("<band:3>20m", log)
            ' Two matching ALL.TXT lines still give a single record and a single remark.
            Assert.Equal(1, Count(log, "<call:6>JA9NEW"))
            Assert.Equal(1, Count(log, "TNX FB QSO"))
            Assert.Contains("<comment:10>TNX FB QSO <notes:11>via UDP bar <", log)
        Finally
            Environment.SetEnvironmentVariable("TZ", Nothing)
            TimeZoneInfo.ClearCachedData()
        End Try
    End Sub

    ''' <summary>Adds a QSO to the HB9HQX edition's database, making it with its table first.</summary>
    Public Shared Sub HqxInsert(db As String, hiscall As String, datetime As String)
        ' There are 34 columns, all created as text; the insert names no columns, so values bind
        ' by position and this order must match the table's.
        Dim cols = {"mycall", "mygrid", "mypwr", "hiscall", "dxcc", "grid", "datetime", "qsoduration", "qrghz", "band", "mode", "sent",
                    "rcvd", "comment", "adifexported", "mixwexported", "eqslexported", "qslsent", "qslrcvd", "eqslsent", "eqslrcvd",
                    "dateqslsent", "dateqslrcvd", "txqrghz", "name", "qth", "domain", "qslmanager", "county", "qslmsg",
                    "dateeqslsent", "dateeqslrcvd", "custom", "iota"}
        Using con As New System.Data.SQLite.SQLiteConnection("Data Source=" & db)
            con.Open()
            Dim cmd = con.CreateCommand()
            ' "if not exists" lets a second call add a row to the table the first call made.
            cmd.CommandText = "create table if not exists [JA1TST_PM95] (" & String.Join(", ", cols.Select(Function(c) c & " text")) & ")"
            cmd.ExecuteNonQuery()
            cmd.CommandText = "insert into [JA1TST_PM95] values (" & String.Join(", ", cols.Select(Function(c) "@" & c)) & ")"
            For Each c In cols
                ' Every parameter starts as an empty string; the lines below then overwrite only
                ' the fields the tests check.
                cmd.Parameters.AddWithValue("@" & c, "")
            Next
            cmd.Parameters("@mycall").Value = "JA1TST"
            cmd.Parameters("@hiscall").Value = hiscall
            ' The datetime is twelve digits, year through minute, e.g. "202612141100".
            cmd.Parameters("@datetime").Value = datetime
            cmd.Parameters("@qrghz").Value = "14.076"
            cmd.Parameters("@band").Value = "20m"
            cmd.Parameters("@mode").Value = "JT65"
            cmd.Parameters("@sent").Value = "-10"
            cmd.Parameters("@grid").Value = "QM05"
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub HqxDatabaseGivesTheNewQso()
        Dim dir = NewFolder("dec-")
        Dim db = Path.Combine(dir, "JT65-Log.sqlite")
        HqxInsert(db, "JA1OLD", "202612141100")
        ' The old QSO is in the database before the form starts.
        Dim f = Start("filePathHqxLog=" & db)
        Assert.Contains("HQX: O", f.GroupBox1.Text)
        HqxInsert(db, "JA9NEW", "202612141200")
        Pump(5000, until:=Function() f.TextBox1.Text = "JA9NEW")
        Assert.Equal("JA9NEW", f.TextBox1.Text)
        Assert.Equal("-10", f.TextBox4.Text)
        Dim log = LocalLog(f)
        Close(f)
        Assert.Contains("<call:6>JA9NEW <qso_date:8>20261214", log)
        ' The frequency comes from qrghz "14.076", so the ADIF length is 6.
        Assert.Contains("<band:3>20m <freq:6>14.076 <mode:4>JT65", log)
    End Sub

    Private Shared Function Edim(call_ As String, time As String) As String
        ' Fields are separated by semicolons; time is six digits, e.g. "120500".
        Return "20261214;" & time & ";20261214;" & time & ";" & call_ & ";22;-10;-12;QM05;20m;14074;;;" & vbCrLf
    End Function

    <Theory>
    <InlineData("filePathMSHVLogEdim", "MSHV: 1")>
    <InlineData("filePathMSHV2LogEdim", "X 2")>
    Public Sub MshvLogGivesEveryNewQsoOfOnePoll(key As String, link As String)
        ' This builds eight old records JA1OL0 to JA1OL7, with times "10" & i & "000", e.g. i = 3
        ' gives 103000.
        Dim old = String.Concat(Enumerable.Range(0, 8).Select(Function(i) Edim("JA1OL" & i, "10" & i & "000")))
        ' Both new QSOs are appended in one write, so a single poll must take both.
        Dim f = Poll(key, "mshvlog.edim", "", old, Edim("JA8NEW", "120000") & Edim("JA9NEW", "120500"), "checkFcnv=True")
        Assert.Contains(link, f.GroupBox1.Text)
        ' The boxes show JA8NEW, the first of the two new records.
        Assert.Equal("JA8NEW", f.TextBox1.Text)
        Assert.Equal("FT8", f.TextBox7.Text)
        Assert.Equal("14.074", f.TextBox6.Text)
        Dim log = LocalLog(f)
        Close(f)
        ' The ADIF carries the mode name and the frequency in MHz that the boxes show.
        Assert.Contains("<call:6>JA9NEW", log)
        Assert.Contains("<call:6>JA8NEW", log)
        ' Each record's 14074 becomes "14.074" in the ADIF, and the count of 2 shows both reached
        ' the log.
        Assert.Equal(2, Count(log, "<freq:6>14.074 <mode:3>FT8 "))
        ' The "JA1OL" prefix covers all eight old calls.
        Assert.DoesNotContain("JA1OL", log)
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub UdpLoggedQsoGivesTheQso(wrapped As Boolean)
        ' Next(1000) returns 0 to 999, so the port lies between 23000 and 23999.
        Dim port = 23000 + New Random().Next(1000)
        Dim f = Start({"UdpPort=" & port}.Concat(Remarks).ToArray())
        Assert.Contains("Udp: O", f.GroupBox1.Text)
        ' Two fields are spliced in before <eor>; the address length of 7 counts its space, "1-2-3
        ' X".
        Dim text = "<adif_ver:5>3.1.0<eoh>" & Adif("JA9NEW", "120000").Replace("<eor>", "<qth:5>Chiba <address:7>1-2-3 X <eor>")
        ' When wrapped, the record's <eor> and its line break are dropped, and the text becomes
        ' the "value" string of a JSON object.
        If wrapped Then text = "{""value"":""" & text.Replace("<eor>" & vbCrLf, "") & """}"
        Using u As New Net.Sockets.UdpClient()
            Dim b = System.Text.Encoding.UTF8.GetBytes(text)
            ' One datagram goes to the loopback address on the port the form was given.
            u.Send(b, b.Length, "127.0.0.1", port)
        End Using
        Pump(5000, until:=Function() f.TextBox1.Text = "JA9NEW")
        Assert.Equal("JA9NEW", f.TextBox1.Text)
        Dim log = LocalLog(f)
        Close(f)
        Assert.Contains("<call:6>JA9NEW <qso_date:8>20261214", log)
        ' One record for the QSO, each remark once.
        Assert.Equal(1, Count(log, "<call:6>JA9NEW"))
        Assert.Contains("<comment:10>TNX FB QSO <notes:11>via UDP bar <", log)
        ' The added qth and address fields reach the log as sent.
        Assert.Contains("<qth:5>Chiba <address:7>1-2-3 X ", log)
    End Sub
    <Fact>
    Public Sub LinkWizardSetsTheChosenFoldersAndMarksTheLinks()
        Dim dir = NewFolder("dec-")
        ' The three links point into a folder where none of the files exists yet, so JTAlert
        ' starts marked X.
        NewHome(Station.Concat({"Decoder10Enable=False", "filePathJTAlertLogAdi=" & Path.Combine(dir, "log.adi"),
                                "filePathMSHV2LogEdim=" & Path.Combine(dir, "mshvlog.edim"), "filePathWSJTLog=" & Path.Combine(dir, "WSJT.LOG")}).ToArray())
        Dim f As New Form1
        Run(Sub() f.Show())
        Assert.Contains("Al: X", f.GroupBox1.Text)
        ' The JTAlert and MSHV files appear only after start; the dialog handler then accepts each
        ' dialog, or closes it if it has none, and cancels numbered messages starting "'1" except
        ' steps 12, 17 and 18, until JTAlert shows O.
        File.WriteAllText(Path.Combine(dir, "log.adi"), "<eoh>" & vbCrLf & Adif("JA1OLD", "110000"))
        File.WriteAllText(Path.Combine(dir, "mshvlog.edim"), Edim("JA1OLD", "110000"))
        ' WSJT has written no QSO yet.
        File.WriteAllText(Path.Combine(dir, "WSJT.LOG"), "")
        ' The user links WSJT (step 12), MSHV2 (step 17) and JTAlert (step 18), and leaves the others for later.
        Pump(15000, Sub(d) If d.AcceptButton IsNot Nothing Then d.AcceptButton.PerformClick() Else d.Close(),
             Function(m) If(m.StartsWith("'1") AndAlso Not (m.StartsWith("'12:") Or m.StartsWith("'17:") Or m.StartsWith("'18:")), DialogResult.Cancel, DialogResult.OK),
             Function() f.GroupBox1.Text.Contains("Al: O"))
        ' WSJT is marked linked even though its file is still empty.
        Assert.Contains("JT: O", f.GroupBox1.Text)
        Assert.Contains("MSHV: X 2 , Al: O", f.GroupBox1.Text)
        Close(f)
        ' The next start finds the links in the settings file, WSJT's still without a QSO.
        Dim g As New Form1
        ' A new form reads the links back from the settings file written on Close.
        Run(Sub() g.Show())
        Assert.Contains("JT: O", g.GroupBox1.Text)
        Close(g)
    End Sub
End Class
