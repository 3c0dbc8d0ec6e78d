' Watches two sources of decode timing and two sources of finished contacts. For clock adjustment,
' HQXDTprocess and JT65DTprocess take the newest line from the HQX DT file or the JT65-HF CSV log.
' They push its DT value into the shared window dtdata, average the last divs samples and, when
' the average leaves the allowed band, assign a corrected time of day to TimeString. For logging,
' HQXprocess and JS8Callprocess take the newest QSO from the HQX log or the JS8Call ADIF file,
' fill the form's boxes and pass it on through setRemarks and sendLog. Every method is meant to be
' called repeatedly and acts only when the newest line or record differs from the one remembered
' in Olds, hqxOlds or the Old* fields. The first DT call after ClockAdj1stFlg or hqxClockAdj1stFlg
' is set only records that baseline line and reloads the saved adjust log.
Imports System.Data.SQLite
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic.FileIO
Imports System.Net.NetworkInformation

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Number of trailing lines requested from GetFileData; both DT methods treat index buffSize -
    ''' 1 as the newest line, so it must be at least 1.
    ''' </summary>
    Public buffSize As Integer
    Public filePathJT65HFLogCsv As String
    Public filePathHqxDt As String
    Public filePathJS8CallLogAdi As String
    ''' <summary>
    ''' Set by JaStation; when True the shown date and time are converted from UTC to local time and
    ''' the time gets the suffix "J" instead of "U".
    ''' </summary>
    Dim JSTflag As Boolean
    ''' <summary>
    ''' Last HQX QSO shown; HQXprocess stops early when date, time and call all equal these, so one
    ''' record is not sent twice.
    ''' </summary>
    Public OldCALL4 As String
    Public OldQSO_DATE4 As String
    Public OldTIME_ON4 As String
    ''' <summary>
    ''' Same duplicate guard for JS8Call, used by JS8Callprocess with the New*9 values.
    ''' </summary>
    Dim OldCALL9 As String
    Dim OldQSO_DATE9 As String
    Dim OldTIME_ON9 As String
    Dim NewCALL9 As String
    Dim NewQSO_DATE9 As String
    Dim NewTIME_ON9 As String
    Dim NewTIME_OFF As String
    ''' <summary>
    ''' Shown in place of the mode by JS8Callprocess when checkSubM is True and this is not empty.
    ''' </summary>
    Dim NewSUBMODE As String
    ''' <summary>
    ''' Date, times and band of the QSO about to be sent, copied from the source-specific values
    ''' just before setRemarks and sendLog.
    ''' </summary>
    Dim AdifQsoDate As String
    Dim AdifTimeOn As String
    Dim AdifTimeOff As String
    Dim AdifBand As String
    ''' <summary>
    ''' Status texts of each source, joined into the GroupBox1 caption by both QSO methods.
    ''' </summary>
    Public LinkWSJT As String
    Public LinkWSJTX As String
    Public LinkJT65HF As String
    Public LinkHQX As String
    Public LinkJTDX As String
    Public LinkMSHV As String
    Public LinkMSHV2 As String
    Public LinkJTAlert As String
    Public LinkJS8Call As String
    Public LinkUdp As String
    ''' <summary>
    ''' When True, counter rises by one after each QSO passed to sendLog.
    ''' </summary>
    Public useCounter As Boolean
    Public checkSubM As Boolean
    Public counter As Integer
    ''' <summary>
    ''' Copied into Decoder to record which source supplied the last QSO.
    ''' </summary>
    Public Decoder3old4 As String
    Public Decoder9 As String
    Public Decoder As String
    Public GBtytle As String
    ''' <summary>
    ''' Newest JT65-HF CSV line and newest HQX DT line already handled; a line equal to these is not
    ''' averaged again.
    ''' </summary>
    Dim Olds As String
    Dim hqxOlds As String
    ''' <summary>
    ''' Average DT kept between calls; the "T" and "X" cases do not recompute it, so their status
    ''' lines print the previous average.
    ''' </summary>
    Dim dtave As Single
    ''' <summary>
    ''' When "True", divs drops to 0 after every adjustment, so the next one waits for more than
    ''' ComboBox5 fresh samples.
    ''' </summary>
    Public ClockAdjReset As String
    ''' <summary>
    ''' While True, the next DT call only takes the current newest line as a baseline and reloads
    ''' the adjust log; it then sets itself False.
    ''' </summary>
    Public ClockAdj1stFlg As Boolean
    Public hqxClockAdj1stFlg As Boolean
    ''' <summary>
    ''' When "True", each status line is appended to ClockAdjLogfilePath in Shift_JIS, which is code
    ''' page 932, the encoding used to read the file back.
    ''' </summary>
    Public ClockAdjCreateLog As String
    Public ClockAdjLogfilePath As String

    ''' <summary>
    ''' Status letters written to the log: T no DT in the line, X DT outside ComboBox3..ComboBox4, @
    ''' too few samples, O average inside the band, + or - clock moved forward or back.
    ''' </summary>
    Private Sub HQXDTprocess()
        Dim CaFlag As String = " "
        Dim punct, dtt As String
        Dim dtTime As DateTime
        Dim dtAbs As Single

        ' ComboBox7 seconds as a time on today's date; subtracting midnight later turns it into a
        ' fixed offset added to every adjusted time. Example: "0.5" gives an offset of 0.5 s.
        Dim okDt As DateTime = DateTime.Parse("0:0:" + Convert.ToSingle(SetupForm.ComboBox7.Text).ToString)
        Dim dts As String = "0.00"
        ' Today's midnight, so Now minus this value is the time of day as a TimeSpan.
        Dim oktimeSpan As DateTime = DateTime.Parse("0:0:0")
        Dim j, bufCount As Integer
        Dim bufArray(256) As String
        Dim elapsTimeMs As String = " "
        Dim clockAdjTimeSpan As System.TimeSpan
        Dim okovTimeSpan As System.TimeSpan
        Dim ovOkTimeSpan As System.TimeSpan
        Dim DTsignHead As String = ""
        Dim DTsignStr As String = ""
        Dim sign As String = ""
        Dim AdjTime As String
        Try
            Dim Enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
            '経過時間の計測
            Dim sw As Stopwatch = Stopwatch.StartNew()
            sw.Stop()
            sw.Reset()
            sw.Start()

            bufCount = buffSize
            punct = " "
            bufArray = GetFileData(filePathHqxDt, bufCount)
            ' An empty newest line means the file has nothing yet, so the call does nothing.
            If bufArray(bufCount - 1) <> String.Empty Then
                If hqxClockAdj1stFlg = True Then
                    hqxClockAdj1stFlg = False
                    hqxOlds = bufArray(bufCount - 1)
                    If File.Exists(ClockAdjLogfilePath) Then
                        ' Each read line is put in front of the box text, so the file's last line
                        ' ends up on top, matching the newest-first order of later lines.
                        Using sr As New StreamReader(ClockAdjLogfilePath, System.Text.Encoding.GetEncoding(932))
                            While sr.Peek() > -1
                                'メッセージボックスに書き込み
                                SetupForm.TextBox1.Text = sr.ReadLine() + vbCrLf + SetupForm.TextBox1.Text
                            End While
                        End Using
                    End If
                    ' Runs after the baseline is taken and the saved log is shown, on the first
                    ' call only.
                    SetupForm.clearLog()
                Else
                    If bufArray(bufCount - 1) <> hqxOlds Then
                        ' Window length is re-read on every new line, so a changed ComboBox6
                        ' applies at once; dtdata must hold at least this many entries.
                        sumSize = Convert.ToInt32(SetupForm.ComboBox6.Text)
                        hqxOlds = bufArray(bufCount - 1)
                        ' DT is read from the fixed-width columns starting at zero-based index 35,
                        ' five characters. Spaces are then stripped, so " -0.3" becomes "-0.3". A
                        ' line shorter than 40 characters throws and ends in the catch block.
                        dtt = bufArray(bufCount - 1).Substring(35, 5)
                        Dim contentsToRemove = New Char() {" "}
                        For Each ch As Char In contentsToRemove
                            dtt = dtt.Replace(ch.ToString(), "")
                        Next
                        Dim d As DateTime = DateTime.Now
                        ' Wraps after 999 so the D3 counter stays three digits.
                        Ncounter = Ncounter + 1
                        If (Ncounter > 999) Then
                            Ncounter = 0
                        End If
                        ' A lone "-" means the line carries no DT: nothing is averaged and the
                        ' elapsed column shows 0.00.
                        If dtt = "-" Then
                            clockAdjTimeSpan = DateTime.Now.Subtract(oktimeSpan)
                            CaFlag = "T"
                            elapsTimeMs = "0.00"
                        Else
                            ' The DT text is converted to a number for this test; values outside
                            ' the inclusive ComboBox3..ComboBox4 range get status X and never
                            ' enter the window.
                            If dtt >= Convert.ToSingle(SetupForm.ComboBox3.Text) And dtt <= Convert.ToSingle(SetupForm.ComboBox4.Text) Then
                                ' Shifts the window up one place, dropping the oldest. For sumSize
                                ' 4, j runs 0 to 2 and moves entry 2 to 3, 1 to 2 and 0 to 1; the
                                ' new value then goes into entry 0.
                                For j = 0 To sumSize - 2
                                    dtdata(sumSize - 1 - j) = dtdata(sumSize - 2 - j)
                                Next j
                                dtdata(0) = Convert.ToSingle(dtt)

                                ' divs counts usable samples up to sumSize, and only the first
                                ' divs entries are averaged, so values left over from before a
                                ' reset are ignored. Example: divs 2 holding 0.4 and 0.2 gives
                                ' dtsum 0.6 and dtave 0.3.
                                divs = divs + 1
                                If divs > sumSize Then divs = sumSize
                                dtsum = 0.0
                                For j = 0 To divs - 1
                                    dtsum = dtsum + dtdata(j)
                                Next j
                                dtave = dtsum / divs
                                ovOkTimeSpan = okDt.Subtract(oktimeSpan)
                                ' Adjustment needs strictly more than ComboBox5 samples; otherwise
                                ' status @.
                                If divs > Convert.ToInt32(SetupForm.ComboBox5.Text) Then
                                    ' Exclusive bounds: an average strictly between ComboBox1 and
                                    ' ComboBox2 counts as good (status O) and the clock is left
                                    ' alone.
                                    If dtave > Convert.ToSingle(SetupForm.ComboBox1.Text) And dtave < Convert.ToSingle(SetupForm.ComboBox2.Text) Then
                                        clockAdjTimeSpan = DateTime.Now.Subtract(oktimeSpan)
                                        clockAdjTimeSpan = clockAdjTimeSpan.Add(ovOkTimeSpan)
                                        CaFlag = "O"
                                    Else
                                        ' The correction runs against the sign of the average: a
                                        ' positive average moves the time back by dtAbs, and a
                                        ' zero or negative one moves it forward by its absolute
                                        ' value.
                                        If dtave > 0 Then
                                            dtAbs = dtave
                                            CaFlag = "-"
                                        Else
                                            dtAbs = -dtave
                                            CaFlag = "+"
                                        End If
                                        If CaFlag = "-" Then
                                            dts = Convert.ToString(dtAbs)
                                            ' DateTime.Parse needs dtAbs below 60 and written in
                                            ' plain decimal form.
                                            dtTime = DateTime.Parse("0:0:" + dts)
                                            ' Both parsed values carry today's date, so Now minus
                                            ' dtTime is the time of day less dtAbs seconds. Example:
                                            ' at 12:34:56.50 with dtave 0.35 this gives
                                            ' 12:34:56.15.
                                            clockAdjTimeSpan = DateTime.Now.Subtract(dtTime)
                                        Else
                                            dts = Convert.ToString(dtAbs)
                                            dtTime = DateTime.Parse("0:0:" + dts)
                                            okovTimeSpan = dtTime.Subtract(oktimeSpan)
                                            ' Now minus midnight is the time of day, and adding
                                            ' okovTimeSpan moves it forward by dtAbs seconds.
                                            ' Example: at 12:34:56.50 with dtave -0.35 this gives
                                            ' 12:34:56.85.
                                            clockAdjTimeSpan = DateTime.Now.Subtract(oktimeSpan)
                                            clockAdjTimeSpan = clockAdjTimeSpan.Add(okovTimeSpan)
                                        End If
                                        ' The ComboBox7 offset is added in both directions.
                                        ' Continuing the example above with an offset of 0.5 gives
                                        ' 12:34:56.65.
                                        clockAdjTimeSpan = clockAdjTimeSpan.Add(ovOkTimeSpan)
                                        ' Assigning TimeString from the imported DateAndTime
                                        ' module sets the system time of day, which needs
                                        ' administrator rights; the catch block's message covers
                                        ' that failure.
                                        TimeString = clockAdjTimeSpan.ToString()
                                        ' With the reset on, the window must refill past the
                                        ' ComboBox5 threshold before another adjustment.
                                        If ClockAdjReset = "True" Then
                                            divs = 0
                                        End If
                                    End If
                                Else
                                    ' This time of day is not printed; status @ uses the
                                    ' placeholder column.
                                    clockAdjTimeSpan = DateTime.Now.Subtract(oktimeSpan)
                                    CaFlag = "@"
                                End If
                            Else
                                clockAdjTimeSpan = DateTime.Now.Subtract(oktimeSpan)
                                CaFlag = "X"
                            End If
                            ' The elapsed Double is stored as its text, then cut to four
                            ' characters when printed.
                            sw.Stop()
                            elapsTimeMs = sw.Elapsed.TotalMilliseconds
                        End If
                        ' Sign prefix for the average: "+" for non-negative, blank when it rounds
                        ' to 0.0, and none for negative values, which already carry "-". Example:
                        ' 0.36 prints "+0.4", 0.04 prints " 0.0", -0.2 prints "-0.2".
                        If dtave >= 0 Then
                            DTsignHead = "+"
                        End If
                        If dtave.ToString("F1") = "0.0" Then
                            DTsignHead = " "
                        End If
                        If dtsum >= 0 Then
                            DTsignStr = "+"
                        End If
                        If dtsum.ToString("F1") = "0.0" Then
                            DTsignStr = " "
                        End If
                        ' A missing DT prints as "*.*" with a blank sign; a positive DT gets "+"
                        ' so that signed and unsigned values line up.
                        If dtt = "-" Then
                            sign = " "
                            dtt = "*.*"
                        Else
                            If dtt.Substring(0, 1) = "-" Then
                            Else
                                sign = "+"
                            End If
                        End If
                        '調整が不要な場合は時刻表示対象を"-"と置き換え一度表示すませる。
                        If CaFlag = "+" Or CaFlag = "-" Then
                            ' The "000" padding keeps Substring from throwing when the text is
                            ' short. Example: a TimeSpan text of 12:34:56.1500000 becomes
                            ' 12:34:56.15, and an elapsed time of 0.5 becomes
                            ' 0.50.
                            AdjTime = Ncounter.ToString("D3") + " " + Convert.ToInt32(divs).ToString("D3") + " " + CaFlag + " " + d.ToString("HH:mm:ss.ff") + " " + (clockAdjTimeSpan.ToString() + "000").Substring(0, 11) + " " + DTsignHead + dtave.ToString("F1") + " " + "hqx" + "  " + sign + dtt + " " + (elapsTimeMs + "000").Substring(0, 4) + " " + bufArray(bufCount - 1) + vbCrLf
                        Else
                            ' For every status other than + and -, the adjusted-time column
                            ' becomes a placeholder of the same eleven-character width.
                            AdjTime = Ncounter.ToString("D3") + " " + Convert.ToInt32(divs).ToString("D3") + " " + CaFlag + " " + d.ToString("HH:mm:ss.ff") + " " + "--:--:--.--" + " " + DTsignHead + dtave.ToString("F1") + " " + "hqx" + "  " + sign + dtt + " " + (elapsTimeMs + "000").Substring(0, 4) + " " + bufArray(bufCount - 1) + vbCrLf
                        End If
                        '単純復号時刻ログ出力
                        If ClockAdjCreateLog = "True" Then
                            ' Appends in Shift_JIS, matching the code page 932 read on the first
                            ' call.
                            File.AppendAllText(ClockAdjLogfilePath, AdjTime, Enc)
                        End If
                        'メッセージボックスに書き込み
                        SetupForm.TextBox1.Text = AdjTime + SetupForm.TextBox1.Text
                        ' Clears the stopwatch; the next call restarts it anyway.
                        sw.Reset()
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any failure here, including a refused time change, ends up here; divs is cleared so
            ' averaging starts over.
            System.Media.SystemSounds.Exclamation.Play()
            MsgBox("Clock Adjust を使うには管理者権限で起動し直してください。" + vbCrLf _
                 + "OKをクリックするとDT平均値をクリアして復帰します。" + vbCrLf + vbCrLf _
                 + "エラーの詳細は以下の通りです。" + vbCrLf _
                 + "処理： HQXDTProcess" + vbCrLf _
                 + "発生： " + ex.Source + vbCrLf _
                 + "トレース： " + ex.StackTrace + vbCrLf _
                 + "説明： " + ex.Message, vbCritical, "例外 No." & Err.Number.ToString)
            divs = 0
            Exit Sub
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Shows and sends the newest HQX QSO: after GetHQX it checks the New*4 values against the last
    ''' QSO shown, fills the boxes, converts to local time when JaStation allows, then runs
    ''' setRemarks, setTextBoxToVar and sendLog. Any exception leads to the Setup screen.
    ''' </summary>
    Private Sub HQXprocess()

        Dim bufCount As Integer

        Try
            bufCount = buffSize

            GetHQX(filePathHqxLog, bufCount)
            ' A change in any one of date, time or call counts as a new QSO.
            If NewQSO_DATE4 = OldQSO_DATE4 And NewTIME_ON4 = OldTIME_ON4 And NewCALL4 = OldCALL4 Then
                Exit Sub
            End If
            ' Setting TopMost on and off brings the form to the front without keeping it above
            ' other windows.
            TopMost = True
            TopMost = False
            OldQSO_DATE4 = NewQSO_DATE4
            OldTIME_ON4 = NewTIME_ON4
            OldCALL4 = NewCALL4
            TextBox1.Text = NewCALL4
            ' Mid is one-based: a yyyyMMdd date becomes yy/MM/dd, and a time starting "0930"
            ' becomes "09:30U".
            TextBox2.Text = Mid(NewQSO_DATE4, 3, 2) + "/" + Mid(NewQSO_DATE4, 5, 2) + "/" + Mid(NewQSO_DATE4, 7, 2)
            TextBox3.Text = Mid(NewTIME_ON4, 1, 2) + ":" + Mid(NewTIME_ON4, 3, 2) + "U"
            ' Must run before the JST test, as it sets JSTflag.
            JaStation()
            If JSTflag = True Then
                ' Rebuilds "20yy/MM/dd HH:mm"; the parsed value has an unspecified kind, which
                ' ToLocalTime treats as UTC. Example: on a UTC+9 machine 09:30U becomes 18:30J,
                ' and the date moves forward when this passes midnight.
                Dim dstJ As Date = DateTime.Parse("20" + TextBox2.Text + " " + Mid(TextBox3.Text, 1, 5)).ToLocalTime
                ' Mid(..., 3, 8) drops the century again, giving yy/MM/dd.
                TextBox2.Text = Mid(dstJ.ToString("yyyy/MM/dd"), 3, 8)
                If Mid(dstJ.ToString("HH:mm:ss"), 3, 1) = ":" Then
                    TextBox3.Text = Mid(dstJ.ToString("HH:mm:ss"), 1, 5) + "J"
                Else
                    TextBox3.Text = "0" + Mid(dstJ.ToString("HH:mm:ss"), 1, 4) + "J"
                End If
            End If
            TextBox4.Text = NewRST_SENT
            TextBox5.Text = NewRST_RCVD
            ' Only yellow boxes take frequency and mode from the log; with checkkHz set, the
            ' frequency first goes through zeroSupFreq.
            If TextBox6.BackColor = Color.Yellow Then
                If checkkHz = True Then
                    NewFREQ = zeroSupFreq(NewFREQ)
                End If
                TextBox6.Text = NewFREQ
            End If
            If TextBox7.BackColor = Color.Yellow Then
                TextBox7.Text = NewMODE
            End If
            TextBox8.Text = NewGRID
            TextBox11.Text = NewNAME
            TextBox12.Text = NewQTH
            Decoder = Decoder3old4
            GBtytle = "HQX"
            ' The caption names the source in use and lists every link status.
            GroupBox1.Text = GBtytle + " " + "(HF: " + LinkJT65HF + " , JT: " + LinkWSJT + " , HQX: " + LinkHQX + " , JT-X: " + LinkWSJTX + " , DX: " + LinkJTDX + " , MSHV: " + LinkMSHV + " " + LinkMSHV2 + " , Al: " + LinkJTAlert + " , JS: " + LinkJS8Call + " , Udp: " + LinkUdp + ")"

            ' These must be set before setRemarks and sendLog, which run after them.
            AdifQsoDate = NewQSO_DATE4
            AdifTimeOn = NewTIME_ON4
            AdifTimeOff = NewTIME_OFF
            AdifBand = NewBAND
            setRemarks()
            ' The database row is not ADIF: the record for the local log and the uploads comes from the boxes.
            setTextBoxToVar()
            Adif1.band = AdifBand
            'Adifファイルの書き出し
            sendLog()
            ' The count goes up only after sendLog returns without an exception.
            If useCounter = True Then
                counter = counter + 1
            End If
            ' Called again after sending, so the remarks follow the updated counter.
            setRemarks()
        Catch ex As Exception
            System.Media.SystemSounds.Exclamation.Play()
            ' The No button is the default; either answer ends in StartSetup, and Yes shows the
            ' exception details first.
            Dim res As DialogResult = MessageBox.Show("JT65-HF_HB9HQXのログファイルが以下のいずれかの状況です。" + vbCrLf _
                + "　　- ログが一つも作成されていない。" + vbCrLf _
                + "　　- ログに異常な文字が含まれている。" + vbCrLf _
                + "　　- ログが壊れている。" + vbCrLf + vbCrLf _
                + "エラーの詳細を表示しますか？" + vbCrLf + vbCrLf _
                + "「はい」をクリックするとエラーの詳細を表示します。" + vbCrLf + vbCrLf _
                + "「いいえ」をクリックするとSetup画面を表示します。" + vbCrLf,
                     "エラー", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button2)
            '何かボタンが押されたとき、押されたボタンによって処理を分岐する
            If res = DialogResult.Yes Then 'Yesが選択された時
                MsgBox("エラーの詳細は以下の通りです。" + vbCrLf _
                    + "「OK」をクリックするとSetup画面を表示します。" + vbCrLf + vbCrLf _
                    + "処理： HQXprocess" + vbCrLf _
                    + "発生： " + ex.Source + vbCrLf _
                    + "トレース： " + ex.StackTrace + vbCrLf _
                    + "説明： " + ex.Message, vbCritical, "例外 No." & Err.Number.ToString)
            ElseIf res = DialogResult.No Then 'Noが選択された時
            End If
            StartSetup()
            Exit Sub
        Finally
        End Try
    End Sub
    ''' <summary>
    ''' Returns UploadAdifData unchanged.
    ''' </summary>
    Private Function hrdlogMakeAdif() As String
        hrdlogMakeAdif = UploadAdifData
        Exit Function
    End Function

    ''' <summary>
    ''' Acts only when Label10 reads "(EXT)": JST is used and CheckBox10 cleared when ChkJaStation
    ''' returns True, otherwise JST is off and CheckBox10 checked. In any other state JSTflag and
    ''' CheckBox10 keep their previous values.
    ''' </summary>
    Private Sub JaStation()
        If Label10.Text = "(EXT)" Then
            JSTflag = False
            CheckBox10.Checked = True
            If ChkJaStation() = True Then
                JSTflag = True
                CheckBox10.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows and sends the newest JS8Call QSO, taken as the last complete ADIF record of the log
    ''' file, using the same duplicate guard, box filling and sending steps as HQXprocess, plus
    ''' optional submode display.
    ''' </summary>
    Private Sub JS8Callprocess()
        Dim bfLine As DateTime
        Dim jsAdifCSList As String = ""
        Dim jsAdifSList As String = ""
        Dim jsAdifList() As String = {"", ""}
        Dim jsAdifItemCount As Integer = 0
        Dim jsAdifLastItem As String = ""
        Dim jsTrgLine() As String
        Dim targetLine As Integer = 0
        Try
            jsAdifCSList = GetFileAllData(filePathJS8CallLogAdi, 1024)
            ' Only the all-upper and all-lower spellings of the tags are matched, so they are made
            ' lower case before splitting.
            jsAdifSList = jsAdifCSList.Replace("<EOH>", "<eoh>")
            jsAdifList = Split(jsAdifSList, "<eoh>")
            ' The last piece is the text after the header; a file without a header marker is taken
            ' whole.
            jsAdifItemCount = UBound(jsAdifList)
            jsAdifLastItem = jsAdifList(jsAdifItemCount).Replace("<EOR>", "<eor>")
            ' The piece after the final <eor> is only trailing text, so the last record is the one
            ' before it. Example: " r1 <eor> r2 <eor>" plus a line break splits into three items,
            ' and index 1 is r2. With no <eor>, index -1 throws into the catch block.
            jsTrgLine = Split(jsAdifLastItem, "<eor>")
            targetLine = UBound(jsTrgLine)
            ' The New*9 values compared next come from this record.
            logANAjs8call(jsTrgLine(targetLine - 1))
            If NewQSO_DATE9 = OldQSO_DATE9 And NewTIME_ON9 = OldTIME_ON9 And NewCALL9 = OldCALL9 Then
                Exit Sub
            End If
            TopMost = True
            TopMost = False
            OldQSO_DATE9 = NewQSO_DATE9
            OldTIME_ON9 = NewTIME_ON9
            OldCALL9 = NewCALL9
            TextBox1.Text = NewCALL9
            TextBox2.Text = Mid(NewQSO_DATE9, 3, 2) + "/" + Mid(NewQSO_DATE9, 5, 2) + "/" + Mid(NewQSO_DATE9, 7, 2)
            TextBox3.Text = Mid(NewTIME_ON9, 1, 2) + ":" + Mid(NewTIME_ON9, 3, 2) + "U"
            JaStation()
            If JSTflag = True Then
                bfLine = DateTime.Parse("20" + TextBox2.Text + " " + Mid(TextBox3.Text, 1, 5)).ToLocalTime
                TextBox2.Text = Mid(bfLine.ToString("yyyy/MM/dd"), 3, 8)
                If Mid(bfLine.ToString("HH:mm:ss"), 3, 1) = ":" Then
                    TextBox3.Text = Mid(bfLine.ToString("HH:mm:ss"), 1, 5) + "J"
                Else
                    TextBox3.Text = "0" + Mid(bfLine.ToString("HH:mm:ss"), 1, 4) + "J"
                End If
            End If
            TextBox4.Text = NewRST_SENT
            TextBox5.Text = NewRST_RCVD
            If TextBox6.BackColor = Color.Yellow Then
                If checkkHz = True Then
                    NewFREQ = zeroSupFreq(NewFREQ)
                End If
                TextBox6.Text = NewFREQ
            End If
            If TextBox7.BackColor = Color.Yellow Then
                ' Submode wins only when checkSubM is set and the record has one; otherwise the
                ' plain mode is shown.
                If checkSubM = True Then
                    If NewSUBMODE = "" Then
                        TextBox7.Text = NewMODE
                    Else
                        TextBox7.Text = NewSUBMODE
                    End If
                Else
                    TextBox7.Text = NewMODE
                End If
            End If
            TextBox8.Text = NewGRID
            TextBox11.Text = NewNAME
            TextBox12.Text = NewQTH
            ' Marks JS8Call as the source of the last QSO.
            Decoder = Decoder9
            GBtytle = "JS8Call"
            GroupBox1.Text = GBtytle + " " + "(HF: " + LinkJT65HF + " , JT: " + LinkWSJT + " , HQX: " + LinkHQX + " , JT-X: " + LinkWSJTX + " , DX: " + LinkJTDX + " , MSHV: " + LinkMSHV + " " + LinkMSHV2 + " , Al: " + LinkJTAlert + " , JS: " + LinkJS8Call + " , Udp: " + LinkUdp + ")"

            AdifQsoDate = NewQSO_DATE9
            AdifTimeOn = NewTIME_ON9
            AdifTimeOff = NewTIME_OFF
            AdifBand = NewBAND
            setRemarks()
            'Adifファイルの書き出し
            sendLog()
            ' As in HQXprocess, the counter rises only after a successful sendLog.
            If useCounter = True Then
                counter = counter + 1
            End If
            setRemarks()
        Catch ex As Exception
            System.Media.SystemSounds.Exclamation.Play()
            Dim res As DialogResult = MessageBox.Show("JS8Callのログファイルが以下のいずれかの状況です。" + vbCrLf _
                    + "　　- ログが一つも作成されていない。" + vbCrLf _
                    + "　　- ログに異常な文字が含まれている。" + vbCrLf _
                    + "　　- ログが壊れている。" + vbCrLf + vbCrLf _
                    + "エラーの詳細を表示しますか？" + vbCrLf + vbCrLf _
                    + "「はい」をクリックするとエラーの詳細を表示します。" + vbCrLf + vbCrLf _
                    + "「いいえ」をクリックするとSetup画面を表示します。" + vbCrLf,
                         "エラー", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button2)
            '何かボタンが押されたとき、押されたボタンによって処理を分岐する
            If res = DialogResult.Yes Then 'Yesが選択された時
                MsgBox("エラーの詳細は以下の通りです。" + vbCrLf _
                        + "「OK」をクリックするとSetup画面を表示します。" + vbCrLf + vbCrLf _
                        + "処理： JS8Callprocess" + vbCrLf _
                        + "発生： " + ex.Source + vbCrLf _
                        + "トレース： " + ex.StackTrace + vbCrLf _
                        + "説明： " + ex.Message, vbCritical, "例外 No." & Err.Number.ToString)
            ElseIf res = DialogResult.No Then 'Noが選択された時
            End If
            ' Whatever the answer to the dialog, the Setup screen opens and this call ends.
            StartSetup()
            Exit Sub
        Finally
        End Try
    End Sub


    ''' <summary>
    ''' Same clock-adjust steps as HQXDTprocess, but the DT comes from the JT65-HF CSV log, and the
    ''' first-call and last-line state is ClockAdj1stFlg and Olds. dtdata, divs and Ncounter are
    ''' shared, so samples from both sources feed one average.
    ''' </summary>
    Private Sub JT65DTprocess()
        Dim CaFlag As String = " "
        Dim punct, dtt As String
        Dim dtTime As DateTime
        Dim dtAbs As Single

        Dim okDt As DateTime = DateTime.Parse("0:0:" + Convert.ToSingle(SetupForm.ComboBox7.Text).ToString)
        Dim dts As String = "0.00"
        Dim oktimeSpan As DateTime = DateTime.Parse("0:0:0")
        Dim j, bufCount As Integer
        Dim bufArray(256) As String
        Dim bufArraySp(16) As String
        Dim elapsTimeMs As String = " "
        Dim clockAdjTimeSpan As System.TimeSpan
        Dim okovTimeSpan As System.TimeSpan
        Dim ovOkTimeSpan As System.TimeSpan
        Dim DTsignHead As String = ""
        Dim DTsignStr As String = ""
        Dim sign As String = ""
        Dim AdjTime As String
        Try
            Dim Enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
            '経過時間の計測
            Dim sw As Stopwatch = Stopwatch.StartNew()
            sw.Stop()
            sw.Reset()
            sw.Start()

            bufCount = buffSize
            ' The CSV line is split on commas first, then the DT field on double quotes.
            punct = ","
            bufArray = GetFileData(filePathJT65HFLogCsv, bufCount)
            If bufArray(bufCount - 1) <> String.Empty Then
                If ClockAdj1stFlg = True Then
                    ClockAdj1stFlg = False
                    Olds = bufArray(bufCount - 1)
                    If File.Exists(ClockAdjLogfilePath) Then
                        Using sr As New StreamReader(ClockAdjLogfilePath, System.Text.Encoding.GetEncoding(932))
                            While sr.Peek() > -1
                                'メッセージボックスに書き込み
                                SetupForm.TextBox1.Text = sr.ReadLine() + vbCrLf + SetupForm.TextBox1.Text
                            End While
                        End Using
                    End If
                    SetupForm.clearLog()
                Else
                    If bufArray(bufCount - 1) <> Olds Then
                        sumSize = Convert.ToInt32(SetupForm.ComboBox6.Text)
                        Olds = bufArray(bufCount - 1)
                        ' The sixth field, index 5, holds the DT in quotes. Example: "-0.3" in
                        ' quotes splits on the quote into an empty item, -0.3 and another empty
                        ' item, so index 1 gives -0.3.
                        bufArraySp = bufArray(bufCount - 1).Split(punct)
                        dtt = bufArraySp(5)
                        punct = """"
                        bufArraySp = dtt.Split(punct)
                        dtt = bufArraySp(1)
                        Dim d As DateTime = DateTime.Now
                        Ncounter = Ncounter + 1
                        If (Ncounter > 999) Then
                            Ncounter = 0
                        End If
                        If dtt = "-" Then
                            clockAdjTimeSpan = DateTime.Now.Subtract(oktimeSpan)
                            CaFlag = "T"
                            elapsTimeMs = "0.00"
                        Else
                            If dtt >= Convert.ToSingle(SetupForm.ComboBox3.Text) And dtt <= Convert.ToSingle(SetupForm.ComboBox4.Text) Then
                                For j = 0 To sumSize - 2
                                    dtdata(sumSize - 1 - j) = dtdata(sumSize - 2 - j)
                                Next j
                                dtdata(0) = Convert.ToSingle(dtt)

                                divs = divs + 1
                                If divs > sumSize Then divs = sumSize
                                dtsum = 0.0
                                For j = 0 To divs - 1
                                    dtsum = dtsum + dtdata(j)
                                Next j
                                dtave = dtsum / divs
                                ovOkTimeSpan = okDt.Subtract(oktimeSpan)
                                If divs > Convert.ToInt32(SetupForm.ComboBox5.Text) Then
                                    If dtave > Convert.ToSingle(SetupForm.ComboBox1.Text) And dtave < Convert.ToSingle(SetupForm.ComboBox2.Text) Then
                                        clockAdjTimeSpan = DateTime.Now.Subtract(oktimeSpan)
                                        clockAdjTimeSpan = clockAdjTimeSpan.Add(ovOkTimeSpan)
                                        CaFlag = "O"
                                    Else
                                        If dtave > 0 Then
                                            dtAbs = dtave
                                            CaFlag = "-"
                                        Else
                                            dtAbs = -dtave
                                            CaFlag = "+"
                                        End If
                                        If CaFlag = "-" Then
                                            dts = Convert.ToString(dtAbs)
                                            dtTime = DateTime.Parse("0:0:" + dts)
                                            ' Same arithmetic as in HQXDTprocess. Example: at
                                            ' 08:00:01.00 with dtave 0.6 this gives 08:00:00.40.
                                            clockAdjTimeSpan = DateTime.Now.Subtract(dtTime)
                                        Else
                                            dts = Convert.ToString(dtAbs)
                                            dtTime = DateTime.Parse("0:0:" + dts)
                                            okovTimeSpan = dtTime.Subtract(oktimeSpan)
                                            clockAdjTimeSpan = DateTime.Now.Subtract(oktimeSpan)
                                            clockAdjTimeSpan = clockAdjTimeSpan.Add(okovTimeSpan)
                                        End If
                                        clockAdjTimeSpan = clockAdjTimeSpan.Add(ovOkTimeSpan)
                                        ' This sets the system time of day as in HQXDTprocess, and
                                        ' it also needs administrator rights.
                                        TimeString = clockAdjTimeSpan.ToString()
                                        If ClockAdjReset = "True" Then
                                            divs = 0
                                        End If
                                    End If
                                Else
                                    clockAdjTimeSpan = DateTime.Now.Subtract(oktimeSpan)
                                    CaFlag = "@"
                                End If
                            Else
                                clockAdjTimeSpan = DateTime.Now.Subtract(oktimeSpan)
                                CaFlag = "X"
                            End If
                            sw.Stop()
                            elapsTimeMs = sw.Elapsed.TotalMilliseconds
                        End If
                        If dtave >= 0 Then
                            DTsignHead = "+"
                        End If
                        If dtave.ToString("F1") = "0.0" Then
                            DTsignHead = " "
                        End If
                        If dtsum >= 0 Then
                            DTsignStr = "+"
                        End If
                        If dtsum.ToString("F1") = "0.0" Then
                            DTsignStr = " "
                        End If
                        If dtt = "-" Then
                            sign = " "
                            dtt = "*.*"
                        Else
                            If dtt.Substring(0, 1) = "-" Then
                            Else
                                sign = "+"
                            End If
                        End If
                        '調整が不要な場合は時刻表示対象を"-"と置き換え一度表示すませる。
                        If CaFlag = "+" Or CaFlag = "-" Then
                            ' "jt65" plus one space and "hqx" plus two spaces are both five
                            ' characters, so lines from either source keep their columns aligned.
                            AdjTime = Ncounter.ToString("D3") + " " + Convert.ToInt32(divs).ToString("D3") + " " + CaFlag + " " + d.ToString("HH:mm:ss.ff") + " " + (clockAdjTimeSpan.ToString() + "000").Substring(0, 11) + " " + DTsignHead + dtave.ToString("F1") + " " + "jt65" + " " + sign + dtt + " " + (elapsTimeMs + "000").Substring(0, 4) + " " + bufArray(bufCount - 1) + vbCrLf
                        Else
                            AdjTime = Ncounter.ToString("D3") + " " + Convert.ToInt32(divs).ToString("D3") + " " + CaFlag + " " + d.ToString("HH:mm:ss.ff") + " " + "--:--:--.--" + " " + DTsignHead + dtave.ToString("F1") + " " + "jt65" + " " + sign + dtt + " " + (elapsTimeMs + "000").Substring(0, 4) + " " + bufArray(bufCount - 1) + vbCrLf
                        End If
                        '単純復号時刻ログ出力
                        If ClockAdjCreateLog = "True" Then
                            ' Same Shift_JIS log file as HQXDTprocess, so the two sources are
                            ' interleaved in call order.
                            File.AppendAllText(ClockAdjLogfilePath, AdjTime, Enc)
                        End If
                        'メッセージボックスに書き込み
                        SetupForm.TextBox1.Text = AdjTime + SetupForm.TextBox1.Text
                        sw.Reset()
                    End If
                End If
            End If
        Catch ex As Exception
            System.Media.SystemSounds.Exclamation.Play()
            MsgBox("Clock Adjust を使うには管理者権限で起動し直してください。" + vbCrLf _
                 + "OKをクリックするとDT平均値をクリアして復帰します。" + vbCrLf + vbCrLf _
                 + "エラーの詳細は以下の通りです。" + vbCrLf _
                 + "処理： JT65DTProcess" + vbCrLf _
                 + "発生： " + ex.Source + vbCrLf _
                 + "トレース： " + ex.StackTrace + vbCrLf _
                 + "説明： " + ex.Message, vbCritical, "例外 No." & Err.Number.ToString)
            ' Clearing divs here also restarts the average used by HQXDTprocess.
            divs = 0
            Exit Sub
        Finally
        End Try
    End Sub

End Class
