' Saves the form's settings to a sectioned "key=value" text file and handles the
' notification-area, help, settings-file and exit menu items. WtIniFile writes every value in one
' pass, in a fixed section order, from form fields and controls. The reset, save-copy and restore
' handlers stop Timer1 before they touch the settings file and restart it afterwards. Hiding to
' the notification area and showing the form again share f3VisibleFlag, which keeps the SetupForm
' visibility across the two. zeroSupFreq and the QSL letter structures are small helpers kept
' alongside.
Imports System.Data.SQLite
Imports System.IO
Imports System.Text

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the whole settings file from the current in-memory state; nothing from the previous
    ''' file is merged, so any key not written here is gone after a save.
    ''' </summary>
    Private Sub WtIniFile()
        ' The writer is opened outside the Try, so a failure to open the path goes to the caller,
        ' not to the message box below. Opening it empties the existing file first, so a failure
        ' partway leaves only the lines written so far.
        Dim sw As New StreamWriter(filePathInidata)
        Try

            sw.WriteLine("[Version]")
            sw.WriteLine("Version=" & Label1.Text)

            sw.WriteLine("[Window Positions]")
            ' When the form is minimized or maximized, its own bounds describe that state, so the
            ' saved position comes from RestoreBounds; the next start then gets the normal-size
            ' rectangle rather than, for example, a full-screen one.
            If Me.WindowState = FormWindowState.Normal Then
                sw.WriteLine("Left=" & Me.Left.ToString)
                sw.WriteLine("Top=" & Me.Top.ToString)
                sw.WriteLine("Width=" & Me.Width.ToString)
                sw.WriteLine("Height=" & Me.Height.ToString)
            Else
                sw.WriteLine("Left=" & Me.RestoreBounds.Left.ToString)
                sw.WriteLine("Top=" & Me.RestoreBounds.Top.ToString)
                sw.WriteLine("Width=" & Me.RestoreBounds.Width.ToString)
                sw.WriteLine("Height=" & Me.RestoreBounds.Height.ToString)
            End If

            ' Dialog positions are written from the stored fields, not read from the dialogs, so
            ' they hold whatever was last assigned to those fields.
            sw.WriteLine("SetupLeft=" & SetupLeft.ToString)
            sw.WriteLine("SetupTop=" & SetupTop.ToString)
            sw.WriteLine("SetupWidth=" & SetupWidth.ToString)
            sw.WriteLine("SetupHeight=" & SetupHeight.ToString)
            sw.WriteLine("ClockAdjLeft=" & ClockAdjLeft.ToString)
            sw.WriteLine("ClockAdjTop=" & ClockAdjTop.ToString)
            sw.WriteLine("ClockAdjWidth=" & ClockAdjWidth.ToString)
            sw.WriteLine("ClockAdjHeight=" & ClockAdjHeight.ToString)
            sw.WriteLine("JTposLeft=" & JTposLeft.ToString)
            sw.WriteLine("JTposTop=" & JTposTop.ToString)
            sw.WriteLine("JTposWidth=" & JTposWidth.ToString)
            sw.WriteLine("JTposHeight=" & JTposHeight.ToString)
            sw.WriteLine("SetMyCallMyGlLeft=" & SetMyCallMyGlLeft.ToString)
            sw.WriteLine("SetMyCallMyGlTop=" & SetMyCallMyGlTop.ToString)
            sw.WriteLine("SetMyCallMyGlWidth=" & SetMyCallMyGlWidth.ToString)
            sw.WriteLine("SetMyCallMyGlHeight=" & SetMyCallMyGlHeight.ToString)
            sw.WriteLine("responseDisplayLeft=" & responseDisplayLeft.ToString)
            sw.WriteLine("responseDisplayTop=" & responseDisplayTop.ToString)
            sw.WriteLine("responseDisplayWidth=" & responseDisplayWidth.ToString)
            sw.WriteLine("responseDisplayHeight=" & responseDisplayHeight.ToString)
            sw.WriteLine("NetConnectionTimeDisplayLeft=" & NetConnectionTimeLeft.ToString)
            sw.WriteLine("NetConnectionTimeDisplayTop=" & NetConnectionTimeTop.ToString)
            sw.WriteLine("NetConnectionTimeDisplayWidth=" & NetConnectionTimeWidth.ToString)
            sw.WriteLine("NetConnectionTimeDisplayHeight=" & NetConnectionTimeHeight.ToString)
            sw.WriteLine("DefaultQslLettersLeft=" & DefaultQslLettersLeft.ToString)
            sw.WriteLine("DefaultQslLettersTop=" & DefaultQslLettersTop.ToString)
            sw.WriteLine("DefaultQslLettersWidth=" & DefaultQslLettersWidth.ToString)
            sw.WriteLine("DefaultQslLettersHeight=" & DefaultQslLettersHeight.ToString)

            sw.WriteLine("[Parameters]")
            sw.WriteLine("buffSize=" & buffSize.ToString)
            sw.WriteLine("filePathJT65HFLog=" & filePathJT65HFLog)
            sw.WriteLine("filePathJT65HFLogCsv=" & filePathJT65HFLogCsv)
            sw.WriteLine("filePathWSJTLog=" & filePathWSJTLog)
            sw.WriteLine("filePathWSJTAll=" & filePathWSJTAll)
            sw.WriteLine("filePathWSJTXLogAdi=" & filePathWSJTXLogAdi)
            sw.WriteLine("filePathWSJTXAll=" & filePathWSJTXAll)
            sw.WriteLine("filePathHqxLog=" & filePathHqxLog)
            sw.WriteLine("filePathHqxDt=" & filePathHqxDt)
            sw.WriteLine("filePathJTDXLogAdi=" & filePathJTDXLogAdi)
            sw.WriteLine("filePathJTDXAll=" & filePathJTDXAll)
            sw.WriteLine("filePathMSHVLogEdim=" & filePathMSHVLogEdim)
            sw.WriteLine("filePathMSHVAllTxt=" & filePathMSHVAllTxt)
            sw.WriteLine("filePathMSHV2LogEdim=" & filePathMSHV2LogEdim)
            sw.WriteLine("filePathMSHV2AllTxt=" & filePathMSHV2AllTxt)
            sw.WriteLine("filePathJTAlertLogAdi=" & filePathJTAlertLogAdi)
            sw.WriteLine("filePathJS8CallLogAdi=" & filePathJS8CallLogAdi)
            sw.WriteLine("UdpPort=" & UdpPort)
            sw.WriteLine("ClockAdjLogfilePath=" & ClockAdjLogfilePath)
            sw.WriteLine("filePathLogout=" & filePathLogout)
            sw.WriteLine("allowInternetAccess=" & allowInternetAccess.ToString)
            sw.WriteLine("WeblogResponseDisplayTime=" & WeblogResponseDisplayTime)

            sw.WriteLine("[Set Default QSL Letters Dialog]")
            ReDim Preserve defaultQslLettersList(defaultQslLettersList.Length - 1)
            sw.WriteLine("defaultQslLettersList=" & String.Join(",", defaultQslLettersList))
            ' Appending three spaces and taking the left three characters always gives exactly
            ' three characters: "AB" is saved as "AB " and "ABCD" as "ABC". A Nothing value
            ' becomes three spaces because & treats it as an empty string.
            sw.WriteLine("defaultQslLetters=" & Microsoft.VisualBasic.Left(defaultQslLetters & "   ", 3))
            sw.WriteLine("defaultQslLettersListIndex=" & defaultQslLettersListIndex.ToString)
            sw.WriteLine("tqslFolderPath=" & tqslFolderPath)
            sw.WriteLine("set2ndLetterNif8J8N=" & set2ndLetterNif8J8N.ToString)
            sw.WriteLine("noRecordIfThisSets=" & noRecordIfThisSets)
            sw.WriteLine("MyCall=" & MyCall)
            sw.WriteLine("AutoTasktrayIn=" & AutoTasktrayIn)
            sw.WriteLine("LogSearchInterval=" & LogSearchInterval)
            sw.WriteLine("KeyStrokeInterval=" & KeyStrokeInterval)
            sw.WriteLine("QthSearchInterval=" & QthSearchInterval)
            sw.WriteLine("QthSearchMax=" & QthSearchMax)
            sw.WriteLine("StartupCount=" & StartupCount)

            sw.WriteLine("[Ckecks]")
            sw.WriteLine("checkOFsend=" & CheckBox1.Checked.ToString)
            sw.WriteLine("checkOFsave=" & CheckBox2.Checked.ToString)
            sw.WriteLine("checkOFsaveMSG=" & CheckBox3.Checked.ToString)
            sw.WriteLine("checkOFfreq=" & CheckBox4.Checked.ToString)
            If TextBox7.BackColor = Color.Yellow Then
                sw.WriteLine("colorOFmode=Yellow")
            Else
                sw.WriteLine("colorOFmode=White")
            End If
            sw.WriteLine("textOFmode=" & TextBox7.Text)
            sw.WriteLine("[Log]")
            sw.WriteLine("UTCJST=" & Label10.Text)
            sw.WriteLine("checkOFDX=" & CheckBox10.Checked.ToString)
            sw.WriteLine("checkOFCQ=" & CheckBox11.Checked.ToString)
            sw.WriteLine("checkOFC1=" & CheckBox12.Checked.ToString)
            sw.WriteLine("checkOFC2=" & CheckBox13.Checked.ToString)
            sw.WriteLine("checkOFQSL=" & CheckBox5.Checked.ToString)
            sw.WriteLine("checkOFName=" & CheckBox6.Checked.ToString)
            sw.WriteLine("DataFromName=" & Label15.Text)
            sw.WriteLine("textOFName=" & TextBox11.Text)
            sw.WriteLine("checkOFQTH=" & CheckBox7.Checked.ToString)
            sw.WriteLine("DataFromQTH=" & Label16.Text)
            sw.WriteLine("textOFQTH=" & TextBox12.Text)
            sw.WriteLine("checkOFRemarks1=" & CheckBox8.Checked.ToString)
            sw.WriteLine("checkOFRemarks2=" & CheckBox9.Checked.ToString)

            sw.WriteLine("[CounterDialog]")
            sw.WriteLine("useCounter=" & useCounter.ToString)
            sw.WriteLine("checkRemarks1=" & checkRemarks1.ToString)
            sw.WriteLine("checkRemarks2=" & checkRemarks2.ToString)
            sw.WriteLine("checkFcnv=" & checkFcnv.ToString)
            sw.WriteLine("checkkHz=" & checkkHz.ToString)
            sw.WriteLine("checkEnd=" & checkEnd.ToString)
            sw.WriteLine("checkUseS=" & checkUseS.ToString)
            sw.WriteLine("checkEntitySearch=" & checkEntitySearch.ToString)
            sw.WriteLine("checkUseHamlogDC12=" & checkUseHamlogDC12.ToString)
            sw.WriteLine("checkSubM=" & checkSubM.ToString)
            sw.WriteLine("preFix=" & preFix)
            sw.WriteLine("figures=" & figures.ToString)
            sw.WriteLine("counter=" & counter.ToString)

            sw.WriteLine("useAzDistance=" & useAzDistance.ToString)
            sw.WriteLine("checkAzDQTH=" & checkAzDQTH.ToString)
            sw.WriteLine("checkAzDRemarks1=" & checkAzDRemarks1.ToString)
            sw.WriteLine("checkAzDRemarks2=" & checkAzDRemarks2.ToString)

            sw.WriteLine("MyGL=" & MyGL)
            ' Secrets go through Encrypt, so the file holds only the result of that call and never
            ' the plain password or code.
            sw.WriteLine("encryptEqslPswd=" & Encrypt(eqslPswd))
            sw.WriteLine("clublogEmail=" & clublogEmail)
            sw.WriteLine("encryptClublogPswd=" & Encrypt(clublogPswd))
            sw.WriteLine("encryptHRDlogCode=" & Encrypt(hrdlogCode))
            sw.WriteLine("lotwLocation=" & lotwLocation)

            sw.WriteLine("[SetupDialog_Decoder]")
            sw.WriteLine("useDecoderRecord=" & useDecoderRecord.ToString)
            sw.WriteLine("checkDRRemarks1=" & checkDRRemarks1.ToString)
            sw.WriteLine("checkDRRemarks2=" & checkDRRemarks2.ToString)
            sw.WriteLine("Decoder1Enable=" & Decoder1Enable.ToString)
            sw.WriteLine("Decoder2Enable=" & Decoder2Enable.ToString)
            sw.WriteLine("Decoder3Enable=" & Decoder3Enable.ToString)
            sw.WriteLine("Decoder4Enable=" & Decoder4Enable.ToString)
            sw.WriteLine("Decoder5Enable=" & Decoder5Enable.ToString)
            sw.WriteLine("Decoder6Enable=" & Decoder6Enable.ToString)
            sw.WriteLine("Decoder7Enable=" & Decoder7Enable.ToString)
            sw.WriteLine("Decoder8Enable=" & Decoder8Enable.ToString)
            sw.WriteLine("Decoder9Enable=" & Decoder9Enable.ToString)
            sw.WriteLine("Decoder10Enable=" & Decoder10Enable.ToString)
            sw.WriteLine("Decoder1Name=" & Decoder1)
            sw.WriteLine("Decoder2Name=" & Decoder2)
            sw.WriteLine("Decoder4old3Name=" & Decoder4old3)
            sw.WriteLine("Decoder3old4Name=" & Decoder3old4)
            sw.WriteLine("Decoder5Name=" & Decoder5)
            sw.WriteLine("Decoder6Name=" & Decoder6)
            sw.WriteLine("Decoder7Name=" & Decoder7)
            sw.WriteLine("Decoder8Name=" & Decoder8)
            sw.WriteLine("Decoder9Name=" & Decoder9)
            sw.WriteLine("Decoder10Name=" & Decoder10)

            sw.WriteLine("[SetupDialog_WeblogDetail]")
            sw.WriteLine("responseDisplayLeft=" & responseDisplayLeft)
            sw.WriteLine("responseDisplayTop=" & responseDisplayTop)
            sw.WriteLine("WeblogMembershipLetter=" & WeblogMembershipLetter.ToString)
            sw.WriteLine("WeblogUploadLetter=" & WeblogUploadLetter)
            sw.WriteLine("WeblogUploadNomemberLetter=" & WeblogUploadNomemberLetter)
            sw.WriteLine("eqslCheckVerifyMembership=" & eqslCheckVerifyMembership.ToString)
            sw.WriteLine("eqslVerifyLetter=" & eqslVerifyLetter)
            sw.WriteLine("eqslCheckVerifyAgMembership=" & eqslCheckVerifyAgMembership.ToString)
            sw.WriteLine("eqslVerifyAgLetter=" & eqslVerifyAgLetter)
            sw.WriteLine("eqslLastUploaded=" & eqslLastUploaded)
            sw.WriteLine("eqslCheckUploadAsRequested=" & eqslCheckUploadAsRequested.ToString)
            sw.WriteLine("eqslUploadLetter=" & eqslUploadLetter)
            sw.WriteLine("eqslUploadNomemberLetter=" & eqslUploadNomemberLetter)
            sw.WriteLine("lotwCheckVerifyMembership=" & lotwCheckVerifyMembership.ToString)
            sw.WriteLine("lotwVerifyLetter=" & lotwVerifyLetter)
            sw.WriteLine("lotwLastUploaded=" & lotwLastUploaded)
            sw.WriteLine("lotwCheckSameAsEqslLastUploaded=" & lotwCheckSameAsEqslLastUploaded.ToString)
            sw.WriteLine("lotwCheckUploadAsRequested=" & lotwCheckUploadAsRequested.ToString)
            sw.WriteLine("lotwUploadLetter=" & lotwUploadLetter)
            sw.WriteLine("lotwUploadNomemberLetter=" & lotwUploadNomemberLetter)
            sw.WriteLine("clublogCheckLogSearch=" & clublogCheckLogSearch.ToString)
            sw.WriteLine("clublogLogSearchLetter=" & clublogLogSearchLetter)
            sw.WriteLine("clublogLastUploaded=" & clublogLastUploaded)
            sw.WriteLine("clublogCheckSameAsEqslLastUploaded=" & clublogCheckSameAsEqslLastUploaded.ToString)
            sw.WriteLine("clublogCheckUploadAsRequested=" & clublogCheckUploadAsRequested.ToString)
            sw.WriteLine("clublogUploadLetter=" & clublogUploadLetter)
            sw.WriteLine("clublogUploadNomemberLetter=" & clublogUploadNomemberLetter)
            sw.WriteLine("hrdlogCheckLogSearch=" & hrdlogCheckLogSearch.ToString)
            sw.WriteLine("hrdlogLogSearchLetter=" & hrdlogLogSearchLetter)
            sw.WriteLine("hrdlogLastUploaded=" & hrdlogLastUploaded)
            sw.WriteLine("hrdlogCheckUploadAsRequested=" & hrdlogCheckUploadAsRequested.ToString)
            sw.WriteLine("hrdlogUploadLetter=" & hrdlogUploadLetter)
            sw.WriteLine("hrdlogUploadNomemberLetter=" & hrdlogUploadNomemberLetter)
            sw.WriteLine("DownloadMembershipFiles=" & DownloadMembershipFiles.ToString)
            sw.WriteLine("DMFconfirmationMessage=" & DMFconfirmationMessage.ToString)

            sw.WriteLine("[SetupDialog_Basic]")

            sw.WriteLine("[Set MyCall, MyGL and eQSL Pass Dialog]")
            ' List values are joined with commas only, so each list takes one line and its entries
            ' are split apart again by commas.
            sw.WriteLine("MyCallList=" & String.Join(",", MyCallList))
            sw.WriteLine("MyGlList=" & String.Join(",", MyGlList))

            ' The password list is sized to MyCallList so that slot i always belongs to call sign
            ' i. With three call signs and two passwords, the third slot is added as Nothing; with
            ' four passwords and three call signs, the fourth is dropped.
            ReDim Preserve eqslPswdList(MyCallList.Length - 1)
            ReDim Preserve encryptEqslPswdList(MyCallList.Length - 1)
            For i As Integer = 0 To eqslPswdList.Length - 1
                ' Encrypt gives "" for a blank or padded (Nothing) slot, so an entry whose
                ' password was cleared or whose row was deleted loses its old ciphertext.
                encryptEqslPswdList(i) = Encrypt(eqslPswdList(i))
            Next
            ReDim Preserve encryptEqslPswdList(MyCallList.Length - 1)
            sw.WriteLine("encryptEqslPswdList=" & String.Join(",", encryptEqslPswdList))

            ' The asterisk and e-mail lists are cut or padded to the call-sign count in the same
            ' way, keeping every per-call list index-aligned with MyCallList.
            ReDim Preserve eqslPswdListAsterisk(MyCallList.Length - 1)
            sw.WriteLine("eqslPswdListAsterisk=" & String.Join(",", eqslPswdListAsterisk))
            ReDim Preserve clublogEmailList(MyCallList.Length - 1)
            sw.WriteLine("clublogEmailList=" & String.Join(",", clublogEmailList))

            ReDim Preserve clublogPswdList(MyCallList.Length - 1)
            ReDim Preserve encryptClublogPswdList(MyCallList.Length - 1)
            For i As Integer = 0 To clublogPswdList.Length - 1
                encryptClublogPswdList(i) = Encrypt(clublogPswdList(i))
            Next
            ReDim Preserve encryptClublogPswdList(MyCallList.Length - 1)
            sw.WriteLine("encryptClublogPswdList=" & String.Join(",", encryptClublogPswdList))

            ReDim Preserve clublogPswdListAsterisk(MyCallList.Length - 1)
            sw.WriteLine("clublogPswdListAsterisk=" & String.Join(",", clublogPswdListAsterisk))

            ReDim Preserve hrdlogCodeList(MyCallList.Length - 1)
            ReDim Preserve encryptHRDlogCodeList(MyCallList.Length - 1)
            For i As Integer = 0 To hrdlogCodeList.Length - 1
                encryptHRDlogCodeList(i) = Encrypt(hrdlogCodeList(i))
            Next
            ReDim Preserve encryptHRDlogCodeList(MyCallList.Length - 1)
            sw.WriteLine("encryptHRDlogCodeList=" & String.Join(",", encryptHRDlogCodeList))

            ReDim Preserve hrdlogCodeListAsterisk(MyCallList.Length - 1)
            sw.WriteLine("hrdlogCodeListAsterisk=" & String.Join(",", hrdlogCodeListAsterisk))

            sw.WriteLine("lotwLocationList=" & String.Join(",", lotwLocationList))


            sw.WriteLine("[SetRemarksDialog]")
            ReDim Preserve Remarks1List(Remarks1List.Length - 1)
            ' Each remark is turned into UTF-16 bytes and then Base64, so commas, "=" or non-ASCII
            ' text inside a remark cannot break the comma-joined line. Base64 output contains no
            ' commas. For example, "A" gives the bytes 41 00, which encode to "QQA=".
            Dim Base64Remarks1List(7) As String
            Dim convertToBytes1 As Byte()
            ' The loop always reads exactly eight entries. Remarks1List must therefore have at
            ' least eight elements, and none of them may be Nothing, or the exception goes to the
            ' Catch below.
            For i As Integer = 0 To 7
                convertToBytes1 = System.Text.Encoding.Unicode.GetBytes(Remarks1List(i))
                Base64Remarks1List(i) = System.Convert.ToBase64String(convertToBytes1)
            Next

            sw.WriteLine("Base64Remarks1List=" & String.Join(",", Base64Remarks1List))
            ReDim Preserve Remarks1ExtList(Remarks1ExtList.Length - 1)
            Dim Base64Remarks1ExtList(9) As String
            Dim convertToBytes1Ext As Byte()
            ' The extended list is read as exactly ten entries, under the same precondition on
            ' length and Nothing as the eight-entry list above.
            For i As Integer = 0 To 9
                convertToBytes1Ext = System.Text.Encoding.Unicode.GetBytes(Remarks1ExtList(i))
                Base64Remarks1ExtList(i) = System.Convert.ToBase64String(convertToBytes1Ext)
            Next

            sw.WriteLine("Base64Remarks1ExtList=" & String.Join(",", Base64Remarks1ExtList))
            sw.WriteLine("Remarks1Default=" & ComboBox1.Text)

            ReDim Preserve Remarks2List(Remarks2List.Length - 1)
            ' The Remarks1 buffers are reused for Remarks2. This is only possible because their
            ' Remarks1 lines were already written above, so the order of these writes must stay as
            ' it is.
            For i As Integer = 0 To 7
                convertToBytes1 = System.Text.Encoding.Unicode.GetBytes(Remarks2List(i))
                Base64Remarks1List(i) = System.Convert.ToBase64String(convertToBytes1)
            Next

            sw.WriteLine("Base64Remarks2List=" & String.Join(",", Base64Remarks1List))

            ReDim Preserve Remarks2ExtList(Remarks2ExtList.Length - 1)
            For i As Integer = 0 To 9
                convertToBytes1Ext = System.Text.Encoding.Unicode.GetBytes(Remarks2ExtList(i))
                Base64Remarks1ExtList(i) = System.Convert.ToBase64String(convertToBytes1Ext)
            Next

            sw.WriteLine("Base64Remarks2ExtList=" & String.Join(",", Base64Remarks1ExtList))
            sw.WriteLine("Remarks2Default=" & ComboBox2.Text)
            ' The rig and antenna lists are written as they stand, without being sized to any
            ' other list.
            sw.WriteLine("RigAndAntList=" & String.Join(",", RigAndAntList))
            sw.WriteLine("RigNoList=" & String.Join(",", RigNoList))
            sw.WriteLine("AntNoList=" & String.Join(",", AntNoList))

            sw.WriteLine("[ClockAdjDialog]")
            ' The clock-adjustment values are concatenated directly, so each is written in its
            ' default string form.
            sw.WriteLine("ClockAdjEnable=" & ClockAdjEnable)
            sw.WriteLine("ClockAdjReset=" & ClockAdjReset)
            sw.WriteLine("ClockAdjThMin=" & ClockAdjThMin)
            sw.WriteLine("ClockAdjThMax=" & ClockAdjThMax)
            sw.WriteLine("ClockAdjUseMin=" & ClockAdjUseMin)
            sw.WriteLine("ClockAdjUseMax=" & ClockAdjUseMax)
            sw.WriteLine("ClockAdjSampleMin=" & ClockAdjSampleMin)
            sw.WriteLine("ClockAdjSampleMax=" & ClockAdjSampleMax)
            sw.WriteLine("ClockAdjDToffset=" & ClockAdjDToffset)
            sw.WriteLine("ClockAdjCreateLog=" & ClockAdjCreateLog)
            ' In the tray the clock window is hidden; f3VisibleFlag keeps how it was before.
            sw.WriteLine("ClockAdjVisible=" & If(NotifyIcon1.Visible, f3VisibleFlag, SetupForm.Visible).ToString)

            ' Closing flushes the buffered lines to disk. Until this call, part of the output may
            ' not have reached the file.
            sw.Close()
        Catch ex As Exception
            ' Any write error in the Try is reported to the user and not rethrown, so the caller
            ' always continues. The message shows the exception source, stack trace and text, and
            ' the title shows the Err number.
            System.Media.SystemSounds.Exclamation.Play()
            MsgBox(IniFile & "が書き込めません。" & vbCrLf & vbCrLf & _
                   "エラーの詳細は以下の通りです。" & vbCrLf & _
                   "処理： WtIniFile" & vbCrLf & _
                   "発生： " & ex.Source & vbCrLf & _
                   "トレース： " & ex.StackTrace & vbCrLf & _
                   "説明： " & ex.Message, MsgBoxStyle.Critical, "例外 No." & Err().Number.ToString)
            ' Closes the writer on the failure path too, releasing the file handle for later reads
            ' or another save.
            sw.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Cuts a frequency string to three digits after its decimal point by copying characters up to
    ''' and including the first ".", then the next three. For example, "14.07400" becomes "14.074"
    ''' and "7.0741" becomes "7.074".
    ''' </summary>
    Public Function zeroSupFreq(inFreq As String) As String
        Dim x As String = ""
        Dim outFreq As String = ""
        Dim vl As Integer = 0
        ' The input must contain a "." followed by at least three characters. Without them,
        ' Substring runs past the end and throws ArgumentOutOfRangeException, which is not caught
        ' here.
        Do Until x = "."
            x = inFreq.Substring(vl, 1)
            outFreq = outFreq & x
            vl += 1
        Loop
        For i As Integer = 0 To 2
            x = inFreq.Substring(vl + i, 1)
            outFreq = outFreq & x
        Next
        Return outFreq
    End Function

    ''' <summary>
    ''' Hides the form in the notification area. Opacity 0 together with Hide keeps the form from
    ''' showing while the icon is active.
    ''' </summary>
    Private Sub タスクトレイに入れるToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles タスクトレイに入れるToolStripMenuItem.Click
        Me.Hide()
        Opacity = 0
        NotifyIcon1.Visible = True
        ' SetupForm's visibility must be captured before it is set to False; otherwise the flag
        ' would always hold False and the dialog would never come back. WtIniFile reads this flag
        ' while the icon is shown.
        f3VisibleFlag = SetupForm.Visible
        SetupForm.Visible = False
    End Sub
    ''' <summary>
    ''' Reverses the hide-to-tray steps and puts SetupForm back to the visibility saved when the
    ''' form was hidden.
    ''' </summary>
    Private Sub タスクトレイから出すToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles タスクトレイから出すToolStripMenuItem.Click
        ' Opacity is a fraction with 1 as fully opaque, so this value shows the form fully opaque.
        Opacity = 100
        ' The form is shown again only if it is enabled, so a disabled form stays hidden even
        ' though the tray icon goes away.
        Me.Visible = Me.Enabled
        NotifyIcon1.Visible = False
        SetupForm.Visible = f3VisibleFlag
    End Sub

    ''' <summary>
    ''' Checks for the guide file first, so that a missing file gives a message instead of an
    ''' exception from Process.Start; an existing path is handed to the shell to open.
    ''' </summary>
    Private Sub QuickGuideを表示ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuickGuideを表示ToolStripMenuItem.Click
        If IO.File.Exists(FulLPath_QuickGuide) Then
            System.Diagnostics.Process.Start(FulLPath_QuickGuide)
        Else
            MsgBox(IniFileName & "_Quick_Guide.pdf が見つかりませんでした")
        End If
    End Sub

    ''' <summary>
    ''' Deletes the settings file and reinitializes the application. The timer is stopped first so
    ''' its periodic work does not run against half-reset state.
    ''' </summary>
    Private Sub 設定を初期化するToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 設定を初期化するToolStripMenuItem.Click
        Timer1.Stop()
        ' AllDialogs shows the shell's confirmation. With DoNothing, cancelling does not throw, so
        ' the message and reinitialization below still run.
        My.Computer.FileSystem.DeleteFile(filePathInidata, Microsoft.VisualBasic.FileIO.UIOption.AllDialogs, Microsoft.VisualBasic.FileIO.RecycleOption.DeletePermanently, Microsoft.VisualBasic.FileIO.UICancelOption.DoNothing)
        MsgBox("設定ファイルが削除されました。" & vbCrLf & vbCrLf & _
                "引き続き初期化処理が行われます。")
        startAsInitial()
        ' The interval is read after startAsInitial, so the restarted timer uses the
        ' LogSearchInterval in effect once reinitialization is done.
        Timer1.Interval = LogSearchInterval
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Resets the main form and every stored dialog rectangle to its Init default. These fields are
    ''' only saved to the settings file on the next WtIniFile call.
    ''' </summary>
    Private Sub 位置のみ初期化するToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 位置のみ初期化するToolStripMenuItem.Click
        Timer1.Stop()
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
        ' The JT position is then taken relative to the screen that holds the form. For a form at
        ' Left 2000 on a screen whose bounds start at X 1920, JTposLeft becomes 80. The screen
        ' size goes into DispWidth and DispHeight.
        Dim prtscn As Screen = Screen.FromControl(Me)
        JTposLeft = Me.Left - prtscn.Bounds.X
        JTposTop = Me.Top - prtscn.Bounds.Y
        DispWidth = prtscn.Bounds.Width
        DispHeight = prtscn.Bounds.Height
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
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Copies the settings file on disk, not the in-memory state, so the copy holds what the last
    ''' WtIniFile call wrote.
    ''' </summary>
    Private Sub 設定ファイルに保存するToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 設定ファイルに保存するToolStripMenuItem.Click
        Timer1.Stop()
        Dim currentFileName As String = filePathInidata
        ' The name gets a "_yyyyMMdd_HHmmss" timestamp, so saves in different seconds never
        ' overwrite one another.
        Dim newFileName As String = IniFileName & DateTime.Now.ToString("_yyyyMMdd_HHmmss") & IniFileExt
        Dim newfilePathInidata As String = fOlderPathInidata & "\" & newFileName
        MsgBox("設定を以下のフォルダの" & vbCrLf _
                & fOlderPathInidata & vbCrLf & vbCrLf _
                & "以下のファイルに保存します。" & vbCrLf & newFileName)
        ' With AllDialogs and DoNothing, the shell shows progress and any prompts, and cancelling
        ' does not throw.
        My.Computer.FileSystem.CopyFile(currentFileName, newfilePathInidata, Microsoft.VisualBasic.FileIO.UIOption.AllDialogs, Microsoft.VisualBasic.FileIO.UICancelOption.DoNothing)
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Lets the user pick a settings file, copies it over the current one and reinitializes from
    ''' it. Any exception gives a single generic message.
    ''' </summary>
    Private Sub 設定ファイルから復元するToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 設定ファイルから復元するToolStripMenuItem1.Click
        Timer1.Stop()
        Try
            Dim ofd As New OpenFileDialog()
            ' The dialog proposes a default file name in the settings folder, and CheckFileExists
            ' keeps a non-existent file from being returned.
            ofd.FileName = "JT_Linker.ini"
            ofd.InitialDirectory = fOlderPathInidata
            ofd.Filter = "設定ファイル(*.ini)|*.ini"
            ofd.FilterIndex = 1
            ofd.Title = "復元する設定ファイルを選択してください"
            ofd.RestoreDirectory = True
            ofd.CheckFileExists = True
            ofd.CheckPathExists = True
            If ofd.ShowDialog() = DialogResult.OK Then
                MsgBox("以下のファイルから設定を復元します。" & vbCrLf & ofd.FileName)
                ' The copy overwrites the live settings file, so startAsInitial then loads the
                ' chosen settings. Cancelling the dialog changes nothing.
                My.Computer.FileSystem.CopyFile(ofd.FileName, filePathInidata, True)
                startAsInitial()
            End If
        Catch ex As Exception
            MsgBox("復元する設定ファイルが正しく設定されていません。")
        End Try
        ' These lines run after both success and failure, so the timer is always restarted, with
        ' the interval loaded by any restore.
        Timer1.Interval = LogSearchInterval
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Close lets the form's normal closing sequence run, including any FormClosing handling.
    ''' </summary>
    Private Sub 終了ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 終了ToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Holds seven marker strings, set together by one call.
    ''' </summary>
    Private Structure QslLetters
        Public eqslMember As String
        Public eqslAgMember As String
        Public eqslUpload As String
        Public lotwActiveUser As String
        Public lotwUpload As String
        Public clublogActiveUser As String
        Public clublogUpload As String
        ''' <summary>
        ''' The arguments are assigned by position in field order, so callers must pass them in
        ''' exactly this order.
        ''' </summary>
        Sub setQslLetters(setVal1 As String, setVal2 As String, setVal3 As String,
                          setVal4 As String, setVal5 As String, setVal6 As String, setVal7 As String)
            eqslMember = setVal1
            eqslAgMember = setVal2
            eqslUpload = setVal3
            lotwActiveUser = setVal4
            lotwUpload = setVal5
            clublogActiveUser = setVal6
            clublogUpload = setVal7
        End Sub
    End Structure

    ''' <summary>
    ''' Holds four more marker strings, set by position in the same way as QslLetters.
    ''' </summary>
    Private Structure AddQslLetters
        Public weblogActiveUser As String
        Public weblogUpload As String
        Public hrdlogActiveUser As String
        Public hrdlogUpload As String
        Sub setAddQslLetters(setVal1 As String, setVal2 As String, setVal3 As String, setVal4 As String)
            weblogActiveUser = setVal1
            weblogUpload = setVal2
            hrdlogActiveUser = setVal3
            hrdlogUpload = setVal4
        End Sub
    End Structure

    Partial Private Structure Adif
        ''' <summary>
        ''' Holds a single string field of this partial structure.
        ''' </summary>
        Public adif_address As String
    End Structure

End Class
