' Two polling routines connect WSJT-X output files to this form. WSJTXDTprocess reads the tail of
' the decode file and takes the newest line that is not a transmit line. It keeps a moving average
' of that line's DT column, computes a corrected time of day into TimeString, and writes a log
' line to the setup window and, optionally, to a Shift_JIS file. WSJTXprocess reads the ADIF log
' and picks its last record; when the date, time or call differs from the last one shown, it fills
' the entry boxes and calls sendLog. Both keep state in form fields between calls (dtdata, divs,
' dtave, Ncounter, wsjtxOlds, the Old*3 fields), so they act only on data that changed since the
' previous call.
Imports System.IO
Imports System.Diagnostics.Eventing
Imports System.Text
Imports System.Net.Sockets

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copied into Decoder each time WSJTXprocess displays a new QSO.
    ''' </summary>
    Public Decoder4old3 As String

    ''' <summary>
    ''' Last decode line handled by WSJTXDTprocess; an identical line on a later poll is skipped, so
    ''' the same DT is not averaged twice.
    ''' </summary>
    Dim wsjtxOlds As String

    ''' <summary>
    ''' When True, the next WSJTXDTprocess call does no averaging: it records the current line as
    ''' seen, reloads the previous clock-adjust log into the setup window, calls SetupForm.clearLog
    ''' and clears the flag.
    ''' </summary>
    Public wsjtxClockAdj1stFlg As Boolean  'ClockAdjustフラグ


    Private Sub WSJTXDTprocess()
        Dim DTtitle As String = " " 'DTadjust title
        Dim DTmoji As String
        Dim DTstr As String    'DTData String
        Dim DTstrTim As DateTime
        Dim DTint As Single
        ' Fixed extra offset in seconds from ComboBox7, parsed as a time of today; subtracting
        ' StDt later turns it into a TimeSpan that is added to every corrected time.
        Dim Jikaku As DateTime = DateTime.Parse("0:0:" & Convert.ToSingle(SetupForm.ComboBox7.Text).ToString)
        Dim hengaku As String = "0.00" 'adjustDT
        ' Today's midnight, so Now minus StDt is the current time of day as a TimeSpan, the base
        ' for every computed time below.
        Dim StDt As DateTime = DateTime.Parse("0:0:0")
        Dim loopc, String_q As Integer
        Dim DTline, DTbuffLine, DT2, DTDataNow1 As String
        Dim buff(256) As String
        Dim filedata, filedata0 As String
        Dim DTitems(16), DT0(16), DT1(16) As String
        Dim elapsedTimeretry As String = " "
        Dim elapsedTime, elapsedAve, elapsedOff As TimeSpan
        Dim DATstr_signplus As String = ""
        Dim DATsum_signplus As String = ""
        Dim DATstr_signR As String = ""
        Dim logstrDate As String
        Dim logDttim As DateTime
        Dim enc As Encoding = Encoding.GetEncoding("shift_jis")
        Dim sw As Stopwatch = Stopwatch.StartNew()
        sw.Stop()
        sw.Reset()
        ' The stopwatch times this run; its milliseconds become the next-to-last column of the log
        ' line.
        sw.Start() 'time count start

        String_q = buffSize
        DTmoji = " "
        buff = GetFileData(filePathWSJTXAll, String_q)
        loopc = buffSize
        ' Runs of spaces collapse to one so that splitting on a single space gives fixed field
        ' positions: field 1 is tested for Transmitting and field 5 is read as DT.
        Dim reg As New System.Text.RegularExpressions.Regex("\s{2,}")
        filedata0 = reg.Replace(buff(loopc - 2), " ")
        DT1 = filedata0.Split(DTmoji)
        filedata = reg.Replace(buff(loopc - 1), " ")
        DT0 = filedata.Split(DTmoji)
        Try
            DT2 = DT0(1)
        Catch ex As Exception
            DT2 = ""
        End Try
        Try
            DTDataNow1 = DT1(1)
        Catch ex As Exception
            DTDataNow1 = ""
        End Try

        ' If the newest line is empty or a transmit line, the line before it is used; if both are,
        ' nothing is done.
        If DT2 = "" Or DT2 = "Transmitting" Then
            If DTDataNow1 = "" Or DTDataNow1 = "Transmitting" Then
                Exit Sub
            Else
                DTline = filedata0
                DTbuffLine = buff(loopc - 2)
            End If
        Else
            DTline = filedata
            DTbuffLine = buff(loopc - 1)
        End If

        Try
            If DTline = String.Empty Then
            Else
                If wsjtxClockAdj1stFlg = True Then 'ClockAdjustで初回起動フラグ導入
                    wsjtxClockAdj1stFlg = False
                    wsjtxOlds = DTline
                    'ClockAdjustの場合ここから＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝＝
                    '前回のログを残す。
                    Dim filePath As String = ClockAdjLogfilePath
                    ' Each line is put in front of the box text, so the old log appears
                    ' newest-first, matching how new entries are added at the top below.
                    If File.Exists(filePath) Then
                        Using sr As StreamReader = New StreamReader(filePath, System.Text.Encoding.GetEncoding(932))
                            While sr.Peek() > -1
                                SetupForm.TextBox1.Text = sr.ReadLine & vbCrLf & SetupForm.TextBox1.Text
                            End While
                        End Using
                    End If
                    SetupForm.clearLog() 'ログをクリア
                Else

                    If DTline = wsjtxOlds Then
                    Else
                        ' Window size of the moving average, re-read on every changed line so a
                        ' new setting applies at once.
                        sumSize = Convert.ToInt32(SetupForm.ComboBox6.Text)
                        wsjtxOlds = DTline
                        'Wwhen buff changed.
                        DTitems = DTline.Split(DTmoji)
                        DTstr = DTitems(5) 'read NowDT
                        logDttim = DateTime.Now

                        ' Sequence number for the log, wrapping from 999 to 0 to fit its
                        ' three-digit format.
                        Ncounter = Ncounter + 1 'Counter3
                        If Ncounter > 999 Then
                            Ncounter = 0
                        End If

                        ' A DT of "-" is logged as T with no averaging; dtave and divs keep their
                        ' earlier values.
                        If DTstr = "-" Then 'Miss Adjust
                            elapsedTime = DateTime.Now.Subtract(StDt)
                            DTtitle = "T"
                            elapsedTimeretry = "0.00"
                        Else
                            ' Only readings inside the ComboBox3 to ComboBox4 range enter the
                            ' average; any other reading is logged as X.
                            If CDbl(DTstr) >= Convert.ToSingle(SetupForm.ComboBox3.Text) And CDbl(DTstr) <= Convert.ToSingle(SetupForm.ComboBox4.Text) Then
                                ' Shifts the window one slot toward its end, dropping the oldest
                                ' value, so dtdata(0) always holds the newest reading; with
                                ' sumSize 3, {a,b,c} becomes {new,a,b}.
                                For j As Integer = 0 To sumSize - 2
                                    dtdata(sumSize - 1 - j) = dtdata(sumSize - 2 - j)
                                Next
                                dtdata(0) = Convert.ToSingle(DTstr)
                                ' divs counts valid readings up to sumSize, so the average covers
                                ' only filled slots until the window is full; readings 0.4 then
                                ' 0.2 give dtave 0.3 with divs 2.
                                divs = divs + 1
                                If divs > sumSize Then divs = sumSize
                                dtsum = 0

                                For j As Integer = 0 To divs - 1
                                    dtsum = dtsum + dtdata(j)
                                Next
                                dtave = dtsum / divs                   '+
                                elapsedOff = Jikaku.Subtract(StDt)

                                ' No correction is made until more than ComboBox5 readings are
                                ' averaged; until then the line is logged as @.
                                If divs > Convert.ToInt32(SetupForm.ComboBox5.Text) Then
                                    ' An average inside the ComboBox1 to ComboBox2 band counts as
                                    ' on time (O), and the time of day is shifted only by the
                                    ' fixed offset.
                                    If dtave > Convert.ToSingle(SetupForm.ComboBox1.Text) And
                                        dtave < Convert.ToSingle(SetupForm.ComboBox2.Text) Then
                                        elapsedTime = DateTime.Now.Subtract(StDt)
                                        elapsedTime = elapsedTime.Add(elapsedOff)
                                        DTtitle = "O"
                                    Else

                                        ' The correction is the average's absolute value, with its
                                        ' direction in DTtitle. A positive average moves the time
                                        ' back and a negative one moves it forward: dtave 0.8 at
                                        ' 12:00:00.50 gives 11:59:59.70 before the offset is
                                        ' added.
                                        If dtave > 0 Then
                                            DTint = dtave 'Fixed Time
                                            DTtitle = "-"
                                        Else
                                            DTint = 0 - dtave
                                            DTtitle = "+"
                                        End If
                                        If DTtitle = "-" Then
                                            hengaku = Convert.ToString(DTint)
                                            ' The amount is parsed as seconds of today so it can
                                            ' be subtracted from Now, like StDt.
                                            DTstrTim = DateTime.Parse("0:0:" & hengaku)
                                            elapsedTime = DateTime.Now.Subtract(DTstrTim) 'Diff Time
                                        Else
                                            hengaku = Convert.ToString(DTint)
                                            DTstrTim = DateTime.Parse("0:0:" & hengaku)
                                            elapsedAve = DTstrTim.Subtract(StDt)
                                            elapsedTime = DateTime.Now.Subtract(StDt)
                                            elapsedTime = elapsedTime.Add(elapsedAve)
                                        End If
                                        elapsedTime = elapsedTime.Add(elapsedOff)
                                        ' TimeString carries the corrected time of day out of this
                                        ' method; only the + and - branches set it.
                                        TimeString = elapsedTime.ToString

                                        ' With reset enabled, the average restarts after each
                                        ' correction, so the next correction uses only readings
                                        ' taken after this one.
                                        If ClockAdjReset = "True" Then
                                            divs = 0
                                        End If

                                    End If
                                Else
                                    elapsedTime = DateTime.Now.Subtract(StDt)
                                    DTtitle = "@"
                                End If
                            Else
                                elapsedTime = DateTime.Now.Subtract(StDt)
                                DTtitle = "X"
                            End If
                            sw.Stop()
                            ' Elapsed milliseconds as text; the log keeps its first four
                            ' characters, padded with zeros if shorter.
                            elapsedTimeretry = sw.Elapsed.TotalMilliseconds
                        End If

                        ' Sign prefixes for the log: non-negative values get +, values that round
                        ' to 0.0 get a space, and negative values get none because ToString
                        ' already prints the minus.
                        If dtave >= 0 Then
                            DATstr_signplus = "+"
                        End If
                        If dtave.ToString("F1") = "0.0" Then
                            DATstr_signplus = " "
                        End If
                        If dtsum >= 0 Then
                            DATsum_signplus = "+"
                        End If
                        If dtsum.ToString("F1") = "0.0" Then
                            DATsum_signplus = " "
                        End If
                        ' A missing DT is shown as *.* with a blank sign, and a positive reading
                        ' gets an explicit +.
                        If DTstr = "-" Then
                            DATstr_signR = " "
                            DTstr = "*.*"
                        Else
                            If DTstr.Substring(0, 1) = "-" Then
                            Else
                                DATstr_signR = "+"
                            End If
                        End If

                        ' Only lines that produced a correction show the corrected time; padding
                        ' with 000 and cutting to 11 characters turns 11:59:59.7000000 into
                        ' 11:59:59.70. Other lines show a dashed placeholder in the same width.
                        If DTtitle = "+" Or DTtitle = "-" Then
                            logstrDate = Ncounter.ToString("D3") & " " &
                                Convert.ToInt32(divs).ToString("D3") & " " & DTtitle & " " &
                                logDttim.ToString("HH:mm:ss.ff") & " " &
                                (elapsedTime.ToString & "000").Substring(0, 11) & " " & DATstr_signplus & dtave.ToString("F1") & " " &
                                 "jt-x" & " " & DATstr_signR & DTstr & " " & (elapsedTimeretry & "000").Substring(0, 4) & " " & DTbuffLine & vbCrLf
                        Else
                            logstrDate = Ncounter.ToString("D3") & " " &
                                Convert.ToInt32(divs).ToString("D3") & " " & DTtitle & " " &
                                logDttim.ToString("HH:mm:ss.ff") & " " & "--:--:--.--" & " " & DATstr_signplus & dtave.ToString("F1") & " " &
                                "jt-x" & " " & DATstr_signR & DTstr & " " & (elapsedTimeretry & "000").Substring(0, 4) & " " & DTbuffLine & vbCrLf
                        End If

                        If ClockAdjCreateLog = "True" Then
                            ' Appended in Shift_JIS so the file can be read back with code page
                            ' 932 on the next first run.
                            System.IO.File.AppendAllText(ClockAdjLogfilePath, logstrDate, enc)
                        End If

                        ' New entries go on top, so the setup window lists the newest first.
                        SetupForm.TextBox1.Text = logstrDate & SetupForm.TextBox1.Text
                        sw.Reset()
                    End If
                End If
            End If
        Catch ex As Exception
            'エラー発生時の処理
            System.Media.SystemSounds.Exclamation.Play()
            ' Any parsing, conversion or file failure in the block ends here; the message asks for
            ' a restart with administrator rights, and divs is reset so the average starts over.
            MsgBox("Clock Adjust を使うには管理者権限で起動し直してください。" & vbCrLf &
                   "OKをクリックするとDT平均値をクリアして復帰します。" & vbCrLf & vbCrLf &
                   "エラーの詳細は以下の通りです。" & vbCrLf &
                   "処理： WSJTXDTProcess" & vbCrLf &
                   "発生： " & ex.Source & vbCrLf &
                   "トレース： " & ex.StackTrace & vbCrLf &
                   "説明： " & ex.Message, MsgBoxStyle.Critical, "例外 No." & Err.Number.ToString)
            divs = 0
            Exit Sub
        Finally
            ' Resets the stopwatch on every exit path so no time carries into the next call.
            sw.Reset()
        End Try
    End Sub

    ''' <summary>
    ''' Shows the newest QSO from the WSJT-X ADIF log once, then hands it to sendLog.
    ''' </summary>
    Private Sub WSJTXprocess()
        Dim logTime As DateTime
        Dim TotalText2 As String = ""
        Dim Total1 As String = ""
        Dim moji() As String = {"", ""}
        Dim ibunkatu As Integer = 0
        Dim One_QSO As String = ""
        Dim getALL() As String
        Dim Itemibunkatu As Integer = 0
        Try
            TotalText2 = GetFileAllData(filePathWSJTXLogAdi, 1024) 'adifファイルから全部読み込みます。
            ' Upper-case header and record markers are lowercased, so one split on the lower-case
            ' tag handles both spellings.
            Total1 = TotalText2.Replace("<EOH>", "<eoh>")
            ' The part after the last header marker holds the records.
            moji = Split(Total1, "<eoh>")
            ibunkatu = UBound(moji)
            One_QSO = moji(ibunkatu).Replace("<EOR>", "<eor>")
            getALL = Split(One_QSO, "<eor>")
            Itemibunkatu = UBound(getALL)
            ' The piece after the final <eor> is the trailing remainder, so index Itemibunkatu-1
            ' is the newest record. With no record the index is -1 and the catch shows the
            ' empty-log message.
            logANAwsjtx(getALL(Itemibunkatu - 1))

            ' Date, start time and call together identify a QSO; polling an unchanged file repeats
            ' all three and does nothing.
            If NewQSO_DATE3 = OldQSO_DATE3 And NewTIME_ON3 = OldTIME_ON3 And NewCALL3 = OldCALL3 Then
                'Do Nothing
            Else
                ' Setting and then clearing TopMost brings the form in front of other windows
                ' without leaving it pinned there.
                TopMost = True
                TopMost = False

                OldQSO_DATE3 = NewQSO_DATE3
                OldTIME_ON3 = NewTIME_ON3
                OldCALL3 = NewCALL3

                TextBox1.Text = NewCALL3
                ' QSO_DATE in YYYYMMDD form becomes YY/MM/DD, and TIME_ON in HHMM form becomes
                ' HH:MM with a U suffix.
                TextBox2.Text = Mid(NewQSO_DATE3, 3, 2) & "/" & Mid(NewQSO_DATE3, 5, 2) & "/" & Mid(NewQSO_DATE3, 7, 2)
                TextBox3.Text = Mid(NewTIME_ON3, 1, 2) & ":" & Mid(NewTIME_ON3, 3, 2) & "U"

                JaStation()

                If JSTflag = True Then
                    ' Rebuilds a full date from the UTC boxes. Parse gives an unspecified kind,
                    ' which ToLocalTime treats as UTC, and the boxes are rewritten in local time
                    ' with a J suffix.
                    logTime = DateTime.Parse("20" & TextBox2.Text & " " & Mid(TextBox3.Text, 1, 5)).ToLocalTime
                    TextBox2.Text = Mid(logTime.ToString("yyyy/MM/dd"), 3, 8)
                    If Mid(logTime.ToString("HH:mm:ss"), 3, 1) = ":" Then
                        TextBox3.Text = Mid(logTime.ToString("HH:mm:ss"), 1, 5) & "J"
                    Else
                        TextBox3.Text = "0" & Mid(logTime.ToString("HH:mm:ss"), 1, 4) & "J"
                    End If
                End If

                TextBox4.Text = NewRST_SENT
                TextBox5.Text = NewRST_RCVD
                ' Frequency and mode are overwritten only while their boxes are yellow; otherwise
                ' the text already in them is kept.
                If TextBox6.BackColor = Color.Yellow Then
                    If checkkHz = True Then
                        NewFREQ = zeroSupFreq(NewFREQ)
                    End If
                    TextBox6.Text = NewFREQ
                End If
                If TextBox7.BackColor = Color.Yellow Then
                    ' With the submode option on, the submode is preferred and the mode is the
                    ' fallback when the record has none.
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
                Decoder = Decoder4old3
                GBtytle = "WSJT-X"
                GroupBox1.Text = GBtytle & " (HF: " & LinkJT65HF & " , JT: " & LinkWSJT & " , HQX: " & LinkHQX & " , JT-X: " & LinkWSJTX & " , DX: " & LinkJTDX & " , MSHV: " & LinkMSHV & " " & LinkMSHV2 & " , Al: " & LinkJTAlert & " , JS: " & LinkJS8Call & " , Udp: " & LinkUdp & ")"
                ' The Adif fields pass the record's date, times and band to setRemarks and
                ' sendLog.
                AdifQsoDate = NewQSO_DATE3
                AdifTimeOn = NewTIME_ON3
                AdifTimeOff = NewTIME_OFF
                AdifBand = NewBAND
                setRemarks()
                Refresh()
                sendLog()
                If useCounter = True Then
                    counter = counter + 1
                End If
                setRemarks()
            End If
        Catch ex As Exception
            System.Media.SystemSounds.Exclamation.Play()
            Dim result As DialogResult = MessageBox.Show("WSJT-Xのログファイルが以下のいずれかの状況です。" & vbCrLf &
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
            If result = DialogResult.Yes Then
                MsgBox("エラーの詳細は以下の通りです。" & vbCrLf &
                "「OK」をクリックするとSetup画面を表示します。" & vbCrLf & vbCrLf &
                "処理： WSJTXprocess" & vbCrLf &
                "発生： " & ex.Source & vbCrLf &
                "トレース： " & ex.StackTrace & vbCrLf &
                "説明： " & ex.Message,
                MsgBoxStyle.Critical,
                "例外 No." & Err.Number.ToString)
            ElseIf result = DialogResult.No Then
            End If
            ' Whichever button is chosen, the setup screen opens after the error dialog.
            StartSetup()
        Finally
        End Try
    End Sub
End Class
