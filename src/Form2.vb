' A settings dialog whose OK handler validates the inputs and copies every setting into the owning
' Form1. It then checks which decoder log files exist, writes a status caption on the owner, and
' rebuilds the owner's two remark drop-downs and their backing lists. The three folder-browse
' buttons only fill path text boxes; the OK handler later joins those folders to fixed file names.
' Button4 opens Form5 and then rebuilds this form's call/grid/location combo from the owner's
' lists, in the same " _ " format that the OK handler splits. Cancel closes the dialog without
' writing anything to the owner.
Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label86 As Label
    ''' <summary>
    ''' RichTextBox57 to RichTextBox62 are copied, in order, into the owner's RigNoList(0) to
    ''' RigNoList(5) when OK is pressed.
    ''' </summary>
    Friend WithEvents RichTextBox57 As RichTextBox
    Friend WithEvents RichTextBox58 As RichTextBox
    Friend WithEvents RichTextBox59 As RichTextBox
    Friend WithEvents RichTextBox60 As RichTextBox
    Friend WithEvents RichTextBox61 As RichTextBox
    Friend WithEvents RichTextBox62 As RichTextBox
    Friend WithEvents Label94 As Label
    Friend WithEvents Label93 As Label
    Friend WithEvents Label95 As Label
    Friend WithEvents Label96 As Label
    ''' <summary>
    ''' Its text becomes the owner's Decoder10 value on OK.
    ''' </summary>
    Friend WithEvents TextBox42 As TextBox
    ''' <summary>
    ''' Enables Decoder10 on OK, and the Udp entry of the status caption shows "O" or "X" from this
    ''' check alone.
    ''' </summary>
    Friend WithEvents CheckBox40 As CheckBox
    ''' <summary>
    ''' Its value is stored as text in the owner's UdpPort on OK.
    ''' </summary>
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents GroupBox23 As GroupBox
    ''' <summary>
    ''' CheckBox41 to CheckBox43 choose the owner's DownloadMembershipFiles value; the first checked
    ''' box in the order 41, 42, 43 wins.
    ''' </summary>
    Friend WithEvents CheckBox41 As CheckBox
    Friend WithEvents CheckBox42 As CheckBox
    Friend WithEvents CheckBox43 As CheckBox
    ''' <summary>
    ''' Its state is copied directly into DMFconfirmationMessage.
    ''' </summary>
    Friend WithEvents CheckBox44 As CheckBox
    ''' <summary>
    ''' Its state is copied into set2ndLetterNif8J8N.
    ''' </summary>
    Friend WithEvents CheckBox45 As CheckBox

    'OKボタン
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' The Owner must be a Form1. Every later write in this handler goes through _mainForm, and
        ' Button4_Click reads the owner's lists through the same field.
        _mainForm = CType(Owner, Form1)

        ' Nothing is applied unless the counter and its figures are whole numbers and every letter
        ' box holds its letter.
        If Not Integer.TryParse(ComboBox1.Text, New Integer) Or Not Integer.TryParse(TextBox2.Text, New Integer) Or
            {TextBox34, TextBox29, TextBox25, TextBox32, TextBox22, TextBox27, TextBox23, TextBox30, TextBox28, TextBox24,
             TextBox31, TextBox20, TextBox21, TextBox33, TextBox37, TextBox36, TextBox35}.Any(Function(t) t.Text = "") Then
            MsgBox("カウンターと桁数には数字を、各レターの欄には1文字を入れて下さい。" & vbCrLf & "正しく設定し直して下さい。")
            Exit Sub
        End If

        ' Holds the three parts of the selected "call _ grid _ location" entry.
        Dim MyCallGL() As String
        ' The index is read before the split and is used to pick entries from the owner's per-call
        ' password and code lists. When the items come from Button4_Click, item i was built from
        ' entry i of MyCallList, MyGlList and lotwLocationList, so the same index selects the
        ' matching credentials.
        Dim selectedindex As Integer = ComboBox2.SelectedIndex
        Try
            ' The combo text must read "call _ grid _ location", split on " _ ". For example,
            ' "CALL _ GRID _ LOC" gives three parts. With fewer parts, the check below throws and
            ' the Catch shows the message.
            MyCallGL = Split(ComboBox2.Text, " _ ")
            ' Fewer than three parts, or text that matches no item, fails here, before any field
            ' is assigned.
            If MyCallGL.Length < 3 Or selectedindex < 0 Then Throw New IndexOutOfRangeException()
            ' Any exception inside this Try, including an index past the end of one of the owner's
            ' lists, goes to the Catch. Fields assigned before the failing line keep their new
            ' values.
            _mainForm.MyCall = MyCallGL(0)
            _mainForm.MyGL = MyCallGL(1)
            _mainForm.eqslPswd = _mainForm.eqslPswdList(selectedindex)
            _mainForm.clublogEmail = _mainForm.clublogEmailList(selectedindex)
            _mainForm.clublogPswd = _mainForm.clublogPswdList(selectedindex)
            _mainForm.hrdlogCode = _mainForm.hrdlogCodeList(selectedindex)
            _mainForm.lotwLocation = MyCallGL(2)
            ' The table name joins the three parts with underscores. For example, the parts
            ' "CALL", "GRID" and "LOC" give "CALL_GRID_LOC".
            _mainForm.TABLE_NAME = _mainForm.MyCall + "_" + _mainForm.MyGL + "_" + _mainForm.lotwLocation
        Catch ex As Exception
            MsgBox("コールサインとグリッドロケータの設定が正しくありません。" & vbCrLf & "正しく設定し直して下さい。")
            Exit Sub
        End Try

        ' Stored as the text "True" or "False", not as a Boolean.
        _mainForm.AutoTasktrayIn = CheckBox8.Checked.ToString

        _mainForm.checkEntitySearch = CheckBox15.Checked

        _mainForm.checkUseHamlogDC12 = CheckBox29.Checked
        ' While the DC12 option is on, the owner's CheckBox10 to CheckBox13 are disabled, and they
        ' are enabled again when it is off.
        If _mainForm.checkUseHamlogDC12 = True Then
            _mainForm.CheckBox10.Enabled = False
            _mainForm.CheckBox11.Enabled = False
            _mainForm.CheckBox12.Enabled = False
            _mainForm.CheckBox13.Enabled = False
        Else
            _mainForm.CheckBox10.Enabled = True
            _mainForm.CheckBox11.Enabled = True
            _mainForm.CheckBox12.Enabled = True
            _mainForm.CheckBox13.Enabled = True
        End If

        ' The interval texts are copied as entered; they are not checked as numbers before this
        ' assignment.
        _mainForm.LogSearchInterval = TextBox8.Text
        _mainForm.KeyStrokeInterval = TextBox9.Text

        _mainForm.QthSearchInterval = TextBox10.Text

        _mainForm.useAzDistance = CheckBox4.Checked
        _mainForm.checkAzDQTH = CheckBox5.Checked
        _mainForm.checkAzDRemarks1 = CheckBox6.Checked
        _mainForm.checkAzDRemarks2 = CheckBox7.Checked

        _mainForm.useCounter = CheckBox1.Checked
        _mainForm.checkRemarks1 = CheckBox2.Checked
        _mainForm.checkRemarks2 = CheckBox3.Checked
        _mainForm.preFix = TextBox1.Text
        ' ComboBox1 and TextBox2 hold integer text, checked at the start.
        _mainForm.figures = CInt(ComboBox1.Text)
        _mainForm.counter = Convert.ToInt32(TextBox2.Text)

        _mainForm.useDecoderRecord = CheckBox9.Checked
        _mainForm.checkDRRemarks1 = CheckBox10.Checked
        _mainForm.checkDRRemarks2 = CheckBox11.Checked

        _mainForm.checkkHz = CheckBox13.Checked

        _mainForm.Decoder1Enable = CheckBox31.Checked
        _mainForm.Decoder2Enable = CheckBox32.Checked
        _mainForm.Decoder3Enable = CheckBox33.Checked
        _mainForm.Decoder4Enable = CheckBox34.Checked
        _mainForm.Decoder5Enable = CheckBox35.Checked
        _mainForm.Decoder6Enable = CheckBox36.Checked
        _mainForm.Decoder7Enable = CheckBox37.Checked
        _mainForm.Decoder8Enable = CheckBox38.Checked
        _mainForm.Decoder9Enable = CheckBox39.Checked
        _mainForm.Decoder10Enable = CheckBox40.Checked
        _mainForm.Decoder1 = TextBox11.Text
        _mainForm.Decoder2 = TextBox12.Text
        ' The pairing is crosswise: TextBox14 feeds Decoder4old3 and TextBox16 feeds Decoder3old4.
        ' Keep this mapping if the controls are moved.
        _mainForm.Decoder4old3 = TextBox14.Text
        _mainForm.Decoder3old4 = TextBox16.Text
        _mainForm.Decoder5 = TextBox3.Text
        _mainForm.Decoder6 = TextBox7.Text
        _mainForm.Decoder7 = TextBox19.Text
        _mainForm.Decoder8 = TextBox39.Text
        _mainForm.Decoder9 = TextBox40.Text
        _mainForm.Decoder10 = TextBox42.Text

        _mainForm.checkSubM = CheckBox16.Checked
        _mainForm.checkFcnv = CheckBox12.Checked
        _mainForm.checkEnd = CheckBox14.Checked
        _mainForm.checkUseS = CheckBox21.Checked

        ' Each path is the chosen folder plus a fixed file name, so "C:\Logs" gives
        ' "C:\Logs\jt65hf_log.adi". WSJT-X and JTDX use the same file names in separate folders,
        ' and so do the two MSHV paths.
        _mainForm.filePathJT65HFLog = TextBox5.Text & "\jt65hf_log.adi"
        _mainForm.filePathJT65HFLogCsv = TextBox5.Text & "\jt65hf-log.csv"
        _mainForm.filePathWSJTLog = TextBox6.Text & "\WSJT.LOG"
        _mainForm.filePathWSJTAll = TextBox6.Text & "\ALL.TXT"
        _mainForm.filePathWSJTXLogAdi = TextBox13.Text & "\wsjtx_log.adi"
        _mainForm.filePathWSJTXAll = TextBox13.Text & "\ALL.TXT"
        _mainForm.filePathHqxLog = TextBox15.Text & "\JT65-Log.sqlite"
        _mainForm.filePathJTDXLogAdi = TextBox4.Text & "\wsjtx_log.adi"
        _mainForm.filePathJTDXAll = TextBox4.Text & "\ALL.TXT"
        _mainForm.filePathMSHVLogEdim = TextBox17.Text & "\mshvlog.edim"
        _mainForm.filePathMSHV2LogEdim = TextBox18.Text & "\mshvlog.edim"
        _mainForm.filePathJTAlertLogAdi = TextBox38.Text & "\log.adi"
        _mainForm.filePathJS8CallLogAdi = TextBox41.Text & "\js8call_log.adi"
        _mainForm.UdpPort = NumericUpDown1.Value.ToString

        ' The status is "O" only when both files of the pair exist, and "X" otherwise. The And
        ' operator evaluates both existence checks every time.
        If (IO.File.Exists(_mainForm.filePathJT65HFLog) And IO.File.Exists(_mainForm.filePathJT65HFLogCsv)) = True Then
            _mainForm.LinkJT65HF = "O"
        Else
            _mainForm.LinkJT65HF = "X"
        End If
        If (IO.File.Exists(_mainForm.filePathWSJTLog) And IO.File.Exists(_mainForm.filePathWSJTAll)) = True Then
            _mainForm.LinkWSJT = "O"
        Else
            _mainForm.LinkWSJT = "X"
        End If
        If (IO.File.Exists(_mainForm.filePathWSJTXLogAdi) And IO.File.Exists(_mainForm.filePathWSJTXAll)) = True Then
            _mainForm.LinkWSJTX = "O"
        Else
            _mainForm.LinkWSJTX = "X"
        End If
        If IO.File.Exists(_mainForm.filePathHqxLog) = True Then
            _mainForm.LinkHQX = "O"
        Else
            _mainForm.LinkHQX = "X"
        End If
        If (IO.File.Exists(_mainForm.filePathJTDXLogAdi) And IO.File.Exists(_mainForm.filePathJTDXAll)) = True Then
            _mainForm.LinkJTDX = "O"
        Else
            _mainForm.LinkJTDX = "X"
        End If
        If IO.File.Exists(_mainForm.filePathMSHVLogEdim) = True Then
            ' MSHV reports "1" and MSHV2 reports "2" instead of "O", so when both files exist the
            ' caption reads "MSHV: 1 2".
            _mainForm.LinkMSHV = "1"
        Else
            _mainForm.LinkMSHV = "X"
        End If
        If IO.File.Exists(_mainForm.filePathMSHV2LogEdim) = True Then
            _mainForm.LinkMSHV2 = "2"
        Else
            _mainForm.LinkMSHV2 = "X"
        End If
        If IO.File.Exists(_mainForm.filePathJTAlertLogAdi) = True Then
            _mainForm.LinkJTAlert = "O"
        Else
            _mainForm.LinkJTAlert = "X"
        End If
        If IO.File.Exists(_mainForm.filePathJS8CallLogAdi) = True Then
            _mainForm.LinkJS8Call = "O"
        Else
            _mainForm.LinkJS8Call = "X"
        End If
        ' The Udp status depends only on the Decoder10 check box, not on any file.
        If _mainForm.Decoder10Enable = True Then
            _mainForm.LinkUdp = "O"
        Else
            _mainForm.LinkUdp = "X"
        End If
        ' Uses the statuses computed above. For example, with only the WSJT-X pair present and
        ' Decoder10 on, the bracket reads "(HF: X , JT: X , HQX: X , JT-X: O , DX: X , MSHV: X X ,
        ' Al: X , JS: X , Udp: O)".
        _mainForm.GroupBox1.Text = _mainForm.GBtytle & " (HF: " & _mainForm.LinkJT65HF & " , JT: " & _mainForm.LinkWSJT & " , HQX: " & _mainForm.LinkHQX & " , JT-X: " & _mainForm.LinkWSJTX & " , DX: " & _mainForm.LinkJTDX & " , MSHV: " & _mainForm.LinkMSHV & " " & _mainForm.LinkMSHV2 & " , Al: " & _mainForm.LinkJTAlert & " , JS: " & _mainForm.LinkJS8Call & " , Udp: " & _mainForm.LinkUdp & ")"
        ' Repaints the owner so the new caption shows at once.
        _mainForm.Refresh()
        ' Clearing first stops the 18 items from being added again on each OK. Items 0 to 7 come
        ' from RichTextBox1 to RichTextBox8 and items 8 to 17 from RichTextBox17 to RichTextBox26,
        ' the same order as Remarks1List(0..7) followed by Remarks1ExtList(0..9).
        _mainForm.ComboBox1.Items.Clear()
        With _mainForm.ComboBox1
            ' DropDownList limits the owner's combo to these items, so no free text can be typed.
            .DropDownStyle = ComboBoxStyle.DropDownList
            .Items.Add(RichTextBox1.Text)
            .Items.Add(RichTextBox2.Text)
            .Items.Add(RichTextBox3.Text)
            .Items.Add(RichTextBox4.Text)
            .Items.Add(RichTextBox5.Text)
            .Items.Add(RichTextBox6.Text)
            .Items.Add(RichTextBox7.Text)
            .Items.Add(RichTextBox8.Text)
            .Items.Add(RichTextBox17.Text)
            .Items.Add(RichTextBox18.Text)
            .Items.Add(RichTextBox19.Text)
            .Items.Add(RichTextBox20.Text)
            .Items.Add(RichTextBox21.Text)
            .Items.Add(RichTextBox22.Text)
            .Items.Add(RichTextBox23.Text)
            .Items.Add(RichTextBox24.Text)
            .Items.Add(RichTextBox25.Text)
            .Items.Add(RichTextBox26.Text)
        End With
        ' Setting Text on a DropDownList selects the first item with that text, which here is item
        ' 0 or an earlier duplicate of it.
        _mainForm.ComboBox1.Text = RichTextBox1.Text
        ' The owner's Remarks1List needs at least 8 slots and Remarks1ExtList at least 10 for
        ' these index writes.
        _mainForm.Remarks1List(0) = RichTextBox1.Text
        _mainForm.Remarks1List(1) = RichTextBox2.Text
        _mainForm.Remarks1List(2) = RichTextBox3.Text
        _mainForm.Remarks1List(3) = RichTextBox4.Text
        _mainForm.Remarks1List(4) = RichTextBox5.Text
        _mainForm.Remarks1List(5) = RichTextBox6.Text
        _mainForm.Remarks1List(6) = RichTextBox7.Text
        _mainForm.Remarks1List(7) = RichTextBox8.Text
        _mainForm.Remarks1ExtList(0) = RichTextBox17.Text
        _mainForm.Remarks1ExtList(1) = RichTextBox18.Text
        _mainForm.Remarks1ExtList(2) = RichTextBox19.Text
        _mainForm.Remarks1ExtList(3) = RichTextBox20.Text
        _mainForm.Remarks1ExtList(4) = RichTextBox21.Text
        _mainForm.Remarks1ExtList(5) = RichTextBox22.Text
        _mainForm.Remarks1ExtList(6) = RichTextBox23.Text
        _mainForm.Remarks1ExtList(7) = RichTextBox24.Text
        _mainForm.Remarks1ExtList(8) = RichTextBox25.Text
        _mainForm.Remarks1ExtList(9) = RichTextBox26.Text

        ' Rebuilt the same way as ComboBox1: RichTextBox9 to RichTextBox16 fill
        ' Remarks2List(0..7), and RichTextBox27 to RichTextBox36 fill Remarks2ExtList(0..9).
        _mainForm.ComboBox2.Items.Clear()
        With _mainForm.ComboBox2
            .DropDownStyle = ComboBoxStyle.DropDownList
            .Items.Add(RichTextBox9.Text)
            .Items.Add(RichTextBox10.Text)
            .Items.Add(RichTextBox11.Text)
            .Items.Add(RichTextBox12.Text)
            .Items.Add(RichTextBox13.Text)
            .Items.Add(RichTextBox14.Text)
            .Items.Add(RichTextBox15.Text)
            .Items.Add(RichTextBox16.Text)
            .Items.Add(RichTextBox27.Text)
            .Items.Add(RichTextBox28.Text)
            .Items.Add(RichTextBox29.Text)
            .Items.Add(RichTextBox30.Text)
            .Items.Add(RichTextBox31.Text)
            .Items.Add(RichTextBox32.Text)
            .Items.Add(RichTextBox33.Text)
            .Items.Add(RichTextBox34.Text)
            .Items.Add(RichTextBox35.Text)
            .Items.Add(RichTextBox36.Text)
        End With
        _mainForm.ComboBox2.Text = RichTextBox9.Text
        _mainForm.Remarks2List(0) = RichTextBox9.Text
        _mainForm.Remarks2List(1) = RichTextBox10.Text
        _mainForm.Remarks2List(2) = RichTextBox11.Text
        _mainForm.Remarks2List(3) = RichTextBox12.Text
        _mainForm.Remarks2List(4) = RichTextBox13.Text
        _mainForm.Remarks2List(5) = RichTextBox14.Text
        _mainForm.Remarks2List(6) = RichTextBox15.Text
        _mainForm.Remarks2List(7) = RichTextBox16.Text
        _mainForm.Remarks2ExtList(0) = RichTextBox27.Text
        _mainForm.Remarks2ExtList(1) = RichTextBox28.Text
        _mainForm.Remarks2ExtList(2) = RichTextBox29.Text
        _mainForm.Remarks2ExtList(3) = RichTextBox30.Text
        _mainForm.Remarks2ExtList(4) = RichTextBox31.Text
        _mainForm.Remarks2ExtList(5) = RichTextBox32.Text
        _mainForm.Remarks2ExtList(6) = RichTextBox33.Text
        _mainForm.Remarks2ExtList(7) = RichTextBox34.Text
        _mainForm.Remarks2ExtList(8) = RichTextBox35.Text
        _mainForm.Remarks2ExtList(9) = RichTextBox36.Text

        ' RichTextBox37 to RichTextBox56 fill 20 slots of RigAndAntList. RigNoList and AntNoList
        ' below take six entries each.
        _mainForm.RigAndAntList(0) = RichTextBox37.Text
        _mainForm.RigAndAntList(1) = RichTextBox38.Text
        _mainForm.RigAndAntList(2) = RichTextBox39.Text
        _mainForm.RigAndAntList(3) = RichTextBox40.Text
        _mainForm.RigAndAntList(4) = RichTextBox41.Text
        _mainForm.RigAndAntList(5) = RichTextBox42.Text
        _mainForm.RigAndAntList(6) = RichTextBox43.Text
        _mainForm.RigAndAntList(7) = RichTextBox44.Text
        _mainForm.RigAndAntList(8) = RichTextBox45.Text
        _mainForm.RigAndAntList(9) = RichTextBox46.Text
        _mainForm.RigAndAntList(10) = RichTextBox47.Text
        _mainForm.RigAndAntList(11) = RichTextBox48.Text
        _mainForm.RigAndAntList(12) = RichTextBox49.Text
        _mainForm.RigAndAntList(13) = RichTextBox50.Text
        _mainForm.RigAndAntList(14) = RichTextBox51.Text
        _mainForm.RigAndAntList(15) = RichTextBox52.Text
        _mainForm.RigAndAntList(16) = RichTextBox53.Text
        _mainForm.RigAndAntList(17) = RichTextBox54.Text
        _mainForm.RigAndAntList(18) = RichTextBox55.Text
        _mainForm.RigAndAntList(19) = RichTextBox56.Text
        _mainForm.RigNoList(0) = RichTextBox57.Text
        _mainForm.RigNoList(1) = RichTextBox58.Text
        _mainForm.RigNoList(2) = RichTextBox59.Text
        _mainForm.RigNoList(3) = RichTextBox60.Text
        _mainForm.RigNoList(4) = RichTextBox61.Text
        _mainForm.RigNoList(5) = RichTextBox62.Text
        _mainForm.AntNoList(0) = RichTextBox63.Text
        _mainForm.AntNoList(1) = RichTextBox64.Text
        _mainForm.AntNoList(2) = RichTextBox65.Text
        _mainForm.AntNoList(3) = RichTextBox66.Text
        _mainForm.AntNoList(4) = RichTextBox67.Text
        _mainForm.AntNoList(5) = RichTextBox68.Text

        _mainForm.allowInternetAccess = CheckBox24.Checked
        _mainForm.WeblogResponseDisplayTime = ComboBox3.Text
        ' When the combo is empty, defaultQslLetters and the owner's TextBox10 keep their old
        ' values. Otherwise the first three characters go to both.
        If ComboBox6.Text <> "" Then
            _mainForm.defaultQslLetters = ComboBox6.Text.Substring(0, 3)
            _mainForm.TextBox10.Text = _mainForm.defaultQslLetters
        End If
        _mainForm.tqslFolderPath = TextBox26.Text
        ' Runs after tqslFolderPath has been updated, so it sees the new folder.
        checkTqsl()
        _mainForm.set2ndLetterNif8J8N = CheckBox45.Checked
        ' From here on, each letter box holds at least one character, checked at the start. Only
        ' the first character is kept, so "abc" stores "a".
        _mainForm.noRecordIfThisSets = TextBox34.Text.Substring(0, 1)

        _mainForm.WeblogMembershipLetter = TextBox29.Text.Substring(0, 1)
        _mainForm.WeblogUploadLetter = TextBox25.Text.Substring(0, 1)
        _mainForm.WeblogUploadNomemberLetter = TextBox32.Text.Substring(0, 1)

        _mainForm.eqslCheckVerifyMembership = CheckBox17.Checked
        _mainForm.eqslVerifyLetter = TextBox22.Text.Substring(0, 1)

        _mainForm.eqslCheckVerifyAgMembership = CheckBox20.Checked
        _mainForm.eqslVerifyAgLetter = TextBox27.Text.Substring(0, 1)

        ' Each "last uploaded" value is stored as the combo's text, with no parsing.
        _mainForm.eqslLastUploaded = ComboBox4.Text
        _mainForm.eqslCheckUploadAsRequested = CheckBox18.Checked
        _mainForm.eqslUploadLetter = TextBox23.Text.Substring(0, 1)
        _mainForm.eqslUploadNomemberLetter = TextBox30.Text.Substring(0, 1)


        _mainForm.lotwCheckVerifyMembership = CheckBox22.Checked
        _mainForm.lotwVerifyLetter = TextBox28.Text.Substring(0, 1)
        _mainForm.lotwLastUploaded = ComboBox5.Text
        _mainForm.lotwCheckSameAsEqslLastUploaded = CheckBox23.Checked
        _mainForm.lotwCheckUploadAsRequested = CheckBox19.Checked
        _mainForm.lotwUploadLetter = TextBox24.Text.Substring(0, 1)
        _mainForm.lotwUploadNomemberLetter = TextBox31.Text.Substring(0, 1)

        _mainForm.clublogCheckLogSearch = CheckBox25.Checked
        _mainForm.clublogLogSearchLetter = TextBox20.Text.Substring(0, 1)
        _mainForm.clublogLastUploaded = ComboBox7.Text
        _mainForm.clublogCheckSameAsEqslLastUploaded = CheckBox26.Checked
        _mainForm.clublogCheckUploadAsRequested = CheckBox27.Checked
        _mainForm.clublogUploadLetter = TextBox21.Text.Substring(0, 1)
        _mainForm.clublogUploadNomemberLetter = TextBox33.Text.Substring(0, 1)

        _mainForm.hrdlogCheckLogSearch = CheckBox30.Checked
        _mainForm.hrdlogLogSearchLetter = TextBox37.Text.Substring(0, 1)
        _mainForm.hrdlogLastUploaded = ComboBox8.Text
        _mainForm.hrdlogCheckUploadAsRequested = CheckBox28.Checked
        _mainForm.hrdlogUploadLetter = TextBox36.Text.Substring(0, 1)
        _mainForm.hrdlogUploadNomemberLetter = TextBox35.Text.Substring(0, 1)

        ' The first checked box wins. For example, with CheckBox42 and CheckBox43 both checked the
        ' result is 10. With none checked, or with CheckBox41 checked, the result is 0.
        If CheckBox41.Checked = True Then
            _mainForm.DownloadMembershipFiles = 0
        ElseIf CheckBox42.Checked = True Then
            _mainForm.DownloadMembershipFiles = 10
        ElseIf CheckBox43.Checked = True Then
            _mainForm.DownloadMembershipFiles = 30
        Else
            _mainForm.DownloadMembershipFiles = 0
        End If

        If CheckBox44.Checked = True Then
            _mainForm.DMFconfirmationMessage = True
        Else
            _mainForm.DMFconfirmationMessage = False
        End If

        ' The dialog closes only after every value has been copied. Both earlier Exit Sub paths
        ' leave it open so the user can correct the input.
        Close()
    End Sub

    ''' <summary>
    ''' Lets the user pick the JT65-HF log folder, starting from the current TextBox5 path. The
    ''' choice reaches the owner only when OK builds filePathJT65HFLog and filePathJT65HFLogCsv from
    ''' it.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim dialog As New FolderBrowserDialog()

        '上部に表示する説明テキストを指定する
        dialog.Description = "jt65hf_log.adiのフォルダを指定してください。" & vbCrLf & "標準は C:\Users\［ユーザー名］\AppData\Local\JT65-HF です。"

        'ルートフォルダを指定する
        'デフォルトでDesktop
        dialog.RootFolder = Environment.SpecialFolder.Desktop

        '最初に選択するフォルダを指定する
        'RootFolder以下にあるフォルダである必要がある
        dialog.SelectedPath = TextBox5.Text

        'ユーザーが新しいフォルダを作成できるようにする
        'デフォルトでTrue
        dialog.ShowNewFolderButton = True

        'ダイアログを表示する
        If dialog.ShowDialog(Me) = DialogResult.OK Then
            ' Only this form's text box changes here; pressing Cancel in the dialog leaves the old
            ' path in place.
            TextBox5.Text = dialog.SelectedPath
        End If

        'Disposeを呼び出す
        dialog.Dispose()

    End Sub

    ''' <summary>
    ''' Works like Button2_Click, but for the WSJT folder in TextBox6. OK later joins that folder to
    ''' WSJT.LOG and ALL.TXT.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Dim dialog As New FolderBrowserDialog()

        '上部に表示する説明テキストを指定する
        dialog.Description = "WSJT.LOGまたはALL.TXTのフォルダを指定してください。" & vbCrLf & "標準は C:\Program Files (x86)\WSJT です。"

        'ルートフォルダを指定する
        'デフォルトでDesktop
        dialog.RootFolder = Environment.SpecialFolder.Desktop

        '最初に選択するフォルダを指定する
        'RootFolder以下にあるフォルダである必要がある
        dialog.SelectedPath = TextBox6.Text

        'ユーザーが新しいフォルダを作成できるようにする
        'デフォルトでTrue
        dialog.ShowNewFolderButton = True

        'ダイアログを表示する
        If dialog.ShowDialog(Me) = DialogResult.OK Then
            TextBox6.Text = dialog.SelectedPath
        End If

        'Disposeを呼び出す
        dialog.Dispose()
    End Sub

    ''' <summary>
    ''' Opens Form5 modally with this dialog as its owner, then rebuilds ComboBox2 from the owner's
    ''' lists so that any change Form5 made to them shows up.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim Form5 As New Form5
        Form5.Owner = Me
        Form5.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
        ' explicitly.
        Form5.Dispose()
        ComboBox2.Items.Clear()
        ' Entry i of MyCallList, MyGlList and lotwLocationList is joined with " _ ", the separator
        ' that Button1_Click splits on. MyGlList and lotwLocationList must be at least as long as
        ' MyCallList.
        For i As Integer = 0 To _mainForm.MyCallList.Length - 1
            ComboBox2.Items.Add(_mainForm.MyCallList(i) + " _ " + _mainForm.MyGlList(i) + " _ " + _mainForm.lotwLocationList(i))
        Next i
        ' Shows the owner's current call, grid and location in the same format.
        ComboBox2.Text = _mainForm.MyCall + " _ " + _mainForm.MyGL + " _ " + _mainForm.lotwLocation
    End Sub

    'キャンセルボタン
    Private Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' Nothing is copied to the owner. Edits stay only in this form's controls.
        Close()
    End Sub

    ''' <summary>
    ''' Works like Button2_Click, but for the WSJT-X folder in TextBox13. OK later joins that folder
    ''' to wsjtx_log.adi and ALL.TXT.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.Click
        Dim dialog As New FolderBrowserDialog()

        '上部に表示する説明テキストを指定する
        dialog.Description = "wsjt_log.adiのフォルダを指定してください。" & vbCrLf & "標準は C:\Users\［ユーザー名］\AppData\Local\WSJT-X です。"

        'ルートフォルダを指定する
        'デフォルトでDesktop
        dialog.RootFolder = Environment.SpecialFolder.Desktop

        '最初に選択するフォルダを指定する
        'RootFolder以下にあるフォルダである必要がある
        dialog.SelectedPath = TextBox13.Text

        'ユーザーが新しいフォルダを作成できるようにする
        'デフォルトでTrue
        dialog.ShowNewFolderButton = True

        'ダイアログを表示する
        If dialog.ShowDialog(Me) = DialogResult.OK Then
            TextBox13.Text = dialog.SelectedPath
        End If

        'Disposeを呼び出す
        dialog.Dispose()

    End Sub


End Class
