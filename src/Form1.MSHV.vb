' Connects Form1 to MSHV in three ways: ADIF record text built from the Adif1 fields, new QSOs
' read from MSHV's Log.edim into the form and the logging path, and receive-time offsets (DT) read
' from MSHV or MSHV2 ALL.TXT lines for clock adjustment. MSHVprocess compares each log entry's
' date, time and call against the Old*6 fields and stops at the first one already handled, then
' saves the first entry's key as the new baseline. MSHVDTprocess and MSHV2DTprocess share one
' averaging window (dtdata, divs), one last-line memory (jtdxOlds), one sequence counter
' (Ncounter) and the first-run flag jtdxClockAdj1stFlg. Both DT methods write each processed line
' to the top of SetupForm.TextBox1 and, if enabled, append it to the clock-adjust log file.
Imports System.Text
Imports System.Net.Sockets
Imports Microsoft.Win32
Imports System.Data.SQLite
Imports System.IO
Imports System.IO.Ports
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public filePathWSJTXAll As String
    ''' <summary>
    ''' Path of MSHV's Log.edim, which MSHVprocess reads through GetMSHVmultiThread.
    ''' </summary>
    Public filePathMSHVLogEdim As String    'MSHV Log.edim
    Public filePathMSHVAllTxt As String     'MSHV ALL.TXT
    ''' <summary>
    ''' OldCALL6, OldQSO_DATE6 and OldTIME_ON6 together hold the key of the newest entry already
    ''' handled; MSHVprocess compares each entry against all three.
    ''' </summary>
    Dim OldCALL6 As String      'Old CALL für MSHV
    Dim OldQSO_DATE6 As String      'Old DATE für MSHV
    Dim OldTIME_ON6 As String       'Old TIME_ON für MSHV
    Dim NewCALL6 As String      'New CALL für MSHV
    Dim NewQSO_DATE6 As String      'New DATE für MSHV
    Dim NewTIME_ON6 As String       'New TIME_ON für MSHV
    ''' <summary>
    ''' Also used as MSHVprocess's loop counter, so its value changes during that loop and is set
    ''' back to 0 once the loop ends.
    ''' </summary>
    Public multiThreadMshv As Integer
    Public Decoder6 As String       'Var for MSHV Decoder Identifikation

    ''' <summary>
    ''' Builds one ADIF record in which each field is written as &lt;tag:length&gt;value plus a
    ''' space. For example, HisCall "X1Y" becomes "&lt;call:3&gt;X1Y ". The length comes from
    ''' String.Length, so it counts characters, not encoded bytes.
    ''' </summary>
    Private Function makeAdif() As String
        Dim adifLine As String
        Dim separator As String
        separator = " "
        ' These twelve fields and qsl_via are always written, even when empty, which gives tags
        ' such as "<band:0>". Each of them must be non-Nothing, or .Length throws
        ' NullReferenceException.
        adifLine = "<call:" & Adif1.HisCall.Length.ToString & ">" & Adif1.HisCall & separator
        adifLine = adifLine & "<qso_date:" & Adif1.qso_date.Length.ToString & ">" & Adif1.qso_date & separator
        adifLine = adifLine & "<qso_date_off:" & Adif1.qso_date_off.Length.ToString & ">" & Adif1.qso_date_off & separator
        adifLine = adifLine & "<time_on:" & Adif1.time_on.Length.ToString & ">" & Adif1.time_on & separator
        adifLine = adifLine & "<time_off:" & Adif1.time_off.Length.ToString & ">" & Adif1.time_off & separator
        adifLine = adifLine & "<rst_sent:" & Adif1.rst_sent.Length.ToString & ">" & Adif1.rst_sent & separator
        adifLine = adifLine & "<rst_rcvd:" & Adif1.rst_rcvd.Length.ToString & ">" & Adif1.rst_rcvd & separator
        adifLine = adifLine & "<band:" & Adif1.band.Length.ToString & ">" & Adif1.band & separator
        adifLine = adifLine & "<freq:" & Adif1.freq.Length.ToString & ">" & Adif1.freq & separator
        adifLine = adifLine & "<mode:" & Adif1.mode.Length.ToString & ">" & Adif1.mode & separator
        adifLine = adifLine & "<submode:" & Adif1.submode.Length.ToString & ">" & Adif1.submode & separator
        adifLine = adifLine & "<gridsquare:" & Adif1.gridsqure.Length.ToString() & ">" & Adif1.gridsqure & separator

        ' The TextBox10 default is stored back into Adif1.qsl_via, so later reads of Adif1 see it
        ' as well.
        If (Adif1.qsl_via = "") Then Adif1.qsl_via = TextBox10.Text
        adifLine = adifLine & "<qsl_via:" & Adif1.qsl_via.Length.ToString & ">" & Adif1.qsl_via & separator
        ' From here on, a field is written only when it is non-empty.
        If (Adif1.name <> "") Then
            adifLine = adifLine & "<name:" & Adif1.name.Length.ToString & ">" & Adif1.name & separator
        End If
        If (Adif1.adif_qth <> "") Then
            adifLine = adifLine & "<qth:" & Adif1.adif_qth.Length.ToString & ">" & Adif1.adif_qth & separator
        End If
        If (Adif1.adif_address <> "") Then
            adifLine = adifLine & "<address:" & Adif1.adif_address.Length.ToString & ">" & Adif1.adif_address & separator
        End If

        '一応既存のコメントとnotesをQSLメッセージとして保存
        Adif1.qslmsg = Adif1.comment
        ' qslmsg was copied from comment before the label text is added, so it holds only the
        ' original comment. This method adds Label11 and Label12 to comment and notes in Adif1
        ' itself, so it runs once per record (putAdif in sendLog).
        Adif1.comment = Adif1.comment & Label11.Text
        Adif1.notes = Adif1.notes & Label12.Text
        If (Adif1.comment <> "") Then
            adifLine = adifLine & "<comment:" & Adif1.comment.Length.ToString & ">" & Adif1.comment & separator
        End If
        If (Adif1.notes <> "") Then
            adifLine = adifLine & "<notes:" & Adif1.notes.Length.ToString & ">" & Adif1.notes & separator
        End If
        If (Adif1.qslmsg <> "") Then
            adifLine = adifLine & "<qslmsg:" & Adif1.qslmsg.Length.ToString & ">" & Adif1.qslmsg & separator
        End If

        If (Adif1.prop_mode <> "") Then
            adifLine = adifLine & "<prop_mode:" & Adif1.prop_mode.Length.ToString & ">" & Adif1.prop_mode & separator
        End If

        If (Adif1.tx_pwr <> "") Then
            adifLine = adifLine & "<tx_pwr:" & Adif1.tx_pwr.Length.ToString & ">" & Adif1.tx_pwr & separator
        End If

        If (Adif1.adif_operator <> "") Then
            adifLine = adifLine & "<operator:" & Adif1.adif_operator.Length.ToString & ">" & Adif1.adif_operator & separator
        End If

        If (Adif1.station_callsign <> "") Then
            adifLine = adifLine & "<station_callsign:" & Adif1.station_callsign.Length.ToString & ">" & Adif1.station_callsign & separator
        End If

        If (Adif1.my_gridsqure <> "") Then
            adifLine = adifLine & "<my_gridsquare:" & Adif1.my_gridsqure.Length.ToString & ">" & Adif1.my_gridsqure & separator
        End If

        ' "<eor>" closes the record and the newline puts each record on its own line.
        adifLine = adifLine & "<eor>" & vbNewLine
        Return adifLine
    End Function

    ''' <summary>
    ''' Takes the last usable ALL.TXT line, reads the DT value from its fifth pipe-separated field,
    ''' and adds in-range values to a moving average. It then picks a status flag and writes a
    ''' formatted line to SetupForm.TextBox1. Flags: T = no DT, X = DT out of range, @ = not enough
    ''' samples, O = average inside the dead band, + or - = time corrected.
    ''' </summary>
    Private Sub MSHVDTprocess()
        Dim jtOnoff As String = " "
        Dim delimiter As String
        Dim dtBuff3 As String
        Dim dts As DateTime
        Dim dtbuff As Single
        ' ComboBox7's value is parsed as seconds after midnight. For example, "0.5" gives
        ' 00:00:00.5 today, and subtracting elapsedTime0 later turns it into a 0.5 s TimeSpan.
        Dim LowerLimit As DateTime = DateTime.Parse("0:0:" & Convert.ToSingle(SetupForm.ComboBox7.Text).ToString)    'dts変換用の下限として、DTの限界値を0:0:0.0形式で符号を抜いて格納する
        Dim dtbuff2 As String = "0.00"
        ' Midnight of the current day, so DateTime.Now.Subtract(elapsedTime0) gives the current
        ' time of day as a TimeSpan.
        Dim elapsedTime0 As DateTime = DateTime.Parse("0:0:0")   'DT値を0:0:0.00に変換したもの
        Dim i As Integer
        Dim MSHVLogLen As Integer
        Dim MSHVStat As String
        Dim MSHVLogAll As String
        Dim temp2 As String
        Dim temp As String
        Dim ALLTXTBuff() As String = New String(256) {}
        Dim MSHVLogLenBuff As String
        Dim MSHVLogLenBuff2 As String
        Dim postMessage() As String = New String(16) {}   '切り分けた電文の格納用配列
        Dim statData() As String = New String(16) {}      '切り分けたstat部の格納用配列
        Dim nullArray() As String = New String(16) {}
        Dim elapsedMs As String = " "
        Dim elapsedTime As TimeSpan
        Dim dtsSub As TimeSpan
        Dim dtOffset As TimeSpan
        Dim dtsub2 As String = ""
        Dim dtave2 As String = ""
        Dim dtsum2 As String = ""
        Dim outputDT As String
        Dim DTtime As DateTime
        Dim ListSplitEncoding As Encoding = Encoding.GetEncoding("shift_jis")
        ' The stopwatch is restarted here, so elapsedMs measures the time from this point until
        ' the DT work is done.
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        sw.Stop()
        sw.Reset()
        sw.Start()

        MSHVLogLen = buffSize
        delimiter = "|"

        ' Only the last two buffer entries, at buffSize-1 and buffSize-2, are used. buffSize must
        ' be at least 2, and both entries must be non-Nothing. Exceptions raised here are outside
        ' the Try below and go to the caller.
        ALLTXTBuff = GetFileData(filePathMSHVAllTxt, MSHVLogLen)
        MSHVLogLen = buffSize

        ' Runs of two or more whitespace characters are collapsed to one space before the split.
        Dim reg As New System.Text.RegularExpressions.Regex("\s{2,}")

        MSHVLogLenBuff2 = reg.Replace(ALLTXTBuff(MSHVLogLen - 2), " ")
        nullArray = MSHVLogLenBuff2.Split(CType(delimiter, Char))
        MSHVLogLenBuff = reg.Replace(ALLTXTBuff(MSHVLogLen - 1), " ")
        statData = MSHVLogLenBuff.Split(CType(delimiter, Char))

        ' A line with no "|" splits into one element, so index 1 throws; the Catch then treats the
        ' line as unusable.
        Try
            temp2 = statData(1)
        Catch ex As Exception
            temp2 = ""
        End Try
        Try
            temp = nullArray(1)
        Catch ex As Exception
            temp = ""
        End Try

        ' The last entry is preferred. If its second field is empty or "Transmitting", the entry
        ' before it is used. For example, when the last line reads "a|Transmitting|…", the
        ' previous line is processed instead.
        If Not (temp2 = "" Or temp2 = "Transmitting") Then
            MSHVStat = MSHVLogLenBuff
            MSHVLogAll = ALLTXTBuff(MSHVLogLen - 1)
        ElseIf Not (temp = "" Or temp = "Transmitting") Then
            MSHVStat = MSHVLogLenBuff2
            MSHVLogAll = ALLTXTBuff(MSHVLogLen - 2)
        Else
            ' With neither line usable, the method returns without touching any shared state.
            Exit Sub
        End If

        Try

            If MSHVStat <> String.Empty Then
                ' On the first call after the flag is set, the current line is only stored as the
                ' baseline and is not counted. The existing log file is loaded into TextBox1, with
                ' each line prepended, so the file's last line ends up at the top.
                If jtdxClockAdj1stFlg = True Then
                    jtdxClockAdj1stFlg = False
                    jtdxOlds = MSHVStat
                    If File.Exists(ClockAdjLogfilePath) Then
                        Using sr As New StreamReader(ClockAdjLogfilePath, System.Text.Encoding.GetEncoding(932))
                            Do While sr.Peek() > -1
                                SetupForm.TextBox1.Text = sr.ReadLine() & vbCrLf & SetupForm.TextBox1.Text
                            Loop
                        End Using
                    End If
                    SetupForm.clearLog()

                    Exit Sub
                Else
                    ' A line equal to the last processed one is ignored, so repeated calls on an
                    ' unchanged file add no samples.
                    If MSHVStat <> jtdxOlds Then
                        ' The window size is read again on every new line. Non-numeric text
                        ' throws, and the Catch below then resets divs.
                        sumSize = Convert.ToInt32(SetupForm.ComboBox6.Text)    'Form3で設定した修正時間計算用の平均バッファ
                        jtdxOlds = MSHVStat
                        postMessage = MSHVStat.Split(CType(delimiter, Char))
                        ' The fifth field (index 4) is the DT. A line with fewer than five fields
                        ' throws into the Catch.
                        dtBuff3 = postMessage(4)
                        DTtime = DateTime.Now
                        ' The counter wraps from 999 to 0, which keeps it at three digits for the
                        ' D3 format.
                        Ncounter = Ncounter + 1
                        If Ncounter > 999 Then
                            Ncounter = 0
                        End If
                        If dtBuff3 = "-" Then     '-はDTが取得できない場合（連続して同じdb、同時に送受信を行っているPCの時刻ずれが大きく取得できない場合）に発生する
                            elapsedTime = DateTime.Now.Subtract(elapsedTime0)
                            jtOnoff = "T"
                            elapsedMs = "0.00"
                        Else
                            ' Only DT values between ComboBox3 and ComboBox4, inclusive, enter the
                            ' average; all others get flag X.
                            If CType(dtBuff3, Double) >= Convert.ToSingle(SetupForm.ComboBox3.Text) And CType(dtBuff3, Double) <= Convert.ToSingle(SetupForm.ComboBox4.Text) Then
                                ' Shifts the window one slot up, so the newest value sits at index
                                ' 0. With sumSize 3 this runs dtdata(2)=dtdata(1), then
                                ' dtdata(1)=dtdata(0). dtdata must hold at least sumSize elements.
                                For i = 0 To sumSize - 2
                                    dtdata(sumSize - 1 - i) = dtdata(sumSize - 2 - i)
                                Next
                                dtdata(0) = Convert.ToSingle(dtBuff3)
                                ' divs counts samples and is capped at sumSize. This also caps it
                                ' when ComboBox6 is lowered.
                                divs = divs + 1.0F
                                If divs > sumSize Then divs = sumSize
                                dtsum = 0.0
                                ' Averages the newest divs samples. For example, with divs 2 and
                                ' dtdata(0)=0.4 and dtdata(1)=0.2, dtsum is 0.6 and dtave is 0.3.
                                For i = 0 To divs - 1.0F
                                    dtsum = dtsum + dtdata(i)
                                Next
                                dtave = dtsum / divs
                                dtOffset = LowerLimit.Subtract(elapsedTime0)    'dt設定の下限をTimeSpan変換
                                ' No correction is made until the sample count exceeds ComboBox5;
                                ' until then the flag is @.
                                If divs > Convert.ToInt32(SetupForm.ComboBox5.Text) Then
                                    ' An average strictly between ComboBox1 and ComboBox2 counts
                                    ' as close enough. The flag is O, and TimeString is left
                                    ' unchanged.
                                    If dtave > Convert.ToSingle(SetupForm.ComboBox1.Text) And dtave < Convert.ToSingle(SetupForm.ComboBox2.Text) Then
                                        elapsedTime = DateTime.Now.Subtract(elapsedTime0)
                                        elapsedTime = elapsedTime.Add(dtOffset)
                                        jtOnoff = "O"
                                    Else
                                        ' A positive average means the time is moved back (flag
                                        ' -), and a negative one means it is moved forward (flag
                                        ' +). dtbuff holds the absolute value.
                                        If dtave > 0.0F Then
                                            dtbuff = dtave
                                            jtOnoff = "-"
                                        Else
                                            dtbuff = -dtave
                                            jtOnoff = "+"
                                        End If
                                        If jtOnoff = "-" Then
                                            dtbuff2 = Convert.ToString(dtbuff) '_______________________________________________________ｄtbuff2は文字列
                                            ' dts is today at 00:00:dtbuff, so Now minus dts is
                                            ' the time of day reduced by dtbuff. For example, with
                                            ' dtave 0.3 at 12:00:00.0 the result is 11:59:59.7,
                                            ' before dtOffset is added.
                                            dts = DateTime.Parse("0:0:" & dtbuff2)
                                            elapsedTime = DateTime.Now.Subtract(dts)
                                        Else
                                            dtbuff2 = Convert.ToString(dtbuff) '_______________________________________________________ｄtbuff2は文字列
                                            ' For dtave -0.25, dtsSub is 0.25 s and the time of
                                            ' day is moved forward by that amount.
                                            dts = DateTime.Parse("0:0:" & dtbuff2)
                                            dtsSub = dts.Subtract(elapsedTime0)
                                            elapsedTime = DateTime.Now.Subtract(elapsedTime0)
                                            elapsedTime = elapsedTime.Add(dtsSub)
                                        End If
                                        ' The ComboBox7 offset is added in both correction
                                        ' directions, as well as in the O case.
                                        elapsedTime = elapsedTime.Add(dtOffset)
                                        ' TimeString is set only in this branch, in TimeSpan's
                                        ' hh:mm:ss[.fffffff] text form.
                                        TimeString = elapsedTime.ToString
                                        ' Clearing divs makes the next correction wait for a fresh
                                        ' set of more than ComboBox5 samples. Old dtdata values
                                        ' stay in place but fall outside the averaged range.
                                        If ClockAdjReset = "True" Then
                                            divs = 0.0
                                        End If
                                    End If
                                Else
                                    elapsedTime = DateTime.Now.Subtract(elapsedTime0)
                                    jtOnoff = "@"
                                End If
                            Else
                                elapsedTime = DateTime.Now.Subtract(elapsedTime0)
                                jtOnoff = "X"
                            End If
                            sw.Stop()
                            ' The milliseconds become text through implicit conversion; the T case
                            ' uses "0.00" instead.
                            elapsedMs = sw.Elapsed.TotalMilliseconds
                        End If
                        ' Positive averages get an explicit "+", because a negative value's F1
                        ' text already carries "-". A value that rounds to 0.0 gets a space.
                        If dtave >= 0 Then
                            dtsub2 = "+"
                        End If
                        If dtave.ToString("F1") = "0.0" Then
                            dtsub2 = " "
                        End If
                        If dtsum >= 0 Then
                            dtave2 = "+"
                        End If
                        If dtsum.ToString("F1") = "0.0" Then
                            dtave2 = " "
                        End If
                        ' A missing DT is shown as "*.*".
                        If dtBuff3 = "-" Then
                            dtsum2 = " "
                            dtBuff3 = "*.*"
                        Else
                            ' A negative DT already has its minus sign, so nothing is prefixed.
                            If dtBuff3.Substring(0, 1) = "-" Then

                            Else
                                dtsum2 = "+"
                            End If
                        End If
                        ' Output fields, in order: counter, sample count, flag, local time of the
                        ' line, corrected time (for + and - only), average, "jt-x", raw DT,
                        ' stopwatch ms and the original ALL.TXT line. Appending "000" before
                        ' Substring keeps short texts long enough; for example, "12:34:56" becomes
                        ' "12:34:56000", and an elapsedMs of "12.3456" becomes "12.3".
                        If jtOnoff = "+" Or jtOnoff = "-" Then
                            outputDT = Ncounter.ToString("D3") & " " & Convert.ToInt32(divs).ToString("D3") & " " & jtOnoff & " " & DTtime.ToString("HH:mm:ss.ff") & " " & (elapsedTime.ToString & "000").Substring(0, 11) & " " & dtsub2 & dtave.ToString("F1") & " jt-x " & dtsum2 & dtBuff3 & " " & (elapsedMs & "000").Substring(0, 4) & " " & MSHVLogAll & vbNewLine
                        Else
                            outputDT = Ncounter.ToString("D3") & " " & Convert.ToInt32(divs).ToString("D3") & " " & jtOnoff & " " & DTtime.ToString("HH:mm:ss.ff") & " --:--:--.-- " & dtsub2 & dtave.ToString("F1") & " jt-x " & dtsum2 & dtBuff3 & " " & (elapsedMs & "000").Substring(0, 4) & " " & MSHVLogAll & vbNewLine
                        End If
                        If ClockAdjCreateLog = "True" Then
                            ' The log is written as shift_jis and read back at startup with code
                            ' page 932, the Windows form of the same encoding.
                            File.AppendAllText(ClockAdjLogfilePath, outputDT, ListSplitEncoding)
                        End If

                        ' New lines are prepended, so the newest one stays at the top.
                        SetupForm.TextBox1.Text = outputDT & SetupForm.TextBox1.Text

                        sw.Reset()
                    End If
                End If
            End If
        Catch ex11 As Exception
            System.Media.SystemSounds.Exclamation.Play()
            MsgBox("Clock Adjust を使うには管理者権限で起動し直してください。" & vbCrLf & "OKをクリックするとDT平均値をクリアして復帰します。" & vbCrLf & vbCrLf & "エラーの詳細は以下の通りです。" & vbCrLf & "処理： MSHVDTProcess" & vbCrLf & "発生： " & ex11.Source & vbCrLf & "トレース： " & ex11.StackTrace & vbCrLf & "説明： " & ex11.Message, MsgBoxStyle.Critical, "例外 No." & Err.Number.ToString)
            ' After any failure in parsing or averaging, the sample count is cleared so the
            ' average starts again.
            divs = 0.0
        Finally
            ' The stopwatch is reset on every exit path.
            sw.Reset()
        End Try

    End Sub

    ''' <summary>
    ''' Reads up to eight Log.edim entries and handles them from the newest backwards, stopping at
    ''' the first one already handled. Each new entry is shown in the text boxes and passed to
    ''' sendLog.
    ''' </summary>
    Private Sub MSHVprocess()
        Dim MSHVLogLen As Integer
        Dim MSHVLogLenBuff As String
        Dim ALLTXTBuff() As String
        Dim dummyHDmy1 As String = "00000000"
        Dim dummyHDmy2 As String = "0000"
        Dim dummyHDmy3 As String = "N0CALL"
        Dim DTtime As DateTime
        Try

            MSHVLogLen = 8
            MSHVLogLenBuff = "<"
            ' multiThreadMshv is passed in with whatever value it holds, which is 0 after a
            ' completed earlier run.
            ALLTXTBuff = GetMSHVmultiThread(filePathMSHVLogEdim, MSHVLogLen, multiThreadMshv)
            ' While MSHVLogLen is still 8, the loop reads index 7 first, then 6 and so on, down to
            ' 0.
            For multiThreadMshv = 0 To MSHVLogLen - 1
                logANAmshv(ALLTXTBuff(MSHVLogLen - 1 - multiThreadMshv))
                ' The first entry's key becomes the new baseline, even when it turns out to be
                ' already known. If the loop runs zero times, the Old fields receive the initial
                ' values above.
                If multiThreadMshv = 0 Then
                    dummyHDmy1 = NewQSO_DATE6
                    dummyHDmy2 = NewTIME_ON6
                    dummyHDmy3 = NewCALL6
                End If
                'MSHV Log.adf 解析　Start

                If NewQSO_DATE6 <> OldQSO_DATE6 Or NewTIME_ON6 <> OldTIME_ON6 Or NewCALL6 <> OldCALL6 Then
                    'MSHVに新しいQSOログ有り?
                    'Lastロググローバル変数保存なし?
                    'Ja: Dann werden die Zeitdaten verändert und ausgegeben.


                    TopMost = True
                    ' Setting TopMost and then clearing it brings the window to the front without
                    ' leaving it always on top.
                    TopMost = False

                    TextBox1.Text = NewCALL6            'CALL in Textbox2 anzeigen

                    ' Mid is 1-based. Taking characters 3-4, 5-6 and 7-8 of the yyyyMMdd date
                    ' gives yy/MM/dd.
                    TextBox2.Text = Mid(NewQSO_DATE6, 3, 2) _
                                            & "/" & Mid(NewQSO_DATE6, 5, 2) _
                                            & "/" & Mid(NewQSO_DATE6, 7, 2)   'QSO_DATE in Textbox2 anzeigen

                    ' HHmm becomes "HH:mmU", where U marks UTC.
                    TextBox3.Text = Mid(NewTIME_ON6, 1, 2) _
                                    & ":" & Mid(NewTIME_ON6, 3, 2) _
                                    & "U"      'TIME_ON in Textbox3 anzeigen
                    'Ausgabe der Log Daten: Start (2 von 2)

                    'Ausgabe in Textbox
                    JaStation()
                    If JSTflag = True Then      'Konversion UTCtoLocalTime

                        ' Adding "20" restores the four-digit year. The parsed value has no Kind,
                        ' so ToLocalTime treats it as UTC.
                        DTtime = DateTime.Parse("20" & TextBox2.Text & " " & Mid(TextBox3.Text, 1, 5)).ToLocalTime
                        ' Characters 3 to 10 of yyyy/MM/dd give yy/MM/dd; the time suffix changes
                        ' from U to J.
                        TextBox2.Text = Mid(DTtime.ToString("yyyy/MM/dd"), 3, 8)
                        If (Mid(DTtime.ToString("HH:mm:ss"), 3, 1) = ":") Then
                            TextBox3.Text = Mid(DTtime.ToString("HH:mm:ss"), 1, 5) & "J"
                        Else
                            TextBox3.Text = "0" & Mid(DTtime.ToString("HH:mm:ss"), 1, 4) & "J"
                        End If
                    End If
                    TextBox4.Text = NewRST_SENT         'RST_SENT in Textbox4 anzeigen
                    TextBox5.Text = NewRST_RCVD         'RST_rCVD in Textbox5 anzeigen
                    ' Frequency and mode are overwritten only while their box is yellow; any other
                    ' colour keeps what is already there.
                    If TextBox6.BackColor = Color.Yellow Then
                        'FREQ_RX='' leer 
                        If checkkHz = True Then
                        End If
                        TextBox6.Text = NewFREQ             'FREQ_RX|FREQ in Textbox6 anzeigen
                    End If
                    If TextBox7.BackColor = Color.Yellow Then
                        'MODE_RX='' leer
                        TextBox7.Text = NewMODE             'MODE_RX|MODE in Textbox7 anzeigen
                    End If
                    TextBox8.Text = NewGRID             'GRID_RX|GRID in Textbox8 anzeigen
                    TextBox11.Text = NewNAME            'NAME_RX|NAME|REMARKS1 in Textbox11 anzeigen
                    TextBox12.Text = NewQTH             'QTH_RX|QTH|REMARKS2 in Textbox12 anzeigen
                    Decoder = Decoder6
                    GBtytle = "MSHV"
                    GroupBox1.Text = GBtytle & " " & "(HF: " & LinkJT65HF & " , " & "JT: " & LinkWSJT & " , " &
                        "HQX: " & LinkHQX & " , " & "JT-X: " & LinkWSJTX & " , " &
                        "DX: " & LinkJTDX & " , " & "MSHV: " & LinkMSHV & " " & LinkMSHV2 & " , " &
                        "Al: " & LinkJTAlert & " , " & "JS: " & LinkJS8Call & " , " & "Udp: " & LinkUdp & ")"   'Linkanzeige
                    ' The Adif* values are set before setRemarks and sendLog run, and setRemarks
                    ' runs again after sendLog.
                    AdifQsoDate = NewQSO_DATE6
                    AdifTimeOn = NewTIME_ON6
                    AdifTimeOff = NewTIME_OFF
                    AdifBand = NewBAND
                    setRemarks()
                    sendLog()
                    If useCounter = True Then
                        counter = counter + 1
                    End If
                    setRemarks()

                Else
                    ' The first entry matching the Old key ends the scan, so older entries are not
                    ' handled twice.
                    Exit For
                    'MSHV neuer Log Daten? Ja (2 von 2): Ende
                End If
                'MSHV Log.adf 解析　End

            Next
            multiThreadMshv = 0
            ' The baseline moves only when the loop finishes without an exception. After a
            ' failure, the same entries are read again on the next call.
            OldQSO_DATE6 = dummyHDmy1
            OldTIME_ON6 = dummyHDmy2
            OldCALL6 = dummyHDmy3
        Catch ex As Exception
            ' Any failure shows a Yes/No dialog; Yes adds a details box first.
            System.Media.SystemSounds.Exclamation.Play()
            Dim yn As DialogResult
            yn = MessageBox.Show("MSHVのログファイルが以下のいずれかの状況です。" & vbCrLf &
                    "　　- ログが一つも作成されていない。" & vbCrLf &
                    "　　- ログに異常な文字が含まれている。" & vbCrLf &
                    "　　- ログが壊れている。" & vbCrLf & vbCrLf &
                    "エラーの詳細を表示しますか？" & vbCrLf & vbCrLf &
                    "「はい」をクリックするとエラーの詳細を表示します。" & vbCrLf & vbCrLf &
                    "「いいえ」をクリックするとSetup画面を表示します。" & vbCrLf,
                    "エラー",
                    MessageBoxButtons.YesNo,
                    MessageBoxIcon.Error,
                    MessageBoxDefaultButton.Button2)

            If (yn = DialogResult.Yes) Then
                '「はい」がクリックされたとき
                MsgBox("エラーの詳細は以下の通りです。" & vbCrLf & "「OK」をクリックするとSetup画面を表示します。" & vbCrLf & vbCrLf &
                       "処理： MSHVprocess" & vbCrLf &
                       "発生： " & ex.Source & vbCrLf &
                       "トレース： " & ex.StackTrace & vbCrLf &
                       "説明： " & ex.Message, MsgBoxStyle.Critical, "例外 No." & Err.Number.ToString)
            ElseIf (yn = DialogResult.No) Then
                '「いいえ」がクリックされたとき

            End If
            ' Setup opens whichever button was chosen.
            StartSetup()
        Finally
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same steps as MSHVDTprocess, with three differences: it reads MSHV2's ALL.TXT
    ''' (filePathMSHV2AllTxt), splits on single spaces, and takes DT from field 2. It shares dtdata, divs, jtdxOlds
    ''' and Ncounter with MSHVDTprocess, so both feed one window and one sequence.
    ''' </summary>
    Private Sub MSHV2DTprocess()
        Dim jtOnoff As String = " "
        Dim delimiter As String
        Dim dtBuff3 As String
        Dim dts As DateTime
        Dim dtbuff As Single
        Dim LowerLimit As DateTime = DateTime.Parse("0:0:" & Convert.ToSingle(SetupForm.ComboBox7.Text).ToString)    'dts変換用の下限として、DTの限界値を0:0:0.0形式で符号を抜いて格納する
        Dim dtbuff2 As String = "0.00"
        Dim elapsedTime0 As DateTime = DateTime.Parse("0:0:0")   'DT値を0:0:0.00に変換したもの
        Dim i As Integer
        Dim MSHVStatLen As Integer
        Dim MSHVStat As String
        Dim MSHVLogAll As String
        Dim temp2 As String
        Dim temp As String
        Dim ALLTXTBuff() As String = New String(256) {}
        Dim MSHVStatLenBuff As String
        Dim MSHVStatLenBuff2 As String
        Dim postMessage() As String = New String(16) {}   '切り分けた電文の格納用配列
        Dim statData() As String = New String(16) {}      '切り分けたstat部の格納用配列
        Dim nullArray() As String = New String(16) {}
        Dim elapsedMs As String = " "
        Dim elapsedTime As TimeSpan
        Dim dtsSub As TimeSpan
        Dim dtOffset As TimeSpan
        Dim dtsub2 As String = ""
        Dim dtave2 As String = ""
        Dim dtsum2 As String = ""
        Dim outputDT As String
        Dim DTtime As DateTime
        Dim ListSplitEncoding As Encoding = Encoding.GetEncoding("shift_jis")
        Dim sw As System.Diagnostics.Stopwatch = System.Diagnostics.Stopwatch.StartNew()
        sw.Stop()
        sw.Reset()
        sw.Start()

        MSHVStatLen = buffSize
        ' A single space is the field separator here; combined with the whitespace collapsing,
        ' each field ends up one space apart.
        delimiter = " "

        ALLTXTBuff = GetFileData(filePathMSHV2AllTxt, MSHVStatLen)
        MSHVStatLen = buffSize

        Dim reg As New System.Text.RegularExpressions.Regex("\s{2,}")

        ' As in MSHVDTprocess, the last two buffer entries must exist, and failures here reach the
        ' caller.
        MSHVStatLenBuff2 = reg.Replace(ALLTXTBuff(MSHVStatLen - 2), " ")
        nullArray = MSHVStatLenBuff2.Split(CType(delimiter, Char))
        MSHVStatLenBuff = reg.Replace(ALLTXTBuff(MSHVStatLen - 1), " ")
        statData = MSHVStatLenBuff.Split(CType(delimiter, Char))

        Try
            ' The second space-separated field decides whether a line is usable. A line with
            ' leading whitespace keeps one space, which makes field 0 empty.
            temp2 = statData(1)
        Catch ex As Exception
            temp2 = ""
        End Try
        Try
            temp = nullArray(1)
        Catch ex As Exception
            temp = ""
        End Try

        If Not (temp2 = "" Or temp2 = "Transmitting") Then
            MSHVStat = MSHVStatLenBuff
            MSHVLogAll = ALLTXTBuff(MSHVStatLen - 1)
        ElseIf Not (temp = "" Or temp = "Transmitting") Then
            MSHVStat = MSHVStatLenBuff2
            MSHVLogAll = ALLTXTBuff(MSHVStatLen - 2)
        Else
            Exit Sub
        End If

        Try

            If MSHVStat <> String.Empty Then
                ' Because this flag is shared with MSHVDTprocess, whichever DT method runs first
                ' after it is set takes the baseline.
                If jtdxClockAdj1stFlg = True Then
                    jtdxClockAdj1stFlg = False
                    jtdxOlds = MSHVStat
                    If File.Exists(ClockAdjLogfilePath) Then
                        Using sr As New StreamReader(ClockAdjLogfilePath, System.Text.Encoding.GetEncoding(932))
                            Do While sr.Peek() > -1
                                SetupForm.TextBox1.Text = sr.ReadLine() & vbCrLf & SetupForm.TextBox1.Text
                            Loop
                        End Using
                    End If
                    SetupForm.clearLog()

                    Exit Sub
                Else
                    ' jtdxOlds is shared, so a line from either source replaces the other's
                    ' baseline.
                    If MSHVStat <> jtdxOlds Then
                        sumSize = Convert.ToInt32(SetupForm.ComboBox6.Text)    'Form3で設定した修正時間計算用の平均バッファ
                        jtdxOlds = MSHVStat
                        postMessage = MSHVStat.Split(CType(delimiter, Char))
                        ' The third field (index 2) is read as the DT. A line with fewer than
                        ' three fields throws into the Catch.
                        dtBuff3 = postMessage(2)
                        DTtime = DateTime.Now
                        Ncounter = Ncounter + 1
                        If Ncounter > 999 Then
                            Ncounter = 0
                        End If
                        If dtBuff3 = "-" Then     '-はDTが取得できない場合（連続して同じdb、同時に送受信を行っているPCの時刻ずれが大きく取得できない場合）に発生する
                            elapsedTime = DateTime.Now.Subtract(elapsedTime0)
                            jtOnoff = "T"
                            elapsedMs = "0.00"
                        Else
                            ' The same ComboBox3 and ComboBox4 range decides whether the value
                            ' enters the average.
                            If CType(dtBuff3, Double) >= Convert.ToSingle(SetupForm.ComboBox3.Text) And CType(dtBuff3, Double) <= Convert.ToSingle(SetupForm.ComboBox4.Text) Then
                                For i = 0 To sumSize - 2
                                    dtdata(sumSize - 1 - i) = dtdata(sumSize - 2 - i)
                                Next
                                dtdata(0) = Convert.ToSingle(dtBuff3)
                                divs = divs + 1.0F
                                If divs > sumSize Then divs = sumSize
                                dtsum = 0.0
                                For i = 0 To divs - 1.0F
                                    dtsum = dtsum + dtdata(i)
                                Next
                                dtave = dtsum / divs
                                dtOffset = LowerLimit.Subtract(elapsedTime0)    'dt設定の下限をTimeSpan変換
                                ' The same ComboBox5 minimum sample count and ComboBox1 to
                                ' ComboBox2 dead band apply here.
                                If divs > Convert.ToInt32(SetupForm.ComboBox5.Text) Then
                                    If dtave > Convert.ToSingle(SetupForm.ComboBox1.Text) And dtave < Convert.ToSingle(SetupForm.ComboBox2.Text) Then
                                        elapsedTime = DateTime.Now.Subtract(elapsedTime0)
                                        elapsedTime = elapsedTime.Add(dtOffset)
                                        jtOnoff = "O"
                                    Else
                                        If dtave > 0.0F Then
                                            dtbuff = dtave
                                            jtOnoff = "-"
                                        Else
                                            dtbuff = -dtave
                                            jtOnoff = "+"
                                        End If
                                        If jtOnoff = "-" Then
                                            dtbuff2 = Convert.ToString(dtbuff) '_______________________________________________________ｄtbuff2は文字列
                                            dts = DateTime.Parse("0:0:" & dtbuff2)
                                            ' Subtracting dts, which is today at 00:00:dtbuff,
                                            ' moves the time of day back by dtbuff seconds.
                                            elapsedTime = DateTime.Now.Subtract(dts)
                                        Else
                                            dtbuff2 = Convert.ToString(dtbuff) '_______________________________________________________ｄtbuff2は文字列
                                            dts = DateTime.Parse("0:0:" & dtbuff2)
                                            dtsSub = dts.Subtract(elapsedTime0)
                                            elapsedTime = DateTime.Now.Subtract(elapsedTime0)
                                            elapsedTime = elapsedTime.Add(dtsSub)
                                        End If
                                        elapsedTime = elapsedTime.Add(dtOffset)
                                        ' TimeString is set only in the + and - branches, exactly
                                        ' as in MSHVDTprocess.
                                        TimeString = elapsedTime.ToString
                                        If ClockAdjReset = "True" Then
                                            divs = 0.0
                                        End If
                                    End If
                                Else
                                    elapsedTime = DateTime.Now.Subtract(elapsedTime0)
                                    jtOnoff = "@"
                                End If
                            Else
                                elapsedTime = DateTime.Now.Subtract(elapsedTime0)
                                jtOnoff = "X"
                            End If
                            sw.Stop()
                            elapsedMs = sw.Elapsed.TotalMilliseconds
                        End If
                        If dtave >= 0 Then
                            dtsub2 = "+"
                        End If
                        If dtave.ToString("F1") = "0.0" Then
                            dtsub2 = " "
                        End If
                        If dtsum >= 0 Then
                            dtave2 = "+"
                        End If
                        If dtsum.ToString("F1") = "0.0" Then
                            dtave2 = " "
                        End If
                        If dtBuff3 = "-" Then
                            dtsum2 = " "
                            dtBuff3 = "*.*"
                        Else
                            If dtBuff3.Substring(0, 1) = "-" Then

                            Else
                                dtsum2 = "+"
                            End If
                        End If
                        If jtOnoff = "+" Or jtOnoff = "-" Then
                            ' The output line has the same layout as in MSHVDTprocess, ending with
                            ' the original MSHV2 line.
                            outputDT = Ncounter.ToString("D3") & " " & Convert.ToInt32(divs).ToString("D3") & " " & jtOnoff & " " & DTtime.ToString("HH:mm:ss.ff") & " " & (elapsedTime.ToString & "000").Substring(0, 11) & " " & dtsub2 & dtave.ToString("F1") & " jt-x " & dtsum2 & dtBuff3 & " " & (elapsedMs & "000").Substring(0, 4) & " " & MSHVLogAll & vbNewLine
                        Else
                            outputDT = Ncounter.ToString("D3") & " " & Convert.ToInt32(divs).ToString("D3") & " " & jtOnoff & " " & DTtime.ToString("HH:mm:ss.ff") & " --:--:--.-- " & dtsub2 & dtave.ToString("F1") & " jt-x " & dtsum2 & dtBuff3 & " " & (elapsedMs & "000").Substring(0, 4) & " " & MSHVLogAll & vbNewLine
                        End If
                        If ClockAdjCreateLog = "True" Then
                            ' Lines from both sources go to the same log file.
                            File.AppendAllText(ClockAdjLogfilePath, outputDT, ListSplitEncoding)
                        End If

                        SetupForm.TextBox1.Text = outputDT & SetupForm.TextBox1.Text

                        sw.Reset()
                    End If
                End If
            End If
        Catch ex11 As Exception
            System.Media.SystemSounds.Exclamation.Play()
            MsgBox("Clock Adjust を使うには管理者権限で起動し直してください。" & vbCrLf & "OKをクリックするとDT平均値をクリアして復帰します。" & vbCrLf & vbCrLf & "エラーの詳細は以下の通りです。" & vbCrLf & "処理： MSHV2DTProcess" & vbCrLf & "発生： " & ex11.Source & vbCrLf & "トレース： " & ex11.StackTrace & vbCrLf & "説明： " & ex11.Message, MsgBoxStyle.Critical, "例外 No." & Err.Number.ToString)

            ' Clearing divs restarts the shared average for both sources.
            divs = 0.0
        Finally
            sw.Reset()
        End Try

    End Sub

End Class
