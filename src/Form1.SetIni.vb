' Resets the main form to its built-in defaults and fills its preview area with a sample contact.
' setIni copies the Init* values into window geometry, per-decoder log paths, service letters,
' remark lists and option flags, and only then calls setCheckBox and clearINbox, so both see the
' finished defaults. setINbox uses the last digit of the current millisecond to pick one sample
' contact, shows it in the text boxes and copies it into the fields of Adif1. setHRDLogQslLetters
' rewrites the first two of the three QSL letters in TextBox10 from the web log flags.
' setFilePathWSJTXLog asks for the folder that holds wsjtx_log.adi and keeps asking until the file
' exists or the user cancels; only after success does it call setFilePathClockAdjLog.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text
Imports System.Windows.Forms

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both the log path and the ALL.TXT path come from the one chosen folder, so they always point
    ''' into the same directory. Picking C:\X gives C:\X\wsjtx_log.adi and C:\X\ALL.TXT.
    ''' </summary>
    Private Sub setFilePathWSJTXLog()
        Dim FbDlg As New FolderBrowserDialog

        FbDlg.Description = "wsjtx_log.adiの存在するフォルダを指定してください。" & vbCrLf & _
                "標準は C:\Users\［ユーザー名］\AppData\Local\WSJT-X です。"
        FbDlg.RootFolder = Environment.SpecialFolder.Desktop
        ' Browsing starts in the folder of the current ALL.TXT path, so an existing setting is
        ' offered first.
        FbDlg.SelectedPath = System.IO.Path.GetDirectoryName(filePathWSJTXAll)
        FbDlg.ShowNewFolderButton = True

        If FbDlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            filePathWSJTXLogAdi = FbDlg.SelectedPath & "\wsjtx_log.adi"
            filePathWSJTXAll = FbDlg.SelectedPath & "\ALL.TXT"
        End If

        ' Closing the dialog without OK keeps the previous paths, and the existence check still
        ' runs on them. Each pass asks OK or Cancel. OK reopens the same dialog. Cancel disposes
        ' the dialog and returns without calling setFilePathClockAdjLog, so the paths may be left
        ' pointing at a missing file.
        Do While Not IO.File.Exists(filePathWSJTXLogAdi)

            If MsgBox("'05: wsjtx_log.adiが見つかりません。" & vbCrLf & _
                "「ＯＫ」：　　　今すぐリンクを設定する時" & vbCrLf & _
                "「キャンセル」：　あとでリンクを設定する時" & vbCrLf, _
                vbOKCancel + MsgBoxStyle.ApplicationModal) = MsgBoxResult.Ok Then

                If FbDlg.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    filePathWSJTXLogAdi = FbDlg.SelectedPath & "\wsjtx_log.adi"
                    filePathWSJTXAll = FbDlg.SelectedPath & "\ALL.TXT"
                End If
            Else
                FbDlg.Dispose()
                Exit Sub
            End If

        Loop

        ' Execution only reaches this point once wsjtx_log.adi exists at the chosen path, so the
        ' clock-adjust log setup runs only with a valid log folder.
        FbDlg.Dispose()

        setFilePathClockAdjLog()

    End Sub

    ''' <summary>
    ''' TextBox10 must hold at least three characters, or Substring throws. setIni pads the default
    ''' letters with three spaces so this holds after a reset. A non-space in position 0 or 1 counts
    ''' as that web log flag being on.
    ''' </summary>
    Private Sub setHRDLogQslLetters()
        Dim qslLetters As String = "   "
        Dim wkString As String
        Dim outputString As String = TextBox10.Text

        If outputString.Substring(0, 1) <> " " Then
            AddQslLetters1.weblogActiveUser = "1"
        Else
            AddQslLetters1.weblogActiveUser = "0"
        End If

        If outputString.Substring(1, 1) <> " " Then
            AddQslLetters1.weblogUpload = "1"
        Else
            AddQslLetters1.weblogUpload = "0"
        End If

        ' The key joins the two flags read from the text box with the two hrdlog flags set
        ' elsewhere. For example, a letter in position 0 and a space in position 1, with both
        ' hrdlog flags "1", gives "10-11".
        wkString = AddQslLetters1.weblogActiveUser & AddQslLetters1.weblogUpload & "-" & _
                    AddQslLetters1.hrdlogActiveUser & AddQslLetters1.hrdlogUpload

        ' With the hrdlog pair "00", the text is rebuilt unchanged. If hrdlogActiveUser is "1",
        ' position 0 becomes WeblogMembershipLetter when it held a letter, otherwise
        ' hrdlogLogSearchLetter. If hrdlogUpload is "1", position 1 becomes WeblogUploadLetter
        ' when it held a letter. A blank position 1 becomes hrdlogUploadLetter when
        ' hrdlogActiveUser is also "1", otherwise hrdlogUploadNomemberLetter. Position 2 is always
        ' kept.
        Select Case wkString
            Case "00-00"
                qslLetters = outputString.Substring(0, 1) & outputString.Substring(1, 1) & outputString.Substring(2, 1)
            Case "10-00"
                qslLetters = outputString.Substring(0, 1) & outputString.Substring(1, 1) & outputString.Substring(2, 1)
            Case "01-00"
                qslLetters = outputString.Substring(0, 1) & outputString.Substring(1, 1) & outputString.Substring(2, 1)
            Case "11-00"
                qslLetters = outputString.Substring(0, 1) & outputString.Substring(1, 1) & outputString.Substring(2, 1)

            Case "00-10"
                qslLetters = hrdlogLogSearchLetter & outputString.Substring(1, 1) & outputString.Substring(2, 1)
            Case "10-10"
                qslLetters = WeblogMembershipLetter & outputString.Substring(1, 1) & outputString.Substring(2, 1)
            Case "01-10"
                qslLetters = hrdlogLogSearchLetter & outputString.Substring(1, 1) & outputString.Substring(2, 1)
            Case "11-10"
                qslLetters = WeblogMembershipLetter & outputString.Substring(1, 1) & outputString.Substring(2, 1)

            Case "00-01"
                qslLetters = outputString.Substring(0, 1) & hrdlogUploadNomemberLetter & outputString.Substring(2, 1)
            Case "10-01"
                qslLetters = outputString.Substring(0, 1) & hrdlogUploadNomemberLetter & outputString.Substring(2, 1)
            Case "01-01"
                qslLetters = outputString.Substring(0, 1) & WeblogUploadLetter & outputString.Substring(2, 1)
            Case "11-01"
                qslLetters = outputString.Substring(0, 1) & WeblogUploadLetter & outputString.Substring(2, 1)

            Case "00-11"
                qslLetters = hrdlogLogSearchLetter & hrdlogUploadLetter & outputString.Substring(2, 1)
            Case "10-11"
                qslLetters = WeblogMembershipLetter & hrdlogUploadLetter & outputString.Substring(2, 1)
            Case "01-11"
                qslLetters = hrdlogLogSearchLetter & WeblogUploadLetter & outputString.Substring(2, 1)
            Case "11-11"
                qslLetters = WeblogMembershipLetter & WeblogUploadLetter & outputString.Substring(2, 1)

            ' Any hrdlog flag value other than "0" or "1" leaves the whole text untouched. Every
            ' named case keeps only the first three positions, dropping anything after the third.
            Case Else
                qslLetters = outputString
        End Select

        TextBox10.Text = qslLetters
    End Sub

    ''' <summary>
    ''' One index, the last digit of the current millisecond (0 to 9), selects the same position in
    ''' every ten-element array, so the sample callsign, frequency, band, mode, grid, name and QTH
    ''' stay consistent. For example, 347 ms gives index 7: "24.916246", "12m" and "Q65".
    ''' </summary>
    Private Sub setINbox()
        Dim code() As String = New String() {"JA2QRA", "JA2QRG", "JA2QRH", "JA2QRK", "JA2QRL", _
                                    "JA2QRM", "JA2QRN", "JA2QRO", "JA2QRP", "JA2QRS"}

        Dim freq() As String = New String() {"1.908579", "3.573680", "7.074791", "10.136802", "14.074913", _
                                            "18.101024", "21.075135", "24.916246", "28.075357", "50.314468"}

        Dim band() As String = New String() {"160m", "80m", "40m", "30m", "20m", _
                                            "17m", "15m", "12m", "10m", "6m"}

        Dim mode2() As String = New String() {"FST4", "FT4", "FT8", "JT4", "JT9", _
                                            "JT65", "Q65", "MSK144", "FST4W", "WSPR"}

        Dim gridsquare() As String = New String() {"PM52AA", "PM53BB", "PM63CC", "PM64DD", "PM74EE", _
                                            "PM84FF", "PM65GG", "PM75HH", "PM85II", "PM95JJ"}

        Dim nameList() As String = New String() {"Ichiro", "Jiro", "Saburo", "Shiro", "Goro", "Hanako", _
                                            "kyoko", "Sachiko", "kazuko", "keiko"}

        Dim qthList() As String = New String() {"Tokyo", "Osaka", "Nagoya", "Fukuoka", "Hiroshima", "koube", _
                                            "kyoto", "Yokohama", "Sendai", "Sapporo"}

        Dim remark() As String = New String() {"Remarks1", "Remarks2", "%Rig_Info%", "Remarks2", "Remarks1", "%Rig_Info%", _
                                        "%Rig_Info%", "%Rig_Info%", "JT_Linkerは2011年に初公開", "ご支援有難うございます"}


        ' Every later lookup formats this single captured DateTime, so all the digits taken from
        ' "fff" agree with each other.
        Dim dt As DateTime = DateTime.Now

        TextBox1.Text = code(Convert.ToInt32(dt.ToString("fff").Substring(2, 1)))

        ' The time is shown in UTC with the suffix "U" only when Label10 reads "(UTC)"; otherwise
        ' it is local time with "J". setIni sets Label10 to "(EXT)", so a reset shows local time.
        If Label10.Text = "(UTC)" Then
            TextBox2.Text = dt.ToUniversalTime.ToString("yy/MM/dd")
            TextBox3.Text = dt.ToUniversalTime.ToString("HH:mm:ss") & "U"
        Else
            TextBox2.Text = dt.ToString("yy/MM/dd")
            TextBox3.Text = dt.ToString("HH:mm:ss") & "J"
        End If

        If checkUseS = False Then
            ' Drops the seconds but keeps the suffix: "12:34:56U" takes characters 0 to 4 plus
            ' character 8, giving "12:34U".
            TextBox3.Text = TextBox3.Text.Substring(0, 5) & TextBox3.Text.Substring(8, 1)
        End If

        ' The reports use the tens digit and the units digit of the milliseconds. At 347 ms they
        ' are "-14" and "-17".
        TextBox4.Text = "-1" & dt.ToString("fff").Substring(1, 1)
        TextBox5.Text = "-1" & dt.ToString("fff").Substring(2, 1)
        TextBox6.Text = freq(Convert.ToInt32(dt.ToString("fff").Substring(2, 1)))

        If checkkHz = True Then
            ' Adif1.freq is copied from this text box later, so the zeroSupFreq result also
            ' becomes the record's frequency.
            TextBox6.Text = zeroSupFreq(TextBox6.Text)
        End If

        TextBox7.Text = mode2(Convert.ToInt32(dt.ToString("fff").Substring(2, 1)))
        TextBox8.Text = gridsquare(Convert.ToInt32(dt.ToString("fff").Substring(2, 1)))
        TextBox10.Text = defaultQslLetters
        TextBox11.Text = nameList(Convert.ToInt32(dt.ToString("fff").Substring(2, 1)))
        TextBox12.Text = qthList(Convert.ToInt32(dt.ToString("fff").Substring(2, 1))) & ", JAPAN"
        ComboBox1.DropDownStyle = ComboBoxStyle.DropDown
        ComboBox2.DropDownStyle = ComboBoxStyle.DropDown

        Dim ms As Integer

        ms = Convert.ToInt32(dt.ToString("fff").Substring(2, 1))

        ComboBox1.Text = remark(ms)

        ' ComboBox2 takes the next remark. At digit 9 the index wraps to 0 so that ms + 1 stays
        ' within the ten entries: ComboBox1 gets remark(9) and ComboBox2 gets remark(1). ComboBox1
        ' was already set before the wrap, so it is not affected.
        If ms >= 9 Then ms = 0
        ComboBox2.Text = remark(ms + 1)
        Label14.Text = TextBox11.Text
        Me.Name = TextBox11.Text
        Label9.Text = TextBox12.Text
        QTH = TextBox12.Text
        Label11.Text = ComboBox1.Text
        Label12.Text = ComboBox2.Text


        Adif1.HisCall = TextBox1.Text
        ' The record's date and time are always UTC, whatever Label10 shows on screen. The time is
        ' written with or without seconds to match the checkUseS choice used for the display.
        Adif1.qso_date = dt.ToUniversalTime.ToString("yyyyMMdd")
        Adif1.qso_date_off = dt.ToUniversalTime.ToString("yyyyMMdd")

        If checkUseS = False Then
            Adif1.time_on = dt.ToUniversalTime.ToString("HHmm")
            Adif1.time_off = dt.ToUniversalTime.ToString("HHmm")
        Else
            Adif1.time_on = dt.ToUniversalTime.ToString("HHmmss")
            Adif1.time_off = dt.ToUniversalTime.ToString("HHmmss")
        End If


        Adif1.rst_sent = TextBox4.Text
        Adif1.rst_rcvd = TextBox5.Text
        Adif1.band = band(Convert.ToInt32(dt.ToString("fff").Substring(2, 1)))
        Adif1.freq = TextBox6.Text

        Adif1.mode = TextBox7.Text
        ' An MFSK mode gets FT4 as its submode; any other mode clears the submode so no stale
        ' value carries over.
        If Adif1.mode = "MFSK" Then
            Adif1.submode = "FT4"
        Else
            Adif1.submode = ""
        End If

        Adif1.gridsqure = TextBox8.Text
        Adif1.qsl_via = TextBox10.Text

        Adif1.name = TextBox11.Text
        Adif1.adif_qth = TextBox12.Text
        Adif1.comment = Label1.Text
        Adif1.notes = Label12.Text
        Adif1.qslmsg = Label1.Text & Label12.Text

        Adif1.prop_mode = ""
        Adif1.tx_pwr = ""
        Adif1.adif_operator = ""
        ' Station fields come from the current MyCall and MyGL. The propagation, power, operator
        ' and upload-status fields are emptied so the sample record has no leftovers.
        Adif1.station_callsign = MyCall
        Adif1.my_gridsqure = MyGL
        Adif1.eqsl_qsl_sent = ""
        Adif1.lotw_qsl_sent = ""
        Adif1.clublog_qso_upload_status = ""

    End Sub

    ''' <summary>
    ''' Overwrites every setting with its Init* default. The order matters: fields and controls are
    ''' assigned first, and setCheckBox and clearINbox run last so they read the finished values.
    ''' </summary>
    Private Sub setIni()
        Label1.Text = LatestVer

        ' Label1 is drawn in red when the version text ends in "T"; otherwise it uses the normal
        ' control text colour.
        If Microsoft.VisualBasic.Right(LatestVer, 1) = "T" Then
            Label1.ForeColor = System.Drawing.Color.Red
        Else
            Label1.ForeColor = System.Drawing.SystemColors.ControlText
        End If

        buffSize = 32

        multiThreadMshv = 0
        multiThreadMshv2 = 0
        multiThreadwsjtx = 0

        Me.Left = InitLeft
        Me.Top = InitTop
        Me.Width = InitWidth
        Me.Height = InitHeight

        SetupLeft = InitSetupLeft
        SetupTop = InitSetupTop
        SetupWidth = InitSetupWidth
        SetupHeight = InitSetupHeight

        ClockAdjLeft = InitClockAdjLeft
        ClockAdjTop = InitClockAdjTop
        ClockAdjWidth = InitClockAdjWidth
        ClockAdjHeight = InitClockAdjHeight

        JTposLeft = InitJTposLeft
        JTposTop = InitJTposTop
        JTposWidth = InitJTposWidth
        JTposHeight = InitJTposHeight

        ' After the form has moved to its initial position, JTposLeft and JTposTop are replaced by
        ' the offset from the screen that holds the form. A form at Left 2020 on a screen whose X
        ' is 1920 gives JTposLeft 100. DispWidth and DispHeight store that screen's size.
        Dim x As Screen = Screen.FromControl(Me)
        JTposLeft = Me.Left - x.Bounds.X
        JTposTop = Me.Top - x.Bounds.Y
        DispWidth = x.Bounds.Width
        DispHeight = x.Bounds.Height

        SetMyCallMyGlLeft = InitSetMyCallMyGlLeft
        SetMyCallMyGlTop = InitSetMyCallMyGlTop
        SetMyCallMyGlWidth = InitSetMyCallMyGlWidth
        SetMyCallMyGlHeight = InitSetMyCallMyGlHeight

        responseDisplayLeft = InitResponseDisplayLeft
        responseDisplayTop = InitResponseDisplayTop
        responseDisplayWidth = InitResponseDisplayWidth
        responseDisplayHeight = InitResponseDisplayHeight

        NetConnectionTimeLeft = InitNetConnectionTimeLeft
        NetConnectionTimeTop = InitNetConnectionTimeTop
        NetConnectionTimeWidth = InitNetConnectionTimeWidth
        NetConnectionTimeHeight = InitNetConnectionTimeHeight

        DefaultQslLettersLeft = InitDefaultQslLettersLeft
        DefaultQslLettersTop = InitDefaultQslLettersTop
        DefaultQslLettersWidth = InitDefaultQslLettersWidth
        DefaultQslLettersHeight = InitDefaultQslLettersHeight

        ' These base folders are resolved for the current user and machine; the other decoder
        ' paths in this block are fixed drive paths.
        Dim filePathLocalAppData As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
        Dim filePathProgramFiles As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)

        filePathJT65HFLog = filePathLocalAppData & "\JT65-HF\jt65hf_log.adi"
        filePathJT65HFLogCsv = filePathLocalAppData & "\JT65-HF\jt65hf-log.csv"
        filePathWSJTLog = "C:\WSJT\WSJT-10.0\WSJT.LOG"
        filePathWSJTAll = "C:\WSJT\WSJT-10.0\ALL.TXT"
        filePathWSJTXLogAdi = filePathLocalAppData & "\WSJT-X\wsjtx_log.adi"

        filePathWSJTXAll = filePathLocalAppData & "\WSJT-X\ALL.TXT"
        filePathHqxLog = filePathProgramFiles & "\JT65-HB9HQX\Appfiles\JT65-Log.sqlite"
        ' The connection string is built from the path just assigned, so it must follow that
        ' assignment.
        gDataSource = "Data Source=" & filePathHqxLog
        filePathJTDXLogAdi = filePathLocalAppData & "\JTDX\wsjtx_log.adi"
        Dim dt As System.DateTime = System.DateTime.Now
        ' Option Strict Off lets the year turn implicitly into its four-digit text. The month is
        ' two digits, so a year Y and month 3 give Y followed by "03". The monthly file names are
        ' fixed from the date at the moment setIni runs.
        Dim filePathJTDXAllPreFix As String = dt.Year
        Dim filePathJTDXAllSufFix As String = dt.ToString("MM")

        filePathJTDXAll = filePathLocalAppData & "\JTDX\" & filePathJTDXAllPreFix & filePathJTDXAllSufFix & "_ALL.TXT"
        filePathMSHVLogEdim = "C:\MSHV\log\mshvlog.edim"
        filePathMSHVAllTxt = "C:\MSHV\AllTxtMonthly\ ALL_" & filePathJTDXAllPreFix & "_" & filePathJTDXAllSufFix & ".TXT"

        filePathMSHV2LogEdim = "C:\MSHV2\log\mshvlog.edim"
        filePathMSHV2AllTxt = "C:\MSHV2\AllTxtMonthly\ ALL_" & filePathJTDXAllPreFix & "_" & filePathJTDXAllSufFix & ".TXT"
        ' This path uses InitMyCall, not MyCall, which is assigned further down.
        filePathJTAlertLogAdi = filePathLocalAppData & "\HamApps\" & InitMyCall & "\logs\JTAlertX\log.adi"

        filePathJS8CallLogAdi = filePathLocalAppData & "\JS8Call\js8call_log.adi"

        ' The clock-adjust log name carries a timestamp down to the second. It has no folder part,
        ' so it is resolved against the working directory.
        ClockAdjLogfilePath = "ClockAdjLog_" & System.DateTime.Now.ToString("yyyyMMddHHmmss") & ".txt"

        ' The guide is looked up in the current working directory, which may differ from the
        ' executable's folder.
        FulLPath_QuickGuide = System.IO.Directory.GetCurrentDirectory() & "\JT_Linker_Quick_Guide.pdf"

        AutoTasktrayIn = "False"

        LogSearchInterval = LogSearchTime
        KeyStrokeInterval = KeyStrokeTime
        QthSearchInterval = QthSearchTime
        QthSearchMax = QthSearchMaxTime
        ' Convert.ToInt32 throws if StartupCount holds text that is not a whole number.
        StartupCounter = Convert.ToInt32(StartupCount)
        CheckBox1.Checked = True
        CheckBox2.Checked = False
        CheckBox3.Checked = True
        Label10.Text = "(EXT)"

        CheckBox10.Checked = False
        CheckBox11.Checked = False
        CheckBox12.Checked = False
        CheckBox13.Checked = False
        CheckBox4.Checked = True
        CheckBox5.Checked = True
        CheckBox6.Checked = True
        Label15.Text = "(Hamlog)"
        CheckBox7.Checked = True
        Label16.Text = "(Hamlog)"
        CheckBox8.Checked = True
        CheckBox9.Checked = True
        useCounter = False
        checkRemarks1 = False
        checkRemarks2 = True
        checkFcnv = False
        checkkHz = False
        checkEnd = False
        checkUseS = True
        checkEntitySearch = True
        checkUseHamlogDC12 = False
        checkSubM = True
        preFix = "DQP_WSJT-"
        figures = 3
        counter = 1
        useAzDistance = False
        checkAzDQTH = True
        checkAzDRemarks1 = False
        checkAzDRemarks2 = False
        MyCall = InitMyCall
        MyGL = InitMyGL
        eqslPswd = IniteqslPswd
        clublogEmail = InitClublogEmail
        clublogPswd = InitClublogPswd
        hrdlogCode = InitHRDlogCode
        lotwLocation = InitLotwLocation
        allowInternetAccess = InitAllowInternetAccess
        WeblogResponseDisplayTime = InitWeblogResponseDisplayTime
        defaultQslLettersList = InitdefaultQslLettersList
        ' The three appended spaces make sure the letters have at least three characters, which
        ' setHRDLogQslLetters indexes by position.
        defaultQslLetters = InitdefaultQslLetters & "   "
        TextBox10.Text = defaultQslLetters
        defaultQslLettersListIndex = 0
        tqslFolderPath = InitTqslFolderPath
        set2ndLetterNif8J8N = InitSet2ndLetterNif8j8N
        noRecordIfThisSets = InitNoRecordIfThisSets
        responseDisplayLeft = InitResponseDisplayLeft
        responseDisplayTop = InitResponseDisplayTop
        WeblogMembershipLetter = InitWeblogMembershipLetter
        WeblogUploadLetter = InitWeblogUploadLetter
        WeblogUploadNomemberLetter = InitWeblogUploadNomemberLetter
        eqslCheckVerifyMembership = False
        eqslVerifyLetter = InitEqslVerifyLetter
        eqslCheckVerifyAgMembership = False
        eqslVerifyAgLetter = InitEqslVerifyAgLetter
        eqslLastUploaded = InitEqslLastUploqded
        eqslCheckUploadAsRequested = False
        eqslUploadLetter = InitEqslUploadLetter
        eqslUploadNomemberLetter = InitEqslUploadNomemberLetter
        lotwCheckVerifyMembership = False
        lotwVerifyLetter = InitLotwVerifyLetter
        lotwLastUploaded = InitLotwLastUploqded
        lotwCheckSameAsEqslLastUploaded = False
        lotwCheckUploadAsRequested = False
        lotwUploadLetter = InitLotwUploadLetter
        lotwUploadNomemberLetter = InitLotwUploadNomemberLetter
        clublogCheckLogSearch = False
        clublogLogSearchLetter = InitClublogLogSearchLetter
        clublogLastUploaded = InitClublogLastUploqded
        clublogCheckSameAsEqslLastUploaded = False
        clublogCheckUploadAsRequested = False
        clublogUploadLetter = InitClublogUploadLetter
        clublogUploadNomemberLetter = InitClublogUploadNomemberletter

        hrdlogCheckLogSearch = False
        hrdlogLogSearchLetter = InitHRDlogLogSearchLetter
        hrdlogLastUploaded = InitHRDlogLastUploqded
        hrdlogCheckUploadAsRequested = False
        hrdlogUploadLetter = InitHRDlogUploadLetter
        hrdlogUploadNomemberLetter = InitHRDlogUploadNomemberletter
        DownloadMembershipFiles = 0
        DMFconfirmationMessage = False

        useDecoderRecord = False
        checkDRRemarks1 = False
        checkDRRemarks2 = True

        Decoder1Enable = True
        Decoder2Enable = True
        Decoder3Enable = True
        Decoder4Enable = True
        Decoder5Enable = True
        Decoder6Enable = True
        Decoder7Enable = True
        Decoder8Enable = True
        Decoder9Enable = True
        Decoder10Enable = True

        Decoder1 = "JT65-HF Log Data"
        Decoder2 = "WSJT Log Data"
        Decoder4old3 = "WSJT-X Log Data"
        Decoder3old4 = "HQX-Ed Log Data"
        Decoder5 = "JTDX Log Data"
        Decoder6 = "MSHV Log Data"
        Decoder7 = "MSHV2 Log Data"
        Decoder8 = "JTAlert Log Data"
        Decoder9 = "JS8Call Log Data"
        Decoder10 = "UDP Log Data"
        Decoder = "Log Data"
        GBtytle = "Log"
        UdpPort = InitUdpPort
        ' The clock-adjust thresholds and counts are kept as text, including their explicit signs,
        ' and are not parsed here.
        ClockAdjEnable = "False"
        ClockAdjReset = "True"
        ClockAdjThMin = "-0.5"
        ClockAdjThMax = "+0.5"
        ClockAdjUseMin = "-2.0"
        ClockAdjUseMax = "+2.0"
        ClockAdjSampleMin = "5"
        ClockAdjSampleMax = "8"
        ClockAdjDToffset = "+0.4"
        ClockAdjCreateLog = "False"
        ClockAdj1stFlg = True
        wsjtClockAdj1stFlg = True
        wsjtxClockAdj1stFlg = True
        hqxClockAdj1stFlg = True
        jtdxClockAdj1stFlg = True
        mshvClockAdj1stFlg = True
        divs = 0
        f3VisibleFlag = False

        MyCallList = InitMyCallList
        MyGlList = InitMyGlList
        eqslPswdList = IniteqslPswdList
        eqslPswdListAsterisk = IniteqslPswdListAsterisk
        encryptEqslPswdList = InitEncryptEqslPswdList
        clublogEmailList = InitClublogEmailList
        clublogPswdList = InitClublogPswdList
        clublogPswdListAsterisk = InitClublogPswdListAsterisk
        encryptClublogPswdList = InitEncryptClublogPswdList
        hrdlogCodeList = InitHRDlogCodeList
        hrdlogCodeListAsterisk = InitHRDlogCodeListAsterisk
        encryptHRDlogCodeList = InitEncryptHRDlogCodeList
        lotwLocationList = InitLotwLocationList
        Remarks1List = InitRemarks1List

        Remarks1ExtList = InitRemarks1ExtList
        ' The lists are added and then cleared straight away, so the combo box ends up holding
        ' only the eighteen empty placeholder entries added below.
        ComboBox1.Items.Clear()
        ComboBox1.Items.AddRange(Remarks1List)
        ComboBox1.Items.AddRange(Remarks1ExtList)


        ' ComboBox1に項目を追加すると最初の２～３項目が相互に入れ替わるバグあり
        ComboBox1.Items.Clear()
        With ComboBox1
            .DropDownStyle = ComboBoxStyle.DropDownList

            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")

        End With
        ' Remarks1List must contain at least one element, or this index throws. After the three
        ' assignments in a row, the box is left with empty text.
        ComboBox1.Text = Remarks1List(0)
        ComboBox1.Text = Remarks1Default
        ComboBox1.Text = ""

        Remarks2List = InitRemarks2List

        Remarks2ExtList = InitRemarks2ExtList
        ComboBox2.Items.Clear()
        ComboBox2.Items.AddRange(Remarks2List)
        ComboBox2.Items.AddRange(Remarks2ExtList)

        ' ComboBox2に項目を追加すると最初の２～３項目が相互に入れ替わるバグあり
        ComboBox2.Items.Clear()
        With ComboBox2
            .DropDownStyle = ComboBoxStyle.DropDownList

            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")
            .Items.Add("")

        End With
        ' Remarks2List must contain at least one element, or this index throws. After the three
        ' assignments in a row, the box is left with empty text.
        ComboBox2.Text = Remarks2List(0)
        ComboBox2.Text = Remarks2Default
        ComboBox2.Text = ""
        ExtRemarks1 = ""
        ExtRemarks2 = ""
        RigAndAntList = InitRigAndAntList
        RigNoList = InitRigNoList
        AntNoList = InitAntNoList
        NewTXPWR = ""
        NewCOMMENT = ""
        NewOPERATOR = ""
        NewPROPMODE = ""
        NewNAMEQrzCom = ""
        NewQTHQrzCom = ""
        NewADDRESSQrzCom = ""
        InitFlag = True
        AtodeFlag = False
        ' setCheckBox and clearINbox come last, so they see the flags, lists and letters assigned
        ' above.
        setCheckBox()
        clearINbox()
    End Sub

End Class
