' Sends one finished contact to every enabled destination, and helps the user link the log files
' the program reads. sendLog resets the QSL letters and builds the ADIF record with putAdif. When
' internet access is allowed, it runs the eQSL, LoTW, Club Log and HRDLog checks and uploads, then
' writes searchText and resText to an HTML page. Finally it pushes the contact fields into the
' HamLog window with WM_COPYDATA. Form fields such as searchText, resText, displayTimer, QTH and
' Sbuf carry results between these steps, and each setFilePath method loops on a folder dialog
' until the expected file exists or the user cancels.
Imports System.Threading

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes searchText and resText to responseRoot\responseMessage.html and, when any web check
    ''' or upload is enabled, opens Form6 modally over this form. It must run after the service
    ''' methods, because it reads the text fields they leave behind.
    ''' </summary>
    Private Sub responseFromWeblog()
        '最初にresponseフォルダの存在を確認
        Dim fOlderresponseRoot As String = fOlderPathInidata & "\" & "responseRoot"
        ' The folder is created before the display setting is read, so it exists even when
        ' responses are never shown.
        If Not System.IO.Directory.Exists(fOlderresponseRoot) Then
            'responseフォルダがない場合は作る
            System.IO.Directory.CreateDirectory(fOlderresponseRoot)
        End If
        ' With "No display" the method ends here: no file is written and displayTimer keeps its
        ' previous value.
        If WeblogResponseDisplayTime = "No display" Then Return

        ' displayTimer holds milliseconds as a string, parsed by Convert.ToInt32 for the
        ' Thread.Sleep calls in sendHRDlogLog and sendHamlog; any setting other than the two named
        ' ones gets 2000.
        If WeblogResponseDisplayTime = "Display 5 Sec." Then
            displayTimer = "5000"
        ElseIf WeblogResponseDisplayTime = "Display 10 Sec." Then
            displayTimer = "10000"
        Else
            displayTimer = "2000"
        End If

        Dim path As String = fOlderresponseRoot & "\" & "responseMessage.html"
        Dim sw As System.IO.StreamWriter
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("UTF-8")
        ' The False argument overwrites the file, so the page holds only the latest send.
        sw = New System.IO.StreamWriter(path, False, enc)
        'HTML出力として何らかの出力を行う
        sw.Write(searchText & resText)
        sw.Close()

        ' Nine flags are tested; if every check and upload is off, the file is still written but
        ' no window opens.
        If eqslCheckVerifyMembership Or eqslCheckVerifyAgMembership Or eqslCheckUploadAsRequested Or
            lotwCheckVerifyMembership Or lotwCheckUploadAsRequested Or clublogCheckLogSearch Or
            clublogCheckUploadAsRequested Or hrdlogCheckLogSearch Or hrdlogCheckUploadAsRequested Then
            Dim f6 As New Form6()
            f6.Owner = Me
            f6.ShowDialog()
            ' ShowDialog blocks until Form6 closes, so Dispose runs only after the user is done
            ' with it.
            f6.Dispose()
        End If
    End Sub
    Private Sub sendClublogLog()
        ' The flag is cleared first so that, with the search turned off, it does not keep the
        ' previous contact's result.
        clublogFindCallsign = False
        If clublogCheckLogSearch Then verifyClublogLogSearch()
        If clublogCheckUploadAsRequested Then uploadClublog()
    End Sub

    ''' <summary>
    ''' Clears the per-send state, then runs the eQSL membership check, the AG check and the upload,
    ''' each gated by its own setting.
    ''' </summary>
    Private Sub sendEqslLog()

        '20210504
        BrowserHeight = 0

        ' sendLog runs this before the other services, so clearing searchText here starts the
        ' response text that responseFromWeblog writes at the end.
        searchText = ""     '20170904

        ' Each result flag is reset just before its check, so a skipped check reads False rather
        ' than the last contact's value.
        eqslRegistered = False
        If eqslCheckVerifyMembership Then verifyEqsl()

        eqslFindCallsign = False
        If eqslCheckVerifyAgMembership Then verifyAgMember()

        If eqslCheckUploadAsRequested Then uploadEqsl()
    End Sub
    ''' <summary>
    ''' Talks to the HamLog window through WM_COPYDATA: dwData carries a command word built by ORing
    ''' THW_ flags, and lpData carries text whose fields are placed by line position. It gets or
    ''' builds the save-box status, sends the current fields and may wait for an entity-search QTH.
    ''' It then picks the name and QTH, resends the full field set, and can ask HamLog to save.
    ''' </summary>
    Private Sub sendHamlog()
        Dim vr As Integer
        Dim hWnd As Integer
        Dim cpyDt As COPYDATASTRUCT
        ' Starting at zero means that, outside DC1/DC2 mode with no box checked, the status line
        ' sent at the end is "0".
        Dim hStatus As Integer = 0
        ' These are single bits of the save-box status word: DX, CQ, "1" and "2".
        Dim statusDX As Integer = Convert.ToInt32("0008", 16)
        Dim statusCQ As Integer = Convert.ToInt32("0010", 16)
        Dim status1 As Integer = Convert.ToInt32("0020", 16)
        Dim status2 As Integer = Convert.ToInt32("0040", 16)

        Dim sStr As String
        Dim tryCount As Integer
        Dim l As Integer
        Dim wLogWindowName As String = "TThwin"
        Dim wMainWindowName As String
        wMainWindowName = Nothing
        hWnd = FindWindow32(wLogWindowName, wMainWindowName)

        ' A handle below 1 means no window of class "TThwin" was found, and nothing is sent.
        If hWnd < 1 Then
            '"Can't Find HamLog" 日本語だとアンマッチに
            MsgBox("'03: HamLog が見つかりません。" & Chr(13) & Chr(10) & "　　　起動してください。")
            Return
        End If

        ' In DC1/DC2 mode the status word is read back from HamLog's own save box; otherwise it is
        ' assembled from CheckBox10 to CheckBox13.
        If checkUseHamlogDC12 Then
            '-------------------------------- DC1 and DC2 ----------------------------------

            vr = THW_Get_ALL
            vr = vr Or THW_FOCUS

            cpyDt.dwData = vr
            sStr = Nothing
            ' Trim of Nothing gives an empty string, so cbData is 1: only the terminator and no
            ' payload.
            cpyDt.cbData = Len(Trim(sStr)) + 1
            cpyDt.lpData = sStr
            l = SendMessage(hWnd, WM_COPYDATA, Me.Handle, cpyDt)

            '----------------------------------------------- DC1 and DC2
            ' HamLog Returns Save Box DC1 and DC2 Setting
            hStatus = Sbuf(THW_ALL)    ' 20170131 add

        Else
            ' Each checked box ORs in its bit: CheckBox10 and CheckBox12 give 0x0008 Or 0x0020 =
            ' 0x0028, which is 40.
            If CheckBox10.Checked Then
                hStatus = hStatus Or statusDX
            End If
            If CheckBox11.Checked Then
                hStatus = hStatus Or statusCQ
            End If
            If CheckBox12.Checked Then
                hStatus = hStatus Or status1
            End If
            If CheckBox13.Checked Then
                hStatus = hStatus Or status2
            End If
        End If

        '-------------------------------- DC11 to DC27 ----------------------------------

        vr = 16
        ' This command also carries an empty payload; THW_DX_ENTITY is added only while entity
        ' search is on.
        vr = vr Or THW_FOCUS
        If checkEntitySearch Then
            vr = vr Or THW_DX_ENTITY
        End If
        cpyDt.dwData = vr
        sStr = Nothing
        cpyDt.cbData = Len(Trim(sStr)) + 1
        cpyDt.lpData = sStr
        l = SendMessage(hWnd, WM_COPYDATA, Me.Handle, cpyDt)

        '**************************************** Send JT65 data To HamLog **************************************
        ' Setting JT_Linker current value on the Form1
        Dim cr As String = Chr(10)

        ' This first data send includes THW_ENTER; the full resend further down does not.
        vr = THW_ALL
        vr = vr Or THW_ENTER
        vr = vr Or THW_FOCUS
        If checkEntitySearch Then
            vr = vr Or THW_DX_ENTITY
        End If

        cpyDt.dwData = vr

        ' The text starts with a line feed and each field ends with one. A field switched off by
        ' its checkbox still emits an empty line, so later fields keep their positions, and the
        ' line after TextBox7 is always empty.
        sStr = cr
        sStr = sStr & TextBox1.Text & cr
        sStr = sStr & TextBox2.Text & cr
        sStr = sStr & TextBox3.Text & cr
        sStr = sStr & TextBox4.Text & cr
        sStr = sStr & TextBox5.Text & cr

        If CheckBox4.Checked Then
            sStr = sStr & TextBox6.Text & cr
        Else
            sStr = sStr & cr
        End If

        sStr = sStr & TextBox7.Text & cr
        sStr = sStr & cr

        sStr = sStr & TextBox8.Text & cr

        If CheckBox5.Checked Then
            sStr = sStr & TextBox10.Text & cr
        Else
            sStr = sStr & cr
        End If

        cpyDt.lpData = sStr
        ' cbData is the byte length in code page 932 plus one for the terminator. ASCII takes one
        ' byte per character and a kanji two, so "JA1" plus one kanji gives 5 + 1 = 6.
        cpyDt.cbData = System.Text.Encoding.GetEncoding(932).GetByteCount(sStr) + 1
        l = SendMessage(hWnd, WM_COPYDATA, Me.Handle, cpyDt)

        ' In VB, / on two Integers yields a Double that is rounded into tryCount: 3000 / 500 gives
        ' 6 and 1000 / 300 gives 3. An interval of zero makes that conversion throw an
        ' OverflowException.
        tryCount = Convert.ToInt32(QthSearchMax) / Convert.ToInt32(QthSearchInterval)

        '============================================================================================================
        '************************************** If JA Entity Search ***************************************
        If checkEntitySearch Then

            ' countCheck counts polls; with tryCount 6 and a 500 ms interval, the wait gives up
            ' after about 3000 ms of sleeping.
            Dim countCheck As Integer = 0

            If CheckBox10.Checked = True Then

                ' "****" marks "no QTH yet". The loop ends when a real QTH replaces it, when the
                ' status bit test exits, or when the poll count reaches tryCount.
                QTH = "****"
                Dim f7 As New Form7
                f7.Button1.Enabled = False
                ' Runs only when CheckBox10 is checked, and then it sets statusDX, so outside
                ' DC1/DC2 mode the first pass does not exit at the bit test.
                While QTH = "****"
                    '** Thread Sleep

                    Thread.Sleep(Convert.ToInt32(QthSearchInterval))
                    ' Get All Data To HAmLOG When DC13 (JA Entity) Data Arraival
                    vr = THW_Get_ALL
                    ' Each pass sends an empty request for all data, and Sbuf is read right after
                    ' it.
                    vr = vr Or THW_FOCUS

                    If checkEntitySearch Then vr = vr Or THW_DX_ENTITY
                    cpyDt.dwData = vr
                    sStr = Nothing
                    cpyDt.cbData = Len(Trim(sStr)) + 1

                    cpyDt.lpData = sStr
                    l = SendMessage(hWnd, WM_COPYDATA, Me.Handle, cpyDt)

                    ' An empty QTH from HamLog leaves the marker in place, and the loop polls
                    ' again after the next interval.
                    If Sbuf(THW_QTH) <> "" Then
                        If CheckBox10.Checked Then
                            QTH = Sbuf(THW_QTH)
                        End If
                    End If
                    ' VB compares left to right, so this reads
                    ' ((hStatus And statusDX) = statusDX) = False. The wait ends as soon as the
                    ' 0x0008 bit is clear, keeping whatever QTH has arrived by then.
                    If (hStatus And statusDX) = statusDX = False Then
                        If QTH = "****" Then
                            QTH = ""
                        End If
                        Exit While
                    End If

                    ' The wait window opens on the first pass that gets this far; later passes
                    ' find it visible and only poll.
                    If f7.Visible = False Then
                        f7.f7Message = "Hamlogがエンティティサーチ中です..........(Max." & QthSearchMax & "mS)"
                        f7.f7Left = Me.Left
                        f7.f7Top = Me.Top
                        f7.Show(Me)
                        f7.Refresh()
                    End If

                    countCheck += 1
                    ' On timeout the wait window closes, the form becomes topmost, and a second
                    ' Form7 shows the timeout message for displayTimer ms before QTH is cleared;
                    ' sendLog switches TopMost off again at its end.
                    If countCheck >= tryCount Then
                        f7.Dispose()
                        Me.TopMost = True
                        Dim ms7 As String = "エンティティサーチがタイムアウトです(" & QthSearchMax & "mS)"
                        Dim f21 As New Form7
                        f21.Button1.Enabled = False
                        f21.f7Left = Me.Left
                        f21.f7Top = Me.Top
                        f21.f7Message = ms7
                        f21.Show(Me)
                        f21.Refresh()
                        Thread.Sleep(Convert.ToInt32(displayTimer))
                        f21.Dispose()

                        QTH = ""
                        Exit While
                    End If
                End While
                f7.Dispose()
                If QTH = "****" Then
                    QTH = ""
                End If
            Else
                ' Without CheckBox10 there is no loop: HamLog gets one interval, a single poll
                ' fills TextBox12, and an empty answer becomes a single space in QTH.
                Thread.Sleep(Convert.ToInt32(QthSearchInterval))
                vr = THW_Get_ALL
                vr = vr Or THW_FOCUS

                cpyDt.dwData = vr
                sStr = Nothing
                cpyDt.cbData = Len(Trim(sStr)) + 1

                cpyDt.lpData = sStr
                l = SendMessage(hWnd, WM_COPYDATA, Me.Handle, cpyDt)
                TextBox12.Text = Sbuf(THW_QTH)
                If TextBox12.Text <> "" Then
                    QTH = TextBox12.Text
                Else
                    QTH = " "
                End If

            End If

        End If
        '============================================================================================================
        '*********************************************** Name Select From Setup ********************************
        If Label15.Text = "(Hamlog)" Then
            ' Label15 holds the name source set up by the user. "(Hamlog)" takes HamLog's name,
            ' "(WebData)" takes NewNAME, and any other text prefers HamLog's name and falls back
            ' to NewNAME when it is empty. The form's Name property gets the same text.
            TextBox11.Text = Sbuf(THW_NAME)
            Me.Name = TextBox11.Text
        Else
            If Label15.Text = "(WebData)" Then
                TextBox11.Text = NewNAME
                Me.Name = TextBox11.Text
            Else
                If Sbuf(THW_NAME) <> "" Then
                    TextBox11.Text = Sbuf(THW_NAME)
                    Me.Name = TextBox11.Text
                Else
                    TextBox11.Text = NewNAME
                    Me.Name = TextBox11.Text
                End If
            End If
        End If
        '*********************************************** Qth Select From Setup ********************************
        If Label16.Text = "(Hamlog)" Then
            ' Label16 picks the QTH source the same way, and every branch ends by copying
            ' TextBox12 into QTH, replacing whatever the entity search left there.
            TextBox12.Text = Sbuf(THW_QTH)
            QTH = TextBox12.Text
        Else
            If Label16.Text = "(WebData)" Then
                TextBox12.Text = NewQTH
                QTH = TextBox12.Text
            Else
                ' For a JA station, HamLog's QTH wins and NewQTH is the fallback; for other
                ' stations both are joined when HamLog has one.
                If ChkJaStation() Then    ' 20170522 Change
                    If Sbuf(THW_QTH) <> "" Then
                        TextBox12.Text = Sbuf(THW_QTH)
                    Else
                        TextBox12.Text = NewQTH
                    End If
                Else   '##### 20170813 DX in Geographical search
                    If Sbuf(THW_QTH) <> "" Then
                        ' "(Auto, Ctry 1st)" puts HamLog's QTH first and any other setting puts
                        ' NewQTH first: with HamLog "A" and NewQTH "B", this gives "A, B" or "B,
                        ' A". An empty NewQTH leaves HamLog's QTH alone.
                        If Label16.Text = "(Auto, Ctry 1st)" Then
                            If NewQTH <> "" Then
                                TextBox12.Text = Sbuf(THW_QTH) & ", " & NewQTH
                            Else
                                TextBox12.Text = Sbuf(THW_QTH)
                            End If
                        Else
                            If NewQTH <> "" Then
                                TextBox12.Text = NewQTH & ", " & Sbuf(THW_QTH)
                            Else
                                TextBox12.Text = Sbuf(THW_QTH)
                            End If
                        End If
                    Else
                        TextBox12.Text = NewQTH
                    End If
                End If
                QTH = TextBox12.Text
            End If
        End If
        '*********************************************** Send to Hamlog & Save ********************************
        setRemarks()    ' 20180527
        ' Resends the whole field set, now with the chosen name and QTH. The first ten lines keep
        ' the same order as the first send, and setRemarks is called just before the string is
        ' built.
        vr = THW_ALL
        vr = vr Or THW_FOCUS
        If checkEntitySearch Then
            vr = vr Or THW_DX_ENTITY
        End If
        cpyDt.dwData = vr

        sStr = cr
        sStr = sStr & TextBox1.Text & cr
        sStr = sStr & TextBox2.Text & cr
        sStr = sStr & TextBox3.Text & cr
        sStr = sStr & TextBox4.Text & cr
        sStr = sStr & TextBox5.Text & cr

        If CheckBox4.Checked Then
            sStr = sStr & TextBox6.Text & cr
        Else
            sStr = sStr & cr
        End If

        sStr = sStr & TextBox7.Text & cr
        sStr = sStr & cr

        sStr = sStr & TextBox8.Text & cr

        If CheckBox5.Checked Then
            sStr = sStr & TextBox10.Text & cr
        Else
            sStr = sStr & cr
        End If

        ' The four extra fields follow the same rule: their text when the box is checked,
        ' otherwise an empty line.
        If CheckBox6.Checked Then
            sStr = sStr & TextBox11.Text & cr
        Else
            sStr = sStr & cr
        End If

        If CheckBox7.Checked Then
            sStr = sStr & Label9.Text & cr
        Else
            sStr = sStr & cr
        End If

        If CheckBox8.Checked Then
            sStr = sStr & Label11.Text & cr
        Else
            sStr = sStr & cr
        End If

        If CheckBox9.Checked Then
            sStr = sStr & Label12.Text & cr
        Else
            sStr = sStr & cr
        End If

        ' Outside DC1/DC2 mode, the locally built status word is added as a decimal line; DX and
        ' CQ checked give 8 Or 16, sent as "24".
        If checkUseHamlogDC12 = False Then sStr = sStr & hStatus.ToString & cr

        cpyDt.lpData = sStr
        cpyDt.cbData = System.Text.Encoding.GetEncoding(932).GetByteCount(sStr) + 1
        l = SendMessage(hWnd, WM_COPYDATA, Me.Handle, cpyDt)
        Me.Refresh()

        If Not (l.Equals(IntPtr.Zero)) Then
            Call SetForegroundWindow(l)
        End If

        '**************************************** Save Data to Hamlog  **********************************
        If CheckBox1.Checked Then
            ' Reached only with CheckBox1 checked, which sendLog also requires before calling this
            ' method. CheckBox2 and CheckBox3 add the save-box off and on flags, and both can be
            ' set at once.
            vr = THW_SAVE
            vr = vr Or THW_FOCUS
            If CheckBox2.Checked Then
                vr = vr Or THW_SAVEBOX_OFF
            End If
            If CheckBox3.Checked Then
                vr = vr Or THW_SAVEBOX_ON
            End If
            If checkEntitySearch Then
                vr = vr Or THW_DX_ENTITY
            End If
            cpyDt.dwData = vr

            ' The save command carries no text, just the terminator byte.
            sStr = Nothing
            cpyDt.cbData = Len(Trim(sStr)) + 1
            cpyDt.lpData = sStr
            l = SendMessage(hWnd, WM_COPYDATA, Me.Handle, cpyDt)
        End If

        '--------------------------------------------- Save Data to Hamlog 
        If Not (l.Equals(IntPtr.Zero)) Then
            Call SetForegroundWindow(l)
        End If
    End Sub

    ''' <summary>
    ''' Runs the optional HRDLog callsign search, timing it and showing the elapsed seconds, and
    ''' then the optional upload.
    ''' </summary>
    Private Sub sendHRDlogLog()
        hrdlogFindCallsign = False

        ' Without internet permission, the search is replaced by a message shown for displayTimer
        ' ms. The upload below is not gated by this flag, though sendLog calls this method only
        ' when access is allowed.
        If hrdlogCheckLogSearch Then
            '================================ Check Callsign Membership ====================================
            If allowInternetAccess = True Then
                ' Stopwatch
                Dim sw As New System.Diagnostics.Stopwatch()

                Dim rTime As String = ""

                Dim f76 As New Form7

                ' The "searching" window is painted before the blocking search so it stays visible
                ' during it; f76 stays open until after the timing window closes.
                sw.Start()
                f76.f7Message = "HRDLog でコールサイン検索をしています.........."
                f76.f7Left = Me.Left
                f76.f7Top = Me.Top
                f76.Show(Me)
                f76.Refresh()
                verifyHRDlogLogSearch()
                sw.Stop()

                ' TimeSpan text has the form hh:mm:ss.fffffff, so 2.3456789 s is
                ' "00:00:02.3456789" and Substring(6, 6) gives "02.345". An elapsed time with no
                ' fraction prints as "00:00:02", shorter than 12 characters, so rTime stays empty.
                If Convert.ToString(sw.Elapsed).Length >= 12 Then
                    rTime = Convert.ToString(sw.Elapsed).Substring(6, 6) & "秒 + ResponseTime 掛かりました" & vbCrLf & vbCrLf
                End If

                Dim ms76 As String
                ms76 = rTime

                ' The timing window shows rTime, possibly empty, for displayTimer ms. Thread.Sleep
                ' blocks the UI thread, so only what Refresh painted is visible meanwhile.
                Dim f77 As New Form7
                f77.f7Left = Me.Left
                f77.f7Top = Me.Top
                f77.f7Message = rTime
                f77.Show(Me)
                f77.Refresh()
                Thread.Sleep(Convert.ToInt32(displayTimer))
                f77.Dispose()

                f76.Dispose()

            Else
                Dim f7 As New Form7
                f7.f7Message = "インターネット接続の許可が無いので、HRDLogは使えません。"
                f7.f7Left = Me.Left
                f7.f7Top = Me.Top
                f7.Show(Me)
                f7.Refresh()
                Thread.Sleep(Convert.ToInt32(displayTimer))
                f7.Dispose()
            End If
        End If

        ' The upload runs whether or not the search ran.
        If hrdlogCheckUploadAsRequested Then
            '=========================== Upload Log to Server =========================

            uploadHRDlog()
        End If
    End Sub
    ''' <summary>
    ''' Replaces length characters, starting at zero-based index start, with newstr:
    ''' myReplace("ABCD", 1, 2, "N") gives "A" &amp; "N" &amp; "D" = "AND". start + length must not
    ''' pass the end of str, or Substring throws.
    ''' </summary>
    Public Shared Function myReplace(str As String, start As Integer,
    length As Integer, newstr As String) As String
        Return str.Substring(0, start) & newstr & str.Substring(start + length)
    End Function
    ''' <summary>
    ''' For callsigns beginning with 8J or 8N, replaces the second and third characters of TextBox10
    ''' with "N", so "ABC" becomes "AN". TextBox1 needs at least two characters and TextBox10 at
    ''' least three.
    ''' </summary>
    Private Sub check8J8N()

        Dim cs As String = TextBox1.Text
        Dim q As String = TextBox10.Text

        Dim cs2 As String = cs.Substring(0, 2)
        If (cs2 = "8J" Or cs2 = "8N") Then
            TextBox10.Text = myReplace(q, 1, 2, "N")
        End If

    End Sub
    ''' <summary>
    ''' Runs one send in a fixed order. The QSL letter fields are reset and TextBox10 gets the
    ''' default letters before putAdif, and resText is cleared before any service runs. check8J8N
    ''' edits TextBox10 only after the web services, just before sendHamlog reads it.
    ''' </summary>
    Private Sub sendLog()

        QslLetters1.setQslLetters("0", "0", "0", "0", "0", "0", "0")
        AddQslLetters1.setAddQslLetters("0", "0", "0", "0")
        TextBox10.Text = defaultQslLetters
        ' One record per send: the local log and every upload use this ADIF.
        putAdif()
        resText = ""

        ' eQSL runs first and clears searchText, so the services after it start from an empty
        ' response text.
        If allowInternetAccess Then
            '== DXCC Membership ======== エンティティ・サーチ用 Adifにも使用中 ===============
            sendEqslLog()
        End If

        If allowInternetAccess Then
            '== Upload Log to Server ======================================================================
            sendLotwLog()
            '==================================== clublog verify and up load ===========================
            sendClublogLog()
            sendHRDlogLog()

            '==================================== responseconfig.html へ送る ============================
            responseFromWeblog()
        End If

        setQslLetters()
        setHRDLogQslLetters()
        If set2ndLetterNif8J8N Then
            check8J8N()
        End If
        'send to hamlog
        If CheckBox1.Checked Then
            sendHamlog()
        End If
        ' Turning TopMost on and straight off brings the form to the front without leaving it on
        ' top, and also undoes the TopMost set on sendHamlog's timeout path.
        Me.TopMost = True
        Me.TopMost = False
    End Sub
    ''' <summary>
    ''' Same pattern as Club Log: lotWFindCallsign is cleared before the optional membership check,
    ''' then the optional upload runs.
    ''' </summary>
    Private Sub sendLotwLog()
        lotWFindCallsign = False
        If lotwCheckVerifyMembership Then verifyLotwMember()
        If lotwCheckUploadAsRequested Then uploadLotw()
    End Sub

    ''' <summary>
    ''' Lists the settings the user must enter and opens Form2 modally. Only after Form2 closes does
    ''' it reapply the settings with setRemarks and setParam.
    ''' </summary>
    Private Sub setCallGlPath()
        MsgBox("初期設定をして下さい。" & vbCrLf &
               "少なくとも、コールサイン、グリッドロケータ、ロケーション、デコーダ・ファイルパスを設定して下さい。" & vbCrLf & vbCrLf &
               "コールサインとグリッドロケータとロケーションの組合せは8つまで設定可能です。" & vbCrLf &
               "グリッドロケータは4桁または6桁が設定可能です。" & vbCrLf &
               "デコーダ・ファイルパスは少なくとも一つ以上設定してください。")

        Dim f2 As New Form2
        f2.Owner = Me
        f2.ShowDialog()
        f2.Dispose()

        setRemarks()
        setParam()
    End Sub

    ''' <summary>
    ''' CheckBox2 and CheckBox3 matter only inside sendHamlog's save block, which needs CheckBox1,
    ''' so they are enabled only while CheckBox1 is checked.
    ''' </summary>
    Private Sub setCheckBox()
        If CheckBox1.Checked Then
            CheckBox2.Enabled = True
            CheckBox3.Enabled = True
        Else
            CheckBox2.Enabled = False
            CheckBox3.Enabled = False
        End If
    End Sub
    Private Sub setFilePathClockAdjLog()
        ' The file name carries the local time to the second, so each call starts a new file,
        ' while two calls within one second give the same name.
        ClockAdjLogfilePath = fOlderPathAppdata & "\MIDEVO\JT_Linker\ClockAdjLog_" & DateTime.Now.ToString("yyyyMMddHHmmss") & ".txt"
    End Sub
    ''' <summary>
    ''' Asks for the folder holding DATABASE_NAME and repeats until that file exists or the user
    ''' cancels. Only on success does it set the database path, the "Data Source=" connection
    ''' string, TABLE_NAME and the monthly text log path.
    ''' </summary>
    Private Sub setFilePathHqxLog()
        Dim folderPath As String = System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles)
        'データベースの存在するフォルダを選択させる
        Dim FolderDlg As New FolderBrowserDialog

        'ダイアログの説明文を指定する
        FolderDlg.Description = DATABASE_NAME & "の存在するフォルダを指定してください。" & vbCrLf &
                                "標準は C:\Program Files (x86)\JT65-HB9HQX\Appfiles です。"

        'ルートフォルダを指定する
        'デフォルトでDesktop
        FolderDlg.RootFolder = Environment.SpecialFolder.Desktop

        '最初に選択するフォルダーを指定する
        FolderDlg.SelectedPath = System.IO.Path.GetDirectoryName(filePathHqxLog)

        'ユーザーが新しいフォルダを作成できるようにする
        'デフォルトでTrue
        FolderDlg.ShowNewFolderButton = True

        ' Cancelling this first dialog keeps the previous filePathHqxLog; if that file still
        ' exists, the loop below is skipped.
        If FolderDlg.ShowDialog(Me) = DialogResult.OK Then
            folderPath = FolderDlg.SelectedPath
            filePathHqxLog = folderPath & "\" & DATABASE_NAME
        End If

        ' OK reopens the dialog, while Cancel returns at once and leaves gDataBaseFilePath and the
        ' other paths unchanged.
        While Not System.IO.File.Exists(filePathHqxLog)
            If MsgBox("'04: " & DATABASE_NAME & "が見つかりません。" & vbCrLf &
                    "「ＯＫ」：　　　今すぐリンクを設定する時" & vbCrLf &
                    "「キャンセル」：　あとでリンクを設定する時" & vbCrLf,
                    MsgBoxStyle.OkCancel) = vbOK Then
                If FolderDlg.ShowDialog(Me) = DialogResult.OK Then
                    filePathHqxLog = FolderDlg.SelectedPath & "\" & DATABASE_NAME
                End If
            Else
                FolderDlg.Dispose()
                Return
            End If
        End While
        FolderDlg.Dispose()
        gDataBaseFilePath = filePathHqxLog
        gDataSource = "Data Source=" & filePathHqxLog
        ' GetTableName is called only after gDataSource points at the chosen file.
        TABLE_NAME = GetTableName()

        folderPath = System.IO.Path.GetDirectoryName(filePathHqxLog)
        Dim standardTime As New System.Globalization.CultureInfo("en-US")
        ' The text log goes in JT65-HF-Logfiles under the database folder's parent, so a database
        ' in ...\JT65-HB9HQX\Appfiles gives ...\JT65-HB9HQX\JT65-HF-Logfiles\. The en-US "yyyy
        ' MMM" format makes the month an English three-letter abbreviation of the UTC month.
        filePathHqxDt = System.IO.Directory.GetParent(folderPath).ToString & "\JT65-HF-Logfiles\" & TABLE_NAME & " JT65-HF-log " & DateTime.UtcNow.ToString("yyyy MMM", standardTime) & ".txt"
        ' A new clock-adjust log name is set after each successful link; the cancel path returns
        ' before this line.
        setFilePathClockAdjLog()
    End Sub
    ''' <summary>
    ''' Links the JT65-HF ADIF log. The CSV path is set to the same folder each time, but only the
    ''' ADIF file has to exist to end the loop.
    ''' </summary>
    Private Sub setFilePathJT65HFLog()
        'ログファイルの存在するフォルダを選択させる
        Dim fbd As New FolderBrowserDialog

        'ダイアログの説明文を指定する
        fbd.Description = "jt65hf_log.adiの存在するフォルダを指定してください。" & vbCrLf &
                          "標準は C:\Users\［ユーザー名］\AppData\Local\JT65-HF です。"

        'ルートフォルダを指定する
        'デフォルトでDesktop
        fbd.RootFolder = Environment.SpecialFolder.Desktop

        '最初に選択するフォルダーを指定する
        fbd.SelectedPath = System.IO.Path.GetDirectoryName(filePathJT65HFLog)

        'ユーザーが新しいフォルダを作成できるようにする
        'デフォルトでTrue
        fbd.ShowNewFolderButton = True

        If fbd.ShowDialog(Me) = DialogResult.OK Then
            filePathJT65HFLog = fbd.SelectedPath & "\jt65hf_log.adi"
            filePathJT65HFLogCsv = fbd.SelectedPath & "\jt65hf-log.csv"
        End If

        While Not System.IO.File.Exists(filePathJT65HFLog)
            If MsgBox("'04: jt65hf_log.adiが見つかりません。" & vbCrLf &
                    "「ＯＫ」：　　　今すぐリンクを設定する時" & vbCrLf &
                    "「キャンセル」：　あとでリンクを設定する時" & vbCrLf,
                    MsgBoxStyle.OkCancel) = vbOK Then
                If fbd.ShowDialog(Me) = DialogResult.OK Then
                    filePathJT65HFLog = fbd.SelectedPath & "\jt65hf_log.adi"
                    filePathJT65HFLogCsv = fbd.SelectedPath & "\jt65hf-log.csv"
                End If
            Else
                fbd.Dispose()
                Return
            End If
        End While
        fbd.Dispose()
        setFilePathClockAdjLog()
    End Sub
    ''' <summary>
    ''' Links JTAlert's log.adi with the same dialog loop; unlike the other link methods, it does
    ''' not set a new clock-adjust log path.
    ''' </summary>
    Private Sub setFilePathJTAlertLog()
        'ログファイルの存在するフォルダを選択させる
        Dim fbd As New FolderBrowserDialog

        'ダイアログの説明文を指定する
        fbd.Description = "log.adiの存在するフォルダを指定してください。" & vbCrLf &
                          "標準は C:\Users\［ユーザー名］\AppData\Local\HamApps\［コールサイン］\logs\JTAlertX です。"

        'ルートフォルダを指定する
        'デフォルトでDesktop
        fbd.RootFolder = Environment.SpecialFolder.Desktop

        '最初に選択するフォルダーを指定する
        fbd.SelectedPath = System.IO.Path.GetDirectoryName(filePathJTAlertLogAdi)

        'ユーザーが新しいフォルダを作成できるようにする
        'デフォルトでTrue
        fbd.ShowNewFolderButton = True

        If fbd.ShowDialog(Me) = DialogResult.OK Then
            filePathJTAlertLogAdi = fbd.SelectedPath & "\log.adi"
        End If

        While Not System.IO.File.Exists(filePathJTAlertLogAdi)
            If MsgBox("'05: log.adiが見つかりません。" & vbCrLf &
                    "「ＯＫ」：　　　今すぐリンクを設定する時" & vbCrLf &
                    "「キャンセル」：　あとでリンクを設定する時" & vbCrLf,
                    MsgBoxStyle.OkCancel) = vbOK Then
                If fbd.ShowDialog(Me) = DialogResult.OK Then
                    filePathJTAlertLogAdi = fbd.SelectedPath & "\log.adi"
                End If
            Else
                fbd.Dispose()
                Return
            End If
        End While
        fbd.Dispose()
    End Sub
    ''' <summary>
    ''' Links the JTDX wsjtx_log.adi and its monthly ALL file; only the .adi has to exist.
    ''' </summary>
    Private Sub setFilePathJTDXLog()
        'ログファイルの存在するフォルダを選択させる
        Dim fbd As New FolderBrowserDialog

        'ダイアログの説明文を指定する
        fbd.Description = "wsjtx_log.adiの存在するフォルダを指定してください。" & vbCrLf &
                          "標準は C:\Users\［ユーザー名］\AppData\Local\JTDX です。"

        'ルートフォルダを指定する
        'デフォルトでDesktop
        fbd.RootFolder = Environment.SpecialFolder.Desktop

        '最初に選択するフォルダーを指定する
        fbd.SelectedPath = System.IO.Path.GetDirectoryName(filePathJTDXAll)

        'ユーザーが新しいフォルダを作成できるようにする
        'デフォルトでTrue
        fbd.ShowNewFolderButton = True

        ' Year and month are read once, in local time, before any dialog. The ALL name is the year
        ' followed by a two-digit month, so month 7 gives "07", then "_ALL.TXT".
        Dim currentDt As DateTime = DateTime.Now
        Dim year As String = CStr(currentDt.Year)
        Dim month As String = currentDt.ToString("MM")

        If fbd.ShowDialog(Me) = DialogResult.OK Then
            filePathJTDXLogAdi = fbd.SelectedPath & "\wsjtx_log.adi"
            filePathJTDXAll = fbd.SelectedPath & "\" & year & month & "_ALL.TXT"
        End If

        While Not System.IO.File.Exists(filePathJTDXLogAdi)
            If MsgBox("'05: wsjtx_log.adiが見つかりません。" & vbCrLf &
                    "「ＯＫ」：　　　今すぐリンクを設定する時" & vbCrLf &
                    "「キャンセル」：　あとでリンクを設定する時" & vbCrLf,
                    MsgBoxStyle.OkCancel) = vbOK Then
                If fbd.ShowDialog(Me) = DialogResult.OK Then
                    filePathJTDXLogAdi = fbd.SelectedPath & "\wsjtx_log.adi"
                    filePathJTDXAll = fbd.SelectedPath & "\" & year & month & "_ALL.TXT"
                End If
            Else
                fbd.Dispose()
                Return
            End If
        End While
        fbd.Dispose()
        setFilePathClockAdjLog()
    End Sub
    ''' <summary>
    ''' Links the MSHV log; the monthly ALL path is derived by string replacement on the chosen
    ''' folder.
    ''' </summary>
    Private Sub setFilePathMSHVLog()
        'ログファイルの存在するフォルダを選択させる
        Dim fbd As New FolderBrowserDialog

        'ダイアログの説明文を指定する
        fbd.Description = "mshvlog.edimの存在するフォルダを指定してください。" & vbCrLf &
                          "標準は C:\MSHV\log です。"

        'ルートフォルダを指定する
        'デフォルトでDesktop
        fbd.RootFolder = Environment.SpecialFolder.Desktop

        '最初に選択するフォルダーを指定する
        fbd.SelectedPath = System.IO.Path.GetDirectoryName(filePathMSHVLogEdim)

        'ユーザーが新しいフォルダを作成できるようにする
        'デフォルトでTrue
        fbd.ShowNewFolderButton = True

        Dim currentDt As DateTime = DateTime.Now
        Dim year As String = CStr(currentDt.Year)
        Dim month As String = currentDt.ToString("MM")

        If fbd.ShowDialog(Me) = DialogResult.OK Then
            filePathMSHVLogEdim = fbd.SelectedPath & "\mshvlog.edim"
            ' Every "\log" in the chosen path becomes "\AllTxtMonthly\ALL_", year, "_", month,
            ' ".TXT", so "C:\MSHV\log" gives a file in "C:\MSHV\AllTxtMonthly". A path without
            ' "\log" is left as the folder itself, and the match is case-sensitive.
            filePathMSHVAllTxt = fbd.SelectedPath.Replace("\log", "\AllTxtMonthly\" & "ALL_" & year & "_" & month & ".TXT")
        End If

        While Not System.IO.File.Exists(filePathMSHVLogEdim)
            If MsgBox("'05: mshvlog.edimが見つかりません。" & vbCrLf &
                    "「ＯＫ」：　　　今すぐリンクを設定する時" & vbCrLf &
                    "「キャンセル」：　あとでリンクを設定する時" & vbCrLf,
                    MsgBoxStyle.OkCancel) = vbOK Then
                If fbd.ShowDialog(Me) = DialogResult.OK Then
                    filePathMSHVLogEdim = fbd.SelectedPath & "\mshvlog.edim"
                    filePathMSHVAllTxt = fbd.SelectedPath.Replace("\log", "\AllTxtMonthly\" & "ALL_" & year & "_" & month & ".TXT")
                End If
            Else
                fbd.Dispose()
                Return
            End If
        End While
        fbd.Dispose()
        setFilePathClockAdjLog()
    End Sub
    ''' <summary>
    ''' Same steps as setFilePathMSHVLog but with the MSHV2 fields, so linking one leaves the
    ''' other's paths unchanged.
    ''' </summary>
    Private Sub setFilePathMSHV2Log()
        'ログファイルの存在するフォルダを選択させる
        Dim fbd As New FolderBrowserDialog

        'ダイアログの説明文を指定する
        fbd.Description = "mshvlog.edimの存在するフォルダを指定してください。" & vbCrLf &
                          "標準は C:\MSHV2\log です。"

        'ルートフォルダを指定する
        'デフォルトでDesktop
        fbd.RootFolder = Environment.SpecialFolder.Desktop

        '最初に選択するフォルダーを指定する
        fbd.SelectedPath = System.IO.Path.GetDirectoryName(filePathMSHV2LogEdim)

        'ユーザーが新しいフォルダを作成できるようにする
        'デフォルトでTrue
        fbd.ShowNewFolderButton = True

        Dim currentDt As DateTime = DateTime.Now
        Dim year As String = CStr(currentDt.Year)
        Dim month As String = currentDt.ToString("MM")

        If fbd.ShowDialog(Me) = DialogResult.OK Then
            filePathMSHV2LogEdim = fbd.SelectedPath & "\mshvlog.edim"
            filePathMSHV2AllTxt = fbd.SelectedPath.Replace("\log", "\AllTxtMonthly\" & "ALL_" & year & "_" & month & ".TXT")
        End If

        While Not System.IO.File.Exists(filePathMSHV2LogEdim)
            If MsgBox("'05: mshvlog.edimが見つかりません。" & vbCrLf &
                    "「ＯＫ」：　　　今すぐリンクを設定する時" & vbCrLf &
                    "「キャンセル」：　あとでリンクを設定する時" & vbCrLf,
                    MsgBoxStyle.OkCancel) = vbOK Then
                If fbd.ShowDialog(Me) = DialogResult.OK Then
                    filePathMSHV2LogEdim = fbd.SelectedPath & "\mshvlog.edim"
                    filePathMSHV2AllTxt = fbd.SelectedPath.Replace("\log", "\AllTxtMonthly\" & "ALL_" & year & "_" & month & ".TXT")
                End If
            Else
                fbd.Dispose()
                Return
            End If
        End While
        fbd.Dispose()
        setFilePathClockAdjLog()
    End Sub
    ''' <summary>
    ''' Links WSJT.LOG and sets ALL.TXT in the same folder; only WSJT.LOG has to exist.
    ''' </summary>
    Private Sub setFilePathWSJTLog()
        'ログファイルの存在するフォルダを選択させる
        Dim fbd As New FolderBrowserDialog

        'ダイアログの説明文を指定する
        fbd.Description = "WSJT.LOGの存在するフォルダを指定してください。" & vbCrLf &
                          "標準は C:\Program Files (x86)\WSJT です。"

        'ルートフォルダを指定する
        'デフォルトでDesktop
        fbd.RootFolder = Environment.SpecialFolder.Desktop

        '最初に選択するフォルダーを指定する
        fbd.SelectedPath = System.IO.Path.GetDirectoryName(filePathWSJTLog)

        'ユーザーが新しいフォルダを作成できるようにする
        'デフォルトでTrue
        fbd.ShowNewFolderButton = True

        If fbd.ShowDialog(Me) = DialogResult.OK Then
            filePathWSJTLog = fbd.SelectedPath & "\WSJT.LOG"
            filePathWSJTAll = fbd.SelectedPath & "\ALL.TXT"
        End If

        While Not System.IO.File.Exists(filePathWSJTLog)
            If MsgBox("'05: WSJT.LOGが見つかりません。" & vbCrLf &
                    "「ＯＫ」：　　　今すぐリンクを設定する時" & vbCrLf &
                    "「キャンセル」：　あとでリンクを設定する時" & vbCrLf,
                    MsgBoxStyle.OkCancel) = vbOK Then
                If fbd.ShowDialog(Me) = DialogResult.OK Then
                    filePathWSJTLog = fbd.SelectedPath & "\WSJT.LOG"
                    filePathWSJTAll = fbd.SelectedPath & "\ALL.TXT"
                End If
            Else
                fbd.Dispose()
                Return
            End If
        End While
        fbd.Dispose()
        setFilePathClockAdjLog()
    End Sub
End Class
