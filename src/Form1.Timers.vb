' Drives the main form's polling cycle and the helpers around it. startAsInitial loads the ini
' settings and reopens the UDP listener. Timer2 runs the startup checks (window position,
' membership-file age, eQSL password inheritance), stops itself and starts Timer1. Each Timer1
' tick stops the timer, runs the processor for every linked and enabled decoder, and restarts the
' timer with LogSearchInterval. setRemarks composes the remark labels, setTextBoxToVar copies the
' textboxes and those labels into Adif1, and the timeSet routines rewrite the date and time
' textboxes with a "U" (UTC) or "J" (local) suffix.
Imports System.Net.Sockets
Imports System.Text
Imports System.Data.SQLite
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs ExtMacro and calcGL, then builds Label9 (QTH) and the two remark lines Label11 and
    ''' Label12. AzDist goes in front of QTH when checkAzDQTH is set; otherwise it goes in front of
    ''' remark 1 (checkAzDRemarks1) or remark 2 (checkAzDRemarks2), and remark 1 wins if both are
    ''' set. With useCounter, the counter prefix goes to remark 1 if checkRemarks1 is set, else to
    ''' remark 2 if checkRemarks2 is set, else nowhere. Example: AzDist and counter both on remark 1
    ''' gives Label11 = AzDist + prefix + ExtRemarks1.
    ''' </summary>
    Private Sub setRemarks()
        ExtMacro()
        calcGL()
        ' Built once before the branches, even on paths where no counter is shown: preFix, the
        ' counter formatted by cntFormat with figures, then a trailing space that separates it
        ' from the remark text.
        Dim figuresPreFix As String = preFix + cntFormat(counter, figures) + " "
        Label14.Text = Name
        If useAzDistance = True Then
            If checkAzDQTH = True Then
                Label9.Text = AzDist + QTH
                If useCounter = True Then
                    If checkRemarks1 = True Then
                        Label11.Text = figuresPreFix + ExtRemarks1
                        Label12.Text = ExtRemarks2
                    Else
                        If checkRemarks2 = True Then
                            Label11.Text = ExtRemarks1
                            Label12.Text = figuresPreFix + ExtRemarks2
                        Else
                            Label11.Text = ExtRemarks1
                            Label12.Text = ExtRemarks2
                        End If
                    End If
                Else
                    Label11.Text = ExtRemarks1
                    Label12.Text = ExtRemarks2
                End If
            Else

                Label9.Text = QTH
                If checkAzDRemarks1 = True Then
                    If useCounter = True Then
                        If checkRemarks1 = True Then
                            Label11.Text = AzDist + figuresPreFix + ExtRemarks1
                            Label12.Text = ExtRemarks2
                        Else
                            If checkRemarks2 = True Then
                                Label11.Text = AzDist + ExtRemarks1
                                Label12.Text = figuresPreFix + ExtRemarks2
                            Else
                                Label11.Text = AzDist + ExtRemarks1
                                Label12.Text = ExtRemarks2
                            End If
                        End If
                    Else
                        Label11.Text = AzDist + ExtRemarks1
                        Label12.Text = ExtRemarks2
                    End If
                Else
                    If checkAzDRemarks2 = True Then
                        If useCounter = True Then
                            If checkRemarks1 = True Then
                                Label11.Text = figuresPreFix + ExtRemarks1
                                Label12.Text = AzDist + ExtRemarks2
                            Else
                                If checkRemarks2 = True Then
                                    Label11.Text = ExtRemarks1
                                    Label12.Text = AzDist + figuresPreFix + ExtRemarks2
                                Else
                                    Label11.Text = ExtRemarks1
                                    Label12.Text = AzDist + ExtRemarks2
                                End If
                            End If
                        Else
                            Label11.Text = ExtRemarks1
                            Label12.Text = AzDist + ExtRemarks2
                        End If
                    Else
                        Label11.Text = ExtRemarks1
                        Label12.Text = ExtRemarks2
                    End If
                End If
            End If
        Else
            Label9.Text = QTH
            If useCounter = True Then
                If checkRemarks1 = True Then
                    Label11.Text = figuresPreFix + ExtRemarks1
                    Label12.Text = ExtRemarks2
                Else
                    If checkRemarks2 = True Then
                        Label11.Text = ExtRemarks1
                        Label12.Text = figuresPreFix + ExtRemarks2
                    Else
                        Label11.Text = ExtRemarks1
                        Label12.Text = ExtRemarks2
                    End If
                End If
            Else
                Label11.Text = ExtRemarks1
                Label12.Text = ExtRemarks2
            End If
        End If

        ' Applied after all branches, so the decoder name lands in front of any AzDist or counter
        ' text already placed. If checkDRRemarks1 is off, it goes to Label12 instead.
        If useDecoderRecord = True Then
            If checkDRRemarks1 = True Then
                Label11.Text = Decoder + " " + Label11.Text
            Else
                Label12.Text = Decoder + " " + Label12.Text
            End If
        End If
        ' Forces an immediate repaint so the new labels show even while the UI thread stays busy.
        Refresh()

    End Sub

    ''' <summary>
    ''' Fills the Adif1 record from the entry textboxes. The date comes from TextBox2 ("yy/MM/dd")
    ''' and the time from the first five characters of TextBox3 ("HH:mm"). TextBox3 must hold at
    ''' least five characters whenever TextBox2 is not empty.
    ''' </summary>
    Private Sub setTextBoxToVar()
        Adif1.HisCall = TextBox1.Text
        ' Fallback used only when TextBox2 is empty, so DateTime.Parse always has a value to
        ' parse.
        Dim useTextBox3 As String = "1992/2/16 12:15:12"
        If TextBox2.Text <> "" Then
            ' Compares the two-digit year as a string. "98" is greater than "50" and gives 1998;
            ' "24" gives 2024. "50" itself is not greater, so it also gets the "20" century.
            If TextBox2.Text.Substring(0, 2) > "50" Then
                useTextBox3 = "19" + TextBox2.Text + " " + TextBox3.Text.Substring(0, 5) + ":00"
            Else
                useTextBox3 = "20" + TextBox2.Text + " " + TextBox3.Text.Substring(0, 5) + ":00"
            End If
        End If
        Dim useTextBox3Date As DateTime = DateTime.Parse(useTextBox3)
        Dim qsoDateTime As DateTime = useTextBox3Date
        If TextBox3.Text <> "" Then
            ' A sixth character "J" marks a local time written by the timeSet routines, so it is
            ' turned back to UTC. Any other suffix is taken as UTC already.
            If TextBox3.Text.Substring(5, 1) = "J" Then
                qsoDateTime = useTextBox3Date.ToUniversalTime
            Else
                qsoDateTime = useTextBox3Date
            End If
        End If

        ' The slicing below works by character position and expects ToString to give a "yyyy/MM/dd
        ' H:mm:ss" layout. In "2024/03/05 9:07:00", character 12 is ":", which gives time_on
        ' "0907". In "2024/03/05 19:07:00" the else branch takes "19" and "07", giving "1907".
        Dim timeOnOffVar As String = qsoDateTime.ToString
        Adif1.qso_date = timeOnOffVar.Substring(0, 4) + timeOnOffVar.Substring(5, 2) + timeOnOffVar.Substring(8, 2)
        If timeOnOffVar.Substring(12, 1) = ":" Then
            Adif1.time_on = "0" + timeOnOffVar.Substring(11, 1) + timeOnOffVar.Substring(13, 2)
        Else
            Adif1.time_on = timeOnOffVar.Substring(11, 2) + timeOnOffVar.Substring(14, 2)
        End If

        ' The QSO end is recorded as equal to its start.
        Adif1.qso_date_off = Adif1.qso_date
        Adif1.time_off = Adif1.time_on
        ' With checkUseS off, both time fields are limited to their first four characters (HHMM).
        If checkUseS = False Then
            Adif1.time_on = Adif1.time_on.Substring(0, 4)
            Adif1.time_off = Adif1.time_off.Substring(0, 4)
        End If
        Adif1.rst_sent = TextBox4.Text
        Adif1.rst_rcvd = TextBox5.Text
        Adif1.freq = TextBox6.Text
        Adif1.mode = TextBox7.Text
        ' An "MFSK" mode is logged with submode FT4. With checkSubM on, the mode box shows FT4
        ' instead.
        If Adif1.mode = "MFSK" Then
            Adif1.submode = "FT4"
            If checkSubM = True Then
                TextBox7.Text = Adif1.submode
            End If
        Else
            Adif1.submode = ""
        End If
        Adif1.gridsqure = TextBox8.Text
        Adif1.qsl_via = TextBox10.Text
        Adif1.name = TextBox11.Text
        Adif1.adif_qth = TextBox12.Text
        ' makeAdif adds the remarks Label11 and Label12 to comment and notes.
        Adif1.comment = ""
        Adif1.notes = ""
        ' The two remark labels are joined without a separator.
        Adif1.qslmsg = Label11.Text + Label12.Text
        Adif1.prop_mode = ""
        Adif1.tx_pwr = ""
        Adif1.adif_operator = ""
        ' Own-station fields come from the configured call and grid, not from the textboxes.
        Adif1.station_callsign = MyCall
        Adif1.my_gridsqure = MyGL
        Adif1.eqsl_qsl_sent = ""
        Adif1.lotw_qsl_sent = ""
        Adif1.clublog_qso_upload_status = ""
    End Sub

    ''' <summary>
    ''' Shows O or X for each upload service in Label13. A service shows O only when internet access
    ''' is allowed and its upload-as-requested flag is set, so with allowInternetAccess off all four
    ''' show X.
    ''' </summary>
    Private Sub setTitle()
        Dim Veqsl As String = "X"
        Dim VLoTW As String = "X"
        Dim VClubLog As String = "X"
        Dim VHRDLog As String = "X"

        If allowInternetAccess = True Then
            If eqslCheckUploadAsRequested = True Then
                Veqsl = "O"
            End If
            If lotwCheckUploadAsRequested = True Then
                VLoTW = "O"
            End If
            If clublogCheckUploadAsRequested = True Then
                VClubLog = "O"
            End If
            If hrdlogCheckUploadAsRequested = True Then
                VHRDLog = "O"
            End If
        End If
        ' Also resets the window caption, which drops any startup or debug suffix added earlier.
        Text = "JT_Linker - " + MyCall + "_" + MyGL + "_" + lotwLocation
        Label13.Text = "Upload (eQSL: " + Veqsl + " , LoTW: " + VLoTW + " , ClubLog: " + VClubLog + " , HRDLog: " + VHRDLog + ")"
    End Sub
    ''' <summary>
    ''' Order matters here: the ini path is resolved, setIni and clearINbox run, and only then is
    ''' the ini file read and applied through setParam. After that, the per-QSO New* overrides are
    ''' blanked and the checkboxes and remarks are built from the loaded settings.
    ''' </summary>
    Private Sub startAsInitial()
        NotifyIcon1.Visible = False
        getIniFilePath()
        setIni()
        clearINbox()
        ReadIniFile(filePathInidata)
        setParam()
        NewTXPWR = ""
        NewCOMMENT = ""
        NewOPERATOR = ""
        NewPROPMODE = ""
        NewNAMEQrzCom = ""
        NewQTHQrzCom = ""
        NewADDRESSQrzCom = ""

        setCheckBox()
        setRemarks()
        Text = "JT_Linker - " + MyCall + "_" + MyGL + "_" + lotwLocation + ".... Startup ...."
        If debugSwWeblog = True Then
            Text = Text + "  Debug"
            Label1.ForeColor = Color.Red
        End If

        ' "My Call" and an empty call are both treated as an unset call, which opens
        ' setCallGlPath.
        If MyCall = "My Call" Or MyCall = "" Then
            setCallGlPath()
        End If
        ' The listener is closed and reopened with a one-second pause between; the Sleep runs on
        ' the UI thread, so the form is frozen for that second.
        UdpClose()
        Refresh()
        Thread.Sleep(1000)
        UdpOpen()
        UdpRcvFlg = False    'クラス間の通信に使う.
    End Sub

    ''' <summary>
    ''' Opens the setup dialog (Form2) modally, owned by this form, and disposes of it afterwards.
    ''' Remarks and parameters are then rebuilt so changes made in the dialog take effect at once.
    ''' </summary>
    Private Sub StartSetup()
        Dim frm As Form2 = New Form2()
        frm.Owner = Me
        frm.ShowDialog()
        frm.Dispose()
        setRemarks()
        setParam()
    End Sub

    ''' <summary>
    ''' Returns the last lines of a file by scanning backwards in 32-byte chunks for line feeds (10).
    ''' FileShare.ReadWrite lets it read a log that another program still has open for writing.
    ''' </summary>
    Public Shared Function Tail(ByVal path As String, Optional ByVal lines As Integer = 1, Optional ByVal encoding As String = "UTF-8") As String
        Dim chunkSize As Integer = 32
        Dim readStart As Integer
        Dim readSize As Integer
        Dim readLines As Integer
        Dim buf(chunkSize - 1) As Byte
        Dim firstReadFlg As Boolean = True    '初回読み込み
        Dim findFlg As Boolean
        Dim chunkNo As Integer = 0

        Using fs As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Do
                ' readSize is the total number of bytes from the end covered by chunks 0 through
                ' chunkNo, capped at the file length. Example: a 70-byte file at chunkNo 2 gives
                ' min(70, 96) = 70.
                readSize = Math.Min(CInt(fs.Length), (chunkNo + 1) * chunkSize)

                '読み出し開始位置初期化
                readStart = 0

                ' Once earlier chunks already cover the whole file, the loop stops with readStart
                ' 0, so the whole file is returned. Only an empty file with no lines counted
                ' throws.
                If fs.Length <= chunkNo * chunkSize Then
                    If readLines <= 0 AndAlso fs.Length <= 0 Then
                        Throw New ArgumentOutOfRangeException("NOT FOUND DATA")
                    Else
                        Exit Do
                    End If
                End If

                '読込
                fs.Seek(-readSize, SeekOrigin.End)
                ' Only the bytes of the new chunk are read: the seek puts the stream at the start
                ' of the covered region, which is where this chunk begins. With 70 bytes and
                ' chunkNo 2, that is 70 - 64 = 6 bytes.
                Dim makeBufLen As Integer = readSize - chunkSize * chunkNo

                For i As Integer = 0 To makeBufLen - 1
                    i += fs.Read(buf, i, makeBufLen - i)
                Next

                '改行位置カウント
                For i As Integer = makeBufLen - 1 To 0 Step -1
                    ' Line feeds are counted backwards. A line feed that is the very last byte of
                    ' the file is skipped, so a trailing newline does not count as an empty line.
                    ' Example with lines = 1 and "a\nb\n": index 3 is skipped, index 1 is counted,
                    ' readStart becomes 2, and "b\n" is returned.
                    If buf(i) = 10 Then
                        If firstReadFlg AndAlso i = makeBufLen - 1 Then
                        Else
                            readLines += 1
                            If readLines = lines Then
                                readStart = i + 1
                                findFlg = True
                                Exit For
                            End If
                        End If
                    End If
                Next

                firstReadFlg = False
                If findFlg Then Exit Do

                chunkNo += 1
            Loop
            ' readStart is measured from the start of the last chunk read, which itself starts
            ' readSize bytes before the end. Seeking to -readSize + readStart therefore lands just
            ' after the found line feed.
            fs.Seek(-readSize + readStart, SeekOrigin.End)

            ' Disposing of the reader also closes the underlying file stream.
            Using sr As New StreamReader(fs)
                Return sr.ReadToEnd
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Each click moves to the next QSL-via text in defaultQslLettersList and wraps to index 0
    ''' after the last. Timer1 is paused during the change and restarted with LogSearchInterval; a
    ''' non-numeric interval makes Convert.ToInt32 throw.
    ''' </summary>
    Private Sub TextBox10_Click(sender As Object, e As EventArgs) Handles TextBox10.Click
        Timer1.Stop()
        If defaultQslLettersListIndex < defaultQslLettersList.Length - 1 Then
            defaultQslLettersListIndex += 1
        Else
            defaultQslLettersListIndex = 0
        End If
        defaultQslLetters = defaultQslLettersList(defaultQslLettersListIndex) + "   "
        TextBox10.Text = defaultQslLetters
        Timer1.Interval = Convert.ToInt32(LogSearchInterval)
        Timer1.Start()

    End Sub
    ''' <summary>
    ''' Stops the timer for the whole pass and restarts it at the end, so the next poll starts
    ''' LogSearchInterval after this pass finishes, however long the decoder processing takes.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Stop()

        ' With AutoTasktrayIn "True", StartupCounter counts ticks down while the caption shows
        ' progress. On the tick that finds it at 0, the form is hidden, made transparent and
        ' replaced by the tray icon, and InitFlag is cleared. Example: a counter of 3 hides the
        ' form on the fourth tick.
        If InitFlag = True And AutoTasktrayIn = "True" Then
            If StartupCounter = 0 Then
                Me.Hide()
                Me.Opacity = 0
                NotifyIcon1.Visible = True
                InitFlag = False
                setTitle()
                GroupBox1.Text = GBtytle + " (HF: " + LinkJT65HF + " , JT: " + LinkWSJT + " , HQX: " + LinkHQX + " , JT-X: " + LinkWSJTX + " , DX: " + LinkJTDX + " , MSHV: " + LinkMSHV + " " + LinkMSHV2 + " , Al: " + LinkJTAlert + " , JS: " + LinkJS8Call + " , Udp: " + LinkUdp + ")"
            Else
                StartupCounter -= 1
                Text = "JT_Linker - " + MyCall + "_" + MyGL + "_" + lotwLocation + ".... Putting in the Tasktry ...."
            End If
        Else
            InitFlag = False
            setTitle()

            GroupBox1.Text = GBtytle + " (HF: " + LinkJT65HF + " , JT: " + LinkWSJT + " , HQX: " + LinkHQX + " , JT-X: " + LinkWSJTX + " , DX: " + LinkJTDX + " , MSHV: " + LinkMSHV + " " + LinkMSHV2 + " , Al: " + LinkJTAlert + " , JS: " + LinkJS8Call + " , Udp: " + LinkUdp + ")"

            ' No link is set when every flag is "X". The user is asked to set one; choosing Cancel
            ' sets AtodeFlag, so the prompt does not come back on later ticks.
            If LinkJT65HF = "X" And LinkWSJT = "X" And LinkWSJTX = "X" And LinkHQX = "X" And LinkJTDX = "X" And LinkMSHV = "X" And LinkMSHV2 = "X" And LinkJTAlert = "X" And LinkJS8Call = "X" And LinkUdp = "X" Then
                If AtodeFlag = False Then
                    If MsgBox("少なくとも、JT65-HF、WSJT、JT65-HF HB9HQX-Edtion、wsjtx、MSHV、JTAlert、JS8Call、UDPのどれか一つへリンク設定してください。" + vbCrLf + "「ＯＫ」：　　　今すぐリンク設定する時" + vbCrLf + "「キャンセル」：　あとでリンク設定する時", vbOKCancel) = MsgBoxResult.Ok Then
                        setPath()
                    Else
                        AtodeFlag = True
                        MsgBox("このままではログデータの転送が正常に出来ません。" + vbCrLf + "後ほどsetupよりリンクを設定してください。")
                    End If
                End If
            Else
                ' Per-pass fields are blanked before any processor runs, so values from the
                ' previous pass do not carry into this one.
                AdifQsoDate = ""
                AdifTimeOn = ""
                AdifTimeOff = ""
                AdifBand = ""
                NewTXPWR = ""
                NewCOMMENT = ""
                NewOPERATOR = ""
                NewPROPMODE = ""
                NewNAMEQrzCom = ""
                NewQTHQrzCom = ""
                NewADDRESSQrzCom = ""
                ' Each processor runs only when its link flag and its DecoderNEnable switch are
                ' both set. Its clock (DT) routine follows only when ClockAdjEnable is the string
                ' "True". The order of the decoders below is fixed.
                If LinkJT65HF = "O" And Decoder1Enable = True Then
                    JT65HFprocess()
                    If ClockAdjEnable = "True" Then
                        JT65DTprocess()
                    End If
                End If

                If LinkWSJT = "O" And Decoder2Enable = True Then
                    WSJTprocess()
                    If ClockAdjEnable = "True" Then
                        WSJTDTprocess()
                    End If
                End If

                If LinkHQX = "O" And Decoder3Enable = True Then
                    HQXprocess()
                    If ClockAdjEnable = "True" Then
                        HQXDTprocess()
                    End If
                End If

                If LinkWSJTX = "O" And Decoder4Enable = True Then
                    WSJTXprocess()
                    If ClockAdjEnable = "True" Then
                        WSJTXDTprocess()
                    End If
                End If

                If LinkJTDX = "O" And Decoder5Enable = True Then
                    JTDXprocess()
                    If ClockAdjEnable = "True" Then
                        JTDXDTprocess()
                    End If
                End If

                ' The MSHV links count as enabled with "1" and "2", not with "O" like the others.
                If LinkMSHV = "1" And Decoder6Enable = True Then
                    MSHVprocess()
                    If ClockAdjEnable = "True" Then
                        MSHVDTprocess()
                    End If
                End If

                If LinkMSHV2 = "2" And Decoder7Enable = True Then
                    MSHV2process()
                    If ClockAdjEnable = "True" Then
                        MSHV2DTprocess()
                    End If
                End If

                If LinkJTAlert = "O" And Decoder8Enable = True Then
                    JTAlertprocess()
                End If

                If LinkJS8Call = "O" And Decoder9Enable = True Then
                    JS8Callprocess()
                End If

                If LinkUdp = "O" And Decoder10Enable = True Then     '  WSJTXが送ってくるUDPデータを読み込む
                    Udpprocess()
                End If
            End If
        End If
        ' setTitle rewrites the caption on every pass, so the debug marker is added again each
        ' time.
        If debugSwWeblog = True Then
            Text = Text + "  Debug"
            Label1.ForeColor = Color.Red
        End If
        Timer1.Interval = Convert.ToInt32(LogSearchInterval)
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Stops itself and does not restart, then starts Timer1 at the end, so log polling only begins
    ''' after these startup checks. Any WeblogResponseDisplayTime text other than the two listed
    ''' gives a 2000 ms message time.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer2.Tick
        Timer2.Stop()
        If WeblogResponseDisplayTime = "Display 5 Sec." Then
            displayTimer = "5000"
        ElseIf WeblogResponseDisplayTime = "Display 10 Sec." Then
            displayTimer = "10000"
        Else
            displayTimer = "2000"
        End If

        AddOwnedForm(SetupForm)
        SetupForm.Show()
        ' The setup form is shown once to create it, then its visibility is set from
        ' f3VisibleFlag.
        SetupForm.Visible = f3VisibleFlag
        ' The position is taken relative to the screen that holds the form. If any edge lies off
        ' that screen, Form4 opens modally. Example: screen width 1920 and form width 600 with
        ' Left 1400 gives 1400 > 1320, so Form4 opens.
        Dim scr As Screen = Screen.FromControl(Me)
        JTposLeft = Me.Left - scr.Bounds.X
        JTposTop = Me.Top - scr.Bounds.Y
        DispWidth = scr.Bounds.Width
        DispHeight = scr.Bounds.Height
        If JTposLeft > DispWidth - Me.Width Or JTposTop > DispHeight - Me.Height Or JTposLeft < 0 Or JTposTop < 0 Then
            Dim frm As New Form4
            frm.Owner = Me
            frm.ShowDialog()
            frm.Dispose()
        End If

        ' The age is today's midnight minus the file's last write time, in whole days. A file
        ' written three days ago at 10:00 is 2 days 14 hours old, so Days is 2. A missing file
        ' reports a very old write time and counts as stale.
        If allowInternetAccess = True Then
            Dim fi As New FileInfo(filePathAGmemberDated)
            Dim fimodate As DateTime = fi.LastWriteTime
            Dim todaydate As DateTime = DateTime.Today
            Dim day_diff As New TimeSpan
            day_diff = todaydate - fimodate
            If Convert.ToInt32(day_diff.Days) >= DownloadMembershipFiles Then
                If DMFconfirmationMessage = True Then
                    Dim dr As DialogResult = MessageBox.Show(Me, "ファイルを更新しますか",
                                   "JT_Linker: eQSL、LoTWのメンバー確認ファイルが古いです",
                                   MessageBoxButtons.OKCancel,
                                   MessageBoxIcon.Exclamation,
                                   MessageBoxDefaultButton.Button1)
                    If dr = System.Windows.Forms.DialogResult.OK Then
                        DLMembershipFiles()
                    ElseIf dr = System.Windows.Forms.DialogResult.Cancel Then
                    End If
                Else
                    DLMembershipFiles()
                End If
            End If
        Else
            ' Without internet access, a notice is shown for displayTimer milliseconds; the Sleep
            ' blocks the UI thread for that time.
            Dim f7 As New Form7
            f7.f7Message = "インターネット接続の許可が無いので、eQSL、LoTW、ClubLogは使えません。"
            f7.f7Left = Me.Left
            f7.f7Top = Me.Top
            f7.Show(Me)
            f7.Refresh()
            Threading.Thread.Sleep(Convert.ToInt32(displayTimer))
            f7.Dispose()
        End If

        '### eQSL Passward 全コールサインへの継承 ########################################################################################
        '### 全コールサインへのPassward, 一致するコールサインのみへのPassward継承 ############################################################
        If eqsl_user <> "" And eqsl_pswd <> "" Then
            ' The default button is No (Button2), which gives the password only to the matching
            ' callsign.
            Dim dr2 As DialogResult = MessageBox.Show("はい：　全てのコールサインにパスワードを継承。" + vbCrLf +
                                    "いいえ：　一致したコールサインにパスワードを継承。" + vbCrLf +
                                    "キャンセル：　パスワードの継承はしません。",
                                   "eQSLパスワードの継承",
                                   MessageBoxButtons.YesNoCancel,
                                   MessageBoxIcon.Exclamation,
                                   MessageBoxDefaultButton.Button2)
            ' Both lists are resized to match MyCallList; existing entries are kept and entries
            ' past its length are dropped. This happens even when the user picks Cancel.
            Array.Resize(eqslPswdList, MyCallList.Length)
            Array.Resize(eqslPswdListAsterisk, MyCallList.Length)
            ' Yes gives every callsign the decrypted password, and the asterisk list gets a mask
            ' of the same length for display. No gives it only to entries equal to eqsl_user and
            ' blanks all the others.
            If dr2 = System.Windows.Forms.DialogResult.Yes Then
                For i As Integer = 0 To MyCallList.Length - 1
                    eqslPswdList(i) = Decrypt(eqsl_pswd)
                    eqslPswdListAsterisk(i) = New String("*"c, Decrypt(eqsl_pswd).Length)
                Next
            ElseIf dr2 = System.Windows.Forms.DialogResult.No Then
                For i As Integer = 0 To MyCallList.Length - 1
                    If MyCallList(i) = eqsl_user Then
                        eqslPswdList(i) = Decrypt(eqsl_pswd)
                        eqslPswdListAsterisk(i) = New String("*"c, Decrypt(eqsl_pswd).Length)
                    Else
                        eqslPswdList(i) = ""
                        eqslPswdListAsterisk(i) = ""
                    End If
                Next
            ElseIf dr2 = System.Windows.Forms.DialogResult.Cancel Then
            End If
        End If
        Timer1.Interval = Convert.ToInt32(LogSearchInterval)
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Downloads the eQSL AG member list and/or the LoTW activity file. Each download has its own
    ''' progress window and stopwatch, tim3 times the whole run, and a summary is shown at the end.
    ''' </summary>
    Private Sub DLMembershipFiles()
        Dim eqslMessage As String = ""
        Dim lotwMessage As String = ""
        Dim totalMessage As String = ""
        Dim tim1 As New Stopwatch()
        Dim tim2 As New Stopwatch()
        Dim tim3 As New Stopwatch()
        Dim f7 As New Form7
        totalMessage = ""

        '### AGMemberListDated や lotw-user-activity の読み込み秒数を調べる(開始)####################################################
        tim3.Start()

        If eqslCheckVerifyAgMembership = True Then
            f7.f7Message = "ファイルが古いので" + vbCrLf + "eQSL から AGMemberListDated.txt を読み込み込んでいます.........."
            f7.f7Left = Me.Left
            f7.f7Top = Me.Top
            f7.Show(Me)
            f7.Refresh()
            eqslMessage = ""
            tim1.Start()
            getAGMemberList()
            tim1.Stop()
            ' TimeSpan text is "hh:mm:ss.fffffff", so Substring(6, 6) takes "ss.fff";
            ' "00:00:03.4567890" gives "03.456". A span of whole seconds prints without a
            ' fraction, is shorter than 12 characters, and leaves the message empty.
            If Convert.ToString(tim1.Elapsed).Length >= 12 Then
                eqslMessage = Convert.ToString(tim1.Elapsed).Substring(6, 6) + "秒 + ResponseTime 掛かりました" + vbCrLf + vbCrLf
            End If
            f7.Dispose()
        End If

        ' verifyClublogLogSearch reads the same list.
        If lotwCheckVerifyMembership = True Or clublogCheckLogSearch = True Then
            Dim f71 As New Form7
            ' The eQSL timing text, if any, is carried into the LoTW progress window so it stays
            ' visible while the second download runs.
            f71.f7Message = eqslMessage + "ファイルが古いので" + vbCrLf + "LoTW から lotw-user-activity.csv を読み込んでいます.........."
            f71.f7Left = Me.Left
            f71.f7Top = Me.Top
            f71.Show(Me)
            f71.Refresh()
            lotwMessage = ""
            tim2.Start()
            getLotwUserActivity()
            f71.Dispose()
            tim2.Stop()
            If Convert.ToString(tim2.Elapsed).Length >= 12 Then
                lotwMessage = Convert.ToString(tim2.Elapsed).Substring(6, 6) + "秒 + ResponseTime 掛かりました" + vbCrLf + vbCrLf
            End If
        End If
        tim3.Stop()
        If Convert.ToString(tim3.Elapsed).Length >= 12 Then
            totalMessage = "トータル" + Convert.ToString(tim3.Elapsed).Substring(6, 6) + "秒 + ResponseTime 掛かりました"
        End If

        Dim totLotwMessage As String = ""
        ' eQSL alone reports the eQSL time plus the total. LoTW alone, or both, reports the LoTW
        ' time plus the total. A download triggered only by clublogCheckLogSearch matches neither
        ' flag and shows no summary.
        If eqslCheckVerifyAgMembership = True And lotwCheckVerifyMembership = False Then
            totLotwMessage = eqslMessage + totalMessage
        ElseIf eqslCheckVerifyAgMembership = False And lotwCheckVerifyMembership = True Then
            totLotwMessage = lotwMessage + totalMessage
        ElseIf eqslCheckVerifyAgMembership = True And lotwCheckVerifyMembership = True Then
            totLotwMessage = lotwMessage + totalMessage
        Else
            totLotwMessage = ""
        End If
        If totLotwMessage <> "" Then
            Dim f7tot As New Form7
            f7tot.f7Left = Me.Left
            f7tot.f7Top = Me.Top
            f7tot.f7Message = totLotwMessage
            f7tot.Show(Me)
            f7tot.Refresh()
            Threading.Thread.Sleep(Convert.ToInt32(displayTimer))
            f7tot.Dispose()
        End If
    End Sub
    Private Sub timeSet(ByVal str As String)
        ' A "J" date and time were already turned local (WSJTprocess or an earlier call): they go
        ' back to UTC first, so the rule below and the conversion to local run on UTC once.
        If Mid(TextBox3.Text, 6, 1) = "J" Then
            ' The year is rebuilt as "20" + yy, and ToUniversalTime treats the parsed text as
            ' local time.
            Dim utcTime As DateTime = DateTime.Parse("20" + TextBox2.Text + " " + Mid(TextBox3.Text, 1, 5)).ToUniversalTime()
            TextBox2.Text = Mid(utcTime.ToString("yyyy/MM/dd"), 3, 8)
            TextBox3.Text = utcTime.ToString("HH:mm") + "U"
        End If
        ' Midnight rollover: if the shown time is in hour 00 and the new time is in hour 23, the
        ' new QSO belongs to the previous day, so the date drops by one (day 05 becomes 04) before
        ' the time is replaced.
        If Mid(TextBox3.Text, 1, 2) = "00" And Mid(str, 1, 2) = "23" Then
            Dim dt As Object = DateAdd("d", -1, DateValue("20" + TextBox2.Text))
            TextBox2.Text = Mid(DateTime.Parse(dt).ToString("yyyy/MM/dd"), 3, 8)
        End If
        ' str starts with four digits "HHmm", which become "HH:mm" with the U suffix, for example
        ' "2359" to "23:59U".
        TextBox3.Text = Mid(str, 1, 2) & ":" & Mid(str, 3, 2) & "U"

        If JSTflag = True Then
            ' DateTime.Parse gives an unspecified kind, which ToLocalTime treats as UTC, so this
            ' converts the UTC text to local time. The result is written back with a "J" suffix,
            ' which later calls read as local.
            Dim outTime As DateTime = DateTime.Parse("20" + TextBox2.Text + " " + Mid(TextBox3.Text, 1, 5)).ToLocalTime()
            TextBox2.Text = Mid(outTime.ToString("yyyy/MM/dd"), 3, 8)
            If Mid(outTime.ToString("HH:mm:ss"), 3, 1) = ":" Then
                TextBox3.Text = Mid(outTime.ToString("HH:mm:ss"), 1, 5) + "J"
            Else
                TextBox3.Text = "0" + Mid(outTime.ToString("HH:mm:ss"), 1, 4) + "J"
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same as timeSet but without first turning a "J" value back to UTC, so the 00/23 rollover
    ''' test reads whatever TextBox3 currently holds.
    ''' </summary>
    Private Sub timeSet3R(ByVal str As String)
        If Mid(TextBox3.Text, 1, 2) = "00" And Mid(str, 1, 2) = "23" Then
            Dim dt As Object = DateAdd("d", -1, DateValue("20" + TextBox2.Text))
            TextBox2.Text = Mid(DateTime.Parse(dt).ToString("yyyy/MM/dd"), 3, 8)
        End If
        TextBox3.Text = Mid(str, 1, 2) & ":" & Mid(str, 3, 2) & "U"

        ' Converts the UTC text to local and marks it with "J", as in timeSet.
        If JSTflag = True Then
            Dim outTime As DateTime = DateTime.Parse("20" + TextBox2.Text + " " + Mid(TextBox3.Text, 1, 5)).ToLocalTime()
            TextBox2.Text = Mid(outTime.ToString("yyyy/MM/dd"), 3, 8)
            If Mid(outTime.ToString("HH:mm:ss"), 3, 1) = ":" Then
                TextBox3.Text = Mid(outTime.ToString("HH:mm:ss"), 1, 5) + "J"
            Else
                TextBox3.Text = "0" + Mid(outTime.ToString("HH:mm:ss"), 1, 4) + "J"
            End If
        End If
    End Sub
    Private Sub timeSet3T(ByVal str As String)
        ' Here str already holds "HH:mm" at offset 12, so five characters are copied as
        ' they are.
        If Mid(TextBox3.Text, 1, 2) = "00" And Mid(str, 12, 2) = "23" Then
            Dim dt As Object = DateAdd("d", -1, DateValue("20" + TextBox2.Text))
            TextBox2.Text = Mid(DateTime.Parse(dt).ToString("yyyy/MM/dd"), 3, 8)
        End If

        TextBox3.Text = Mid(str, 12, 5) + "U"

        ' Local conversion and the "J" suffix are the same as in the other timeSet routines.
        If JSTflag = True Then
            Dim outTime As DateTime = DateTime.Parse("20" + TextBox2.Text + " " + Mid(TextBox3.Text, 1, 5)).ToLocalTime()
            TextBox2.Text = Mid(outTime.ToString("yyyy/MM/dd"), 3, 8)
            If Mid(outTime.ToString("HH:mm:ss"), 3, 1) = ":" Then
                TextBox3.Text = Mid(outTime.ToString("HH:mm:ss"), 1, 5) + "J"
            Else
                TextBox3.Text = "0" + Mid(outTime.ToString("HH:mm:ss"), 1, 4) + "J"
            End If
        End If
    End Sub
End Class
