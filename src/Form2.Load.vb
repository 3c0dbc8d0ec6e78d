' Builds the setup dialog from the owning main form and fills its controls with the main form's
' current settings. The load handler first takes the owner as Form1 into _mainForm, which every
' later step reads through. It then places and sizes the dialog from values stored on the main
' form and closes the main form's UDP link. After that it copies settings into this form's
' checkboxes, text boxes, combo boxes and macro and rig boxes, calling refLabel1 and refLabel2
' once the controls they read are filled. The label click handlers insert a label's text into the
' focused rich text box through macroInsert and then call checkText.
Imports System.Data.SQLite
Imports System.IO
Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Needs the dialog to be shown with a Form1 owner. CType of a Nothing owner gives Nothing, so
    ''' the next line would throw NullReferenceException. An owner of another form type throws
    ''' InvalidCastException here.
    ''' </summary>
    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _mainForm = CType(Me.Owner, Form1)
        ' SetupLeft and SetupTop are offsets from the main form's corner, not screen positions.
        ' For example, a main form at Left 100 with SetupLeft 50 puts the dialog at Left 150. CInt
        ' rounds a fractional offset to the nearest integer, with halves going to the even
        ' integer.
        Me.Left = _mainForm.Left + CInt(_mainForm.SetupLeft)
        Me.Top = _mainForm.Top + CInt(_mainForm.SetupTop)
        Me.Width = _mainForm.SetupWidth
        Me.Height = _mainForm.SetupHeight

        ' Closes the main form's UDP link as the dialog opens, before any control is filled. The
        ' port it used is loaded into NumericUpDown1 further down.
        _mainForm.UdpClose()

        ' Each item joins three parallel arrays with " _ ", so values "A", "B" and "C" give "A _ B
        ' _ C". The loop bound comes from MyCallList alone. MyGlList and lotwLocationList must
        ' have at least as many elements, or IndexOutOfRangeException is thrown.
        ComboBox2.Items.Clear()
        For i = 0 To _mainForm.MyCallList.Length - 1
            ComboBox2.Items.Add(_mainForm.MyCallList(i) & " _ " & _mainForm.MyGlList(i) & " _ " & _mainForm.lotwLocationList(i))
        Next
        ' Builds the current selection with the same " _ " pattern so it matches the list item
        ' made from the same three values.
        ComboBox2.Text = _mainForm.MyCall & " _ " & _mainForm.MyGL & " _ " & _mainForm.lotwLocation
        ' Switching to DropDownList after the text is set lets the user pick only from the list,
        ' not type a value.
        ComboBox2.DropDownStyle = ComboBoxStyle.DropDownList
        '==============================================================================================================
        CheckBox8.Checked = _mainForm.AutoTasktrayIn
        ' The following block mirrors the main form's values one to one, with no conversion beyond
        ' what assignment to Checked or Text implies.
        CheckBox15.Checked = _mainForm.checkEntitySearch
        CheckBox29.Checked = _mainForm.checkUseHamlogDC12
        TextBox8.Text = _mainForm.LogSearchInterval
        TextBox9.Text = _mainForm.KeyStrokeInterval
        TextBox10.Text = _mainForm.QthSearchInterval
        CheckBox4.Checked = _mainForm.useAzDistance
        CheckBox5.Checked = _mainForm.checkAzDQTH
        CheckBox6.Checked = _mainForm.checkAzDRemarks1
        CheckBox7.Checked = _mainForm.checkAzDRemarks2
        ' refLabel2 runs only after CheckBox4 through CheckBox7 are loaded, so its enabling and
        ' the distance label match the stored useAzDistance flag.
        refLabel2()
        CheckBox1.Checked = _mainForm.useCounter
        CheckBox2.Checked = _mainForm.checkRemarks1
        CheckBox3.Checked = _mainForm.checkRemarks2
        TextBox1.Text = _mainForm.preFix
        ' figures goes in as text and is read back by refLabel1 through Convert.ToInt32, so it
        ' must stay a plain integer string.
        ComboBox1.Text = _mainForm.figures.ToString
        TextBox2.Text = _mainForm.counter.ToString
        ' Must come after TextBox1, ComboBox1 and TextBox2 are filled. If CheckBox1 is checked,
        ' refLabel1 parses the text of ComboBox1 and TextBox2, and empty text throws
        ' FormatException.
        refLabel1()
        CheckBox9.Checked = _mainForm.useDecoderRecord
        CheckBox10.Checked = _mainForm.checkDRRemarks1
        CheckBox11.Checked = _mainForm.checkDRRemarks2
        CheckBox13.Checked = _mainForm.checkkHz
        ' The ten decoder enable flags go to CheckBox31 through CheckBox40 in order. The decoder
        ' values below are not in control-number order, so keep this pairing when adding decoders.
        CheckBox31.Checked = _mainForm.Decoder1Enable
        CheckBox32.Checked = _mainForm.Decoder2Enable
        CheckBox33.Checked = _mainForm.Decoder3Enable
        CheckBox34.Checked = _mainForm.Decoder4Enable
        CheckBox35.Checked = _mainForm.Decoder5Enable
        CheckBox36.Checked = _mainForm.Decoder6Enable
        CheckBox37.Checked = _mainForm.Decoder7Enable
        CheckBox38.Checked = _mainForm.Decoder8Enable
        CheckBox39.Checked = _mainForm.Decoder9Enable
        CheckBox40.Checked = _mainForm.Decoder10Enable
        TextBox11.Text = _mainForm.Decoder1
        TextBox12.Text = _mainForm.Decoder2
        TextBox14.Text = _mainForm.Decoder4old3
        TextBox16.Text = _mainForm.Decoder3old4
        TextBox3.Text = _mainForm.Decoder5
        TextBox7.Text = _mainForm.Decoder6
        TextBox19.Text = _mainForm.Decoder7
        TextBox39.Text = _mainForm.Decoder8
        TextBox40.Text = _mainForm.Decoder9
        TextBox42.Text = _mainForm.Decoder10
        ' Called once the decoder checkboxes and text boxes above hold their loaded values.
        refLabel3()
        CheckBox16.Checked = _mainForm.checkSubM
        CheckBox12.Checked = _mainForm.checkFcnv
        CheckBox14.Checked = _mainForm.checkEnd
        CheckBox21.Checked = _mainForm.checkUseS

        ' Only the folder of each stored log file path is shown. Path.GetDirectoryName drops the
        ' file name, so "C:\logs\a.adi" shows as "C:\logs". A root path such as "C:\" gives
        ' Nothing.
        TextBox5.Text = IO.Path.GetDirectoryName(_mainForm.filePathJT65HFLog)
        TextBox6.Text = IO.Path.GetDirectoryName(_mainForm.filePathWSJTLog)
        TextBox13.Text = IO.Path.GetDirectoryName(_mainForm.filePathWSJTXLogAdi)
        TextBox15.Text = IO.Path.GetDirectoryName(_mainForm.filePathHqxLog)
        TextBox4.Text = IO.Path.GetDirectoryName(_mainForm.filePathJTDXLogAdi)
        TextBox17.Text = IO.Path.GetDirectoryName(_mainForm.filePathMSHVLogEdim)
        TextBox18.Text = IO.Path.GetDirectoryName(_mainForm.filePathMSHV2LogEdim)
        TextBox38.Text = IO.Path.GetDirectoryName(_mainForm.filePathJTAlertLogAdi)
        TextBox41.Text = IO.Path.GetDirectoryName(_mainForm.filePathJS8CallLogAdi)

        ' NumericUpDown.Value throws ArgumentOutOfRangeException if the converted port lies
        ' outside the control's Minimum to Maximum range.
        NumericUpDown1.Value = CInt(_mainForm.UdpPort)

        '==============================================================================================================
        _mainForm = DirectCast(Owner, Form1)
        ' Only the first eight macro boxes of this group are blanked here before the main form's
        ' list is copied in.
        RichTextBox1.Text = ""
        RichTextBox2.Text = ""
        RichTextBox3.Text = ""
        RichTextBox4.Text = ""
        RichTextBox5.Text = ""
        RichTextBox6.Text = ""
        RichTextBox7.Text = ""
        RichTextBox8.Text = ""

        ' Copies the main form's ComboBox1 items into eighteen boxes by stepping the main form's
        ' own SelectedIndex. Items 1 to 8 go to RichTextBox1 to 8, and items 9 to 18 go to
        ' RichTextBox17 to 26. Each step changes the main form's selection, so any
        ' SelectedIndexChanged handler there runs each time.
        Dim cbitemMaxCount As Integer = _mainForm.ComboBox1.Items.Count
        If cbitemMaxCount <> 0 Then
            _mainForm.ComboBox1.SelectedIndex = 0
            RichTextBox1.Text = _mainForm.ComboBox1.SelectedItem
            ' Each nesting level advances the index by one and checks it against the item count
            ' before reading the next item into the next box.
            _mainForm.ComboBox1.SelectedIndex += 1
            If _mainForm.ComboBox1.SelectedIndex < cbitemMaxCount Then
                RichTextBox2.Text = _mainForm.ComboBox1.SelectedItem
                _mainForm.ComboBox1.SelectedIndex += 1
                If _mainForm.ComboBox1.SelectedIndex < cbitemMaxCount Then
                    RichTextBox3.Text = _mainForm.ComboBox1.SelectedItem
                    _mainForm.ComboBox1.SelectedIndex += 1
                    If _mainForm.ComboBox1.SelectedIndex < cbitemMaxCount Then
                        RichTextBox4.Text = _mainForm.ComboBox1.SelectedItem
                        _mainForm.ComboBox1.SelectedIndex += 1
                        If _mainForm.ComboBox1.SelectedIndex < cbitemMaxCount Then
                            RichTextBox5.Text = _mainForm.ComboBox1.SelectedItem
                            _mainForm.ComboBox1.SelectedIndex += 1
                            If _mainForm.ComboBox1.SelectedIndex < cbitemMaxCount Then
                                RichTextBox6.Text = _mainForm.ComboBox1.SelectedItem
                                _mainForm.ComboBox1.SelectedIndex += 1
                                If _mainForm.ComboBox1.SelectedIndex < cbitemMaxCount Then
                                    RichTextBox7.Text = _mainForm.ComboBox1.SelectedItem
                                    _mainForm.ComboBox1.SelectedIndex += 1
                                    If _mainForm.ComboBox1.SelectedIndex < cbitemMaxCount Then
                                        RichTextBox8.Text = _mainForm.ComboBox1.SelectedItem
                                        _mainForm.ComboBox1.SelectedIndex += 1
                                        If _mainForm.ComboBox1.SelectedIndex < cbitemMaxCount Then
                                            ' After the eighth item the slots jump from
                                            ' RichTextBox8 to RichTextBox17, matching the
                                            ' numbering of the second block of macro boxes.
                                            RichTextBox17.Text = _mainForm.ComboBox1.SelectedItem
                                            _mainForm.ComboBox1.SelectedIndex += 1
                                            If _mainForm.ComboBox1.SelectedIndex < cbitemMaxCount Then
                                                RichTextBox18.Text = _mainForm.ComboBox1.SelectedItem
                                                _mainForm.ComboBox1.SelectedIndex += 1
                                                If _mainForm.ComboBox1.SelectedIndex < cbitemMaxCount Then
                                                    RichTextBox19.Text = _mainForm.ComboBox1.SelectedItem
                                                    _mainForm.ComboBox1.SelectedIndex += 1
                                                    If _mainForm.ComboBox1.SelectedIndex < cbitemMaxCount Then
                                                        RichTextBox20.Text = _mainForm.ComboBox1.SelectedItem
                                                        _mainForm.ComboBox1.SelectedIndex += 1
                                                        If _mainForm.ComboBox1.SelectedIndex < cbitemMaxCount Then
                                                            RichTextBox21.Text = _mainForm.ComboBox1.SelectedItem
                                                            _mainForm.ComboBox1.SelectedIndex += 1
                                                            If _mainForm.ComboBox1.SelectedIndex < cbitemMaxCount Then
                                                                RichTextBox22.Text = _mainForm.ComboBox1.SelectedItem
                                                                _mainForm.ComboBox1.SelectedIndex += 1
                                                                If _mainForm.ComboBox1.SelectedIndex < cbitemMaxCount Then
                                                                    RichTextBox23.Text = _mainForm.ComboBox1.SelectedItem
                                                                    _mainForm.ComboBox1.SelectedIndex += 1
                                                                    If _mainForm.ComboBox1.SelectedIndex < cbitemMaxCount Then
                                                                        RichTextBox24.Text = _mainForm.ComboBox1.SelectedItem
                                                                        _mainForm.ComboBox1.SelectedIndex += 1
                                                                        If _mainForm.ComboBox1.SelectedIndex < cbitemMaxCount Then
                                                                            RichTextBox25.Text = _mainForm.ComboBox1.SelectedItem
                                                                            _mainForm.ComboBox1.SelectedIndex += 1
                                                                            If _mainForm.ComboBox1.SelectedIndex < cbitemMaxCount Then
                                                                                RichTextBox26.Text = _mainForm.ComboBox1.SelectedItem
                                                                            End If 'RichTextBox26
                                                                        End If 'RichTextBox25
                                                                    End If 'RichTextBox24
                                                                End If 'RichTextBox23
                                                            End If 'RichTextBox22
                                                        End If 'RichTextBox21
                                                    End If 'RichTextBox20
                                                End If 'RichTextBox19
                                            End If 'RichTextBox18
                                        End If 'RichTextBox17
                                    End If 'RichTextBox8
                                End If 'RichTextBox7
                            End If 'RichTextBox6
                        End If 'RichTextBox5
                    End If 'RichTextBox4
                End If 'RichTextBox3
            End If 'RichTextBox2
        End If 'RichTextBox1
        ' Returns the main form's list to its first item after the walk and writes that item into
        ' RichTextBox1 again.
        _mainForm.ComboBox1.SelectedIndex = 0
        RichTextBox1.Text = _mainForm.ComboBox1.SelectedItem

        ' Same pattern for the main form's ComboBox2, whose items go to RichTextBox9 to 16 and
        ' then RichTextBox27 to 36.
        RichTextBox9.Text = ""
        RichTextBox10.Text = ""
        RichTextBox11.Text = ""
        RichTextBox12.Text = ""
        RichTextBox13.Text = ""
        RichTextBox14.Text = ""
        RichTextBox15.Text = ""
        RichTextBox16.Text = ""
        Dim cbitemMaxCount2 As Integer = _mainForm.ComboBox2.Items.Count
        If cbitemMaxCount2 <> 0 Then
            _mainForm.ComboBox2.SelectedIndex = 0
            RichTextBox9.Text = _mainForm.ComboBox2.SelectedItem
            _mainForm.ComboBox2.SelectedIndex += 1
            If _mainForm.ComboBox2.SelectedIndex < cbitemMaxCount2 Then
                RichTextBox10.Text = _mainForm.ComboBox2.SelectedItem
                _mainForm.ComboBox2.SelectedIndex += 1
                If _mainForm.ComboBox2.SelectedIndex < cbitemMaxCount2 Then
                    RichTextBox11.Text = _mainForm.ComboBox2.SelectedItem
                    _mainForm.ComboBox2.SelectedIndex += 1
                    If _mainForm.ComboBox1.SelectedIndex < cbitemMaxCount2 Then
                        RichTextBox12.Text = _mainForm.ComboBox2.SelectedItem
                        _mainForm.ComboBox2.SelectedIndex += 1
                        If _mainForm.ComboBox2.SelectedIndex < cbitemMaxCount2 Then
                            RichTextBox13.Text = _mainForm.ComboBox2.SelectedItem
                            _mainForm.ComboBox2.SelectedIndex += 1
                            If _mainForm.ComboBox2.SelectedIndex < cbitemMaxCount2 Then
                                RichTextBox14.Text = _mainForm.ComboBox2.SelectedItem
                                _mainForm.ComboBox2.SelectedIndex += 1
                                If _mainForm.ComboBox2.SelectedIndex < cbitemMaxCount2 Then
                                    RichTextBox15.Text = _mainForm.ComboBox2.SelectedItem
                                    _mainForm.ComboBox2.SelectedIndex += 1
                                    If _mainForm.ComboBox2.SelectedIndex < cbitemMaxCount2 Then
                                        RichTextBox16.Text = _mainForm.ComboBox2.SelectedItem
                                        _mainForm.ComboBox2.SelectedIndex += 1
                                        If _mainForm.ComboBox2.SelectedIndex < cbitemMaxCount2 Then
                                            RichTextBox27.Text = _mainForm.ComboBox2.SelectedItem
                                            _mainForm.ComboBox2.SelectedIndex += 1
                                            If _mainForm.ComboBox2.SelectedIndex < cbitemMaxCount2 Then
                                                RichTextBox28.Text = _mainForm.ComboBox2.SelectedItem
                                                _mainForm.ComboBox2.SelectedIndex += 1
                                                If _mainForm.ComboBox2.SelectedIndex < cbitemMaxCount2 Then
                                                    RichTextBox29.Text = _mainForm.ComboBox2.SelectedItem
                                                    _mainForm.ComboBox2.SelectedIndex += 1
                                                    If _mainForm.ComboBox2.SelectedIndex < cbitemMaxCount2 Then
                                                        RichTextBox30.Text = _mainForm.ComboBox2.SelectedItem
                                                        _mainForm.ComboBox2.SelectedIndex += 1
                                                        If _mainForm.ComboBox2.SelectedIndex < cbitemMaxCount2 Then
                                                            RichTextBox31.Text = _mainForm.ComboBox2.SelectedItem
                                                            _mainForm.ComboBox2.SelectedIndex += 1
                                                            If _mainForm.ComboBox2.SelectedIndex < cbitemMaxCount2 Then
                                                                RichTextBox32.Text = _mainForm.ComboBox2.SelectedItem
                                                                _mainForm.ComboBox2.SelectedIndex += 1
                                                                If _mainForm.ComboBox2.SelectedIndex < cbitemMaxCount2 Then
                                                                    RichTextBox33.Text = _mainForm.ComboBox2.SelectedItem
                                                                    _mainForm.ComboBox2.SelectedIndex += 1
                                                                    If _mainForm.ComboBox2.SelectedIndex < cbitemMaxCount2 Then
                                                                        RichTextBox34.Text = _mainForm.ComboBox2.SelectedItem
                                                                        _mainForm.ComboBox2.SelectedIndex += 1
                                                                        If _mainForm.ComboBox2.SelectedIndex < cbitemMaxCount2 Then
                                                                            RichTextBox35.Text = _mainForm.ComboBox2.SelectedItem
                                                                            _mainForm.ComboBox2.SelectedIndex += 1
                                                                            If _mainForm.ComboBox2.SelectedIndex < cbitemMaxCount2 Then
                                                                                RichTextBox36.Text = _mainForm.ComboBox2.SelectedItem
                                                                            End If 'RichTextBox36
                                                                        End If 'RichTextBox35
                                                                    End If 'RichTextBox34
                                                                End If 'RichTextBox33
                                                            End If 'RichTextBox32
                                                        End If 'RichTextBox31
                                                    End If 'RichTextBox30
                                                End If 'RichTextBox29
                                            End If 'RichTextBox28
                                        End If 'RichTextBox27
                                    End If 'RichTextBox16
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' Puts the main form's ComboBox2 back on its first item and shows that item in
        ' RichTextBox9.
        _mainForm.ComboBox2.SelectedIndex = 0
        RichTextBox9.Text = _mainForm.ComboBox2.SelectedItem

        ' Runs once both macro groups are filled, and again below after the rig and antenna boxes
        ' are loaded.
        checkText()
        '==============================================================================================================
        _mainForm = DirectCast(Owner, Form1)

        ' Reads fixed indexes, so RigAndAntList needs at least 20 elements and RigNoList and
        ' AntNoList at least 6 each. A shorter array throws IndexOutOfRangeException.
        RichTextBox37.Text = _mainForm.RigAndAntList(0)
        RichTextBox38.Text = _mainForm.RigAndAntList(1)
        RichTextBox39.Text = _mainForm.RigAndAntList(2)
        RichTextBox40.Text = _mainForm.RigAndAntList(3)
        RichTextBox41.Text = _mainForm.RigAndAntList(4)
        RichTextBox42.Text = _mainForm.RigAndAntList(5)
        RichTextBox43.Text = _mainForm.RigAndAntList(6)
        RichTextBox44.Text = _mainForm.RigAndAntList(7)
        RichTextBox45.Text = _mainForm.RigAndAntList(8)
        RichTextBox46.Text = _mainForm.RigAndAntList(9)
        RichTextBox47.Text = _mainForm.RigAndAntList(10)
        RichTextBox48.Text = _mainForm.RigAndAntList(11)
        RichTextBox49.Text = _mainForm.RigAndAntList(12)
        RichTextBox50.Text = _mainForm.RigAndAntList(13)
        RichTextBox51.Text = _mainForm.RigAndAntList(14)
        RichTextBox52.Text = _mainForm.RigAndAntList(15)
        RichTextBox53.Text = _mainForm.RigAndAntList(16)
        RichTextBox54.Text = _mainForm.RigAndAntList(17)
        RichTextBox55.Text = _mainForm.RigAndAntList(18)
        RichTextBox56.Text = _mainForm.RigAndAntList(19)
        RichTextBox57.Text = _mainForm.RigNoList(0)
        RichTextBox58.Text = _mainForm.RigNoList(1)
        RichTextBox59.Text = _mainForm.RigNoList(2)
        RichTextBox60.Text = _mainForm.RigNoList(3)
        RichTextBox61.Text = _mainForm.RigNoList(4)
        RichTextBox62.Text = _mainForm.RigNoList(5)
        RichTextBox63.Text = _mainForm.AntNoList(0)
        RichTextBox64.Text = _mainForm.AntNoList(1)
        RichTextBox65.Text = _mainForm.AntNoList(2)
        RichTextBox66.Text = _mainForm.AntNoList(3)
        RichTextBox67.Text = _mainForm.AntNoList(4)
        RichTextBox68.Text = _mainForm.AntNoList(5)
        ' Repeated here so the check also covers the rig and antenna boxes just filled.
        checkText()

        '==============================================================================================================
        CheckBox24.Checked = _mainForm.allowInternetAccess

        ComboBox3.Text = _mainForm.WeblogResponseDisplayTime

        ' The text is written before the items are rebuilt and again at the end. The later write
        ' is the one that sets the final text against the new list, just before the box becomes
        ' pick-only.
        ComboBox6.Text = _mainForm.defaultQslLetters
        ComboBox6.Items.Clear()
        For i = 0 To _mainForm.defaultQslLettersList.Length - 1
            ComboBox6.Items.Add(_mainForm.defaultQslLettersList(i))
        Next
        ComboBox6.Text = _mainForm.defaultQslLetters
        ComboBox6.DropDownStyle = ComboBoxStyle.DropDownList

        ' checkTqsl is called only after TextBox26 holds the stored folder path.
        TextBox26.Text = _mainForm.tqslFolderPath
        checkTqsl()

        CheckBox45.Checked = _mainForm.set2ndLetterNif8J8N

        TextBox34.Text = _mainForm.noRecordIfThisSets

        TextBox29.Text = _mainForm.WeblogMembershipLetter

        TextBox25.Text = _mainForm.WeblogUploadLetter

        TextBox32.Text = _mainForm.WeblogUploadNomemberLetter


        CheckBox17.Checked = _mainForm.eqslCheckVerifyMembership
        TextBox22.Text = _mainForm.eqslVerifyLetter

        CheckBox20.Checked = _mainForm.eqslCheckVerifyAgMembership
        TextBox27.Text = _mainForm.eqslVerifyAgLetter

        ComboBox4.Text = _mainForm.eqslLastUploaded
        CheckBox18.Checked = _mainForm.eqslCheckUploadAsRequested
        TextBox23.Text = _mainForm.eqslUploadLetter
        TextBox30.Text = _mainForm.eqslUploadNomemberLetter


        CheckBox22.Checked = _mainForm.lotwCheckVerifyMembership
        TextBox28.Text = _mainForm.lotwVerifyLetter

        ComboBox5.Text = _mainForm.lotwLastUploaded
        CheckBox23.Checked = _mainForm.lotwCheckSameAsEqslLastUploaded
        ' When the "same as eQSL" flag is set, this service's own last-uploaded box is locked, so
        ' only the eQSL value in ComboBox4 can be edited. The Else branch unlocks it again.
        If CheckBox23.Checked = True Then
            ComboBox5.Enabled = False
        Else
            ComboBox5.Enabled = True
        End If
        CheckBox19.Checked = _mainForm.lotwCheckUploadAsRequested
        TextBox24.Text = _mainForm.lotwUploadLetter
        TextBox31.Text = _mainForm.lotwUploadNomemberLetter

        CheckBox25.Checked = _mainForm.clublogCheckLogSearch
        TextBox20.Text = _mainForm.clublogLogSearchLetter

        ComboBox7.Text = _mainForm.clublogLastUploaded
        CheckBox26.Checked = _mainForm.clublogCheckSameAsEqslLastUploaded
        ' Same locking rule for ComboBox7, driven by CheckBox26.
        If CheckBox26.Checked = True Then
            ComboBox7.Enabled = False
        Else
            ComboBox7.Enabled = True
        End If
        CheckBox27.Checked = _mainForm.clublogCheckUploadAsRequested
        TextBox21.Text = _mainForm.clublogUploadLetter
        TextBox33.Text = _mainForm.clublogUploadNomemberLetter

        CheckBox30.Checked = _mainForm.hrdlogCheckLogSearch
        TextBox37.Text = _mainForm.hrdlogLogSearchLetter

        ' This service has no "same as" flag in this form, so ComboBox8 keeps the enabled state it
        ' was given at design time.
        ComboBox8.Text = _mainForm.hrdlogLastUploaded
        CheckBox28.Checked = _mainForm.hrdlogCheckUploadAsRequested
        TextBox36.Text = _mainForm.hrdlogUploadLetter
        TextBox35.Text = _mainForm.hrdlogUploadNomemberLetter

        ' Maps the stored numeric setting to one of three checkboxes: 0 checks CheckBox41, 10
        ' checks CheckBox42 and 30 checks CheckBox43. Any other value falls through to the same
        ' result as 0, so a stored 20 checks CheckBox41. Exactly one of the three ends up checked.
        If _mainForm.DownloadMembershipFiles = 0 Then
            CheckBox41.Checked = True
            CheckBox42.Checked = False
            CheckBox43.Checked = False
        ElseIf _mainForm.DownloadMembershipFiles = 10 Then
            CheckBox41.Checked = False
            CheckBox42.Checked = True
            CheckBox43.Checked = False
        ElseIf _mainForm.DownloadMembershipFiles = 30 Then
            CheckBox41.Checked = False
            CheckBox42.Checked = False
            CheckBox43.Checked = True
        Else
            CheckBox41.Checked = True
            CheckBox42.Checked = False
            CheckBox43.Checked = False
        End If
        ' Copies the confirmation flag into CheckBox44.
        If _mainForm.DMFconfirmationMessage = True Then
            CheckBox44.Checked = True
        Else
            CheckBox44.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Clicking a Label does not take focus, so ActiveControl is still the rich text box the user
    ''' was editing. The label's own text becomes the inserted macro. All fourteen label handlers
    ''' below follow this same pattern.
    ''' </summary>
    Private Sub Label36_Click(sender As Object, e As EventArgs) Handles Label36.Click
        macroInsert(Label36.Text)
        checkText()
    End Sub

    Private Sub Label37_Click(sender As Object, e As EventArgs) Handles Label37.Click
        macroInsert(Label37.Text)
        checkText()
    End Sub

    Private Sub Label38_Click(sender As Object, e As EventArgs) Handles Label38.Click
        macroInsert(Label38.Text)
        checkText()
    End Sub

    Private Sub Label39_Click(sender As Object, e As EventArgs) Handles Label39.Click
        macroInsert(Label39.Text)
        checkText()
    End Sub

    Private Sub Label52_Click(sender As Object, e As EventArgs) Handles Label52.Click
        macroInsert(Label52.Text)
        checkText()
    End Sub

    Private Sub Label53_Click(sender As Object, e As EventArgs) Handles Label53.Click
        macroInsert(Label53.Text)
        checkText()
    End Sub

    Private Sub Label54_Click(sender As Object, e As EventArgs) Handles Label54.Click
        macroInsert(Label54.Text)
        checkText()
    End Sub

    Private Sub Label58_Click(sender As Object, e As EventArgs) Handles Label58.Click
        macroInsert(Label58.Text)
        checkText()
    End Sub

    Private Sub Label59_Click(sender As Object, e As EventArgs) Handles Label59.Click
        macroInsert(Label59.Text)
        checkText()
    End Sub

    Private Sub Label60_Click(sender As Object, e As EventArgs) Handles Label60.Click
        macroInsert(Label60.Text)
        checkText()
    End Sub

    Private Sub Label61_Click(sender As Object, e As EventArgs) Handles Label61.Click
        macroInsert(Label61.Text)
        checkText()
    End Sub

    Private Sub Label62_Click(sender As Object, e As EventArgs) Handles Label62.Click
        macroInsert(Label62.Text)
        checkText()
    End Sub

    Private Sub Label63_Click(sender As Object, e As EventArgs) Handles Label63.Click
        macroInsert(Label63.Text)
        checkText()
    End Sub

    Private Sub Label64_Click(sender As Object, e As EventArgs) Handles Label64.Click
        macroInsert(Label64.Text)
        checkText()
    End Sub


    ''' <summary>
    ''' Inserts LabelText at the caret of the focused box, highlights it in yellow, and leaves the
    ''' caret just after it. The active control must be a RichTextBox, or the first CType throws
    ''' InvalidCastException. With no active control it throws NullReferenceException. The returned
    ''' "1" is fixed and the callers ignore it.
    ''' </summary>
    Private Function macroInsert(LabelText As String) As String
        Dim activeCon As Control = Me.ActiveControl

        Dim strIn As String = CType(activeCon, RichTextBox).Text
        Dim selPoint As Integer = CType(activeCon, RichTextBox).SelectionStart

        ' Saves the background color at the caret before the insert, so it can be put back for
        ' text typed after the macro.
        Dim oldColor As Color = CType(activeCon, RichTextBox).SelectionBackColor

        ' Assigning Text replaces the whole contents and drops earlier formatting, so only the
        ' newest inserted macro stays yellow. For example, text "ABC" with the caret at 1 and
        ' label "{X}" becomes "A{X}BC".
        CType(activeCon, RichTextBox).Text = strIn.Insert(selPoint, LabelText)
        ' Puts the caret at the insert point, then extends the selection over the inserted text so
        ' the yellow background covers exactly that range. In the example this selects positions 1
        ' to 3.
        CType(activeCon, RichTextBox).Select(selPoint, 0)

        CType(activeCon, RichTextBox).SelectionLength = (LabelText.Length)
        CType(activeCon, RichTextBox).SelectionBackColor = Color.Yellow

        ' In the example the caret moves to 4. Setting the background on this empty selection
        ' keeps text typed next from inheriting the yellow highlight.
        selPoint = selPoint + LabelText.Length
        CType(activeCon, RichTextBox).Select(selPoint, 0)
        CType(activeCon, RichTextBox).SelectionBackColor = oldColor

        Return "1"
    End Function

    ''' <summary>
    ''' Enables the counter controls when CheckBox1 is checked and builds the preview in Label4. The
    ''' preview is TextBox1's text followed by cntFormat of the counter and figure count.
    ''' Convert.ToInt32 throws FormatException if TextBox2 or ComboBox1 holds non-numeric text. When
    ''' CheckBox1 is unchecked, the controls are disabled and the preview is blanked.
    ''' </summary>
    Private Sub refLabel1()
        If CheckBox1.Checked = True Then
            CheckBox2.Enabled = True
            CheckBox3.Enabled = True
            Label1.Enabled = True
            Label2.Enabled = True
            Label3.Enabled = True
            TextBox1.Enabled = True
            ComboBox1.Enabled = True
            TextBox2.Enabled = True
            Label4.Text = TextBox1.Text & cntFormat(Convert.ToInt32(TextBox2.Text), Convert.ToInt32(ComboBox1.Text))
        Else
            CheckBox2.Enabled = False
            CheckBox3.Enabled = False
            Label1.Enabled = False
            Label2.Enabled = False
            Label3.Enabled = False
            TextBox1.Enabled = False
            ComboBox1.Enabled = False
            TextBox2.Enabled = False
            Label4.Text = ""
        End If

    End Sub
    ''' <summary>
    ''' Reads the owner again, so the method also works when called before the load handler has set
    ''' _mainForm.
    ''' </summary>
    Private Sub refLabel2()
        _mainForm = DirectCast(Owner, Form1)
        If CheckBox4.Checked = True Then
            CheckBox5.Enabled = True
            CheckBox6.Enabled = True
            CheckBox7.Enabled = True
            ' calcGL is called before AzDist is read, so the label shows a value computed at this
            ' moment rather than one left over from earlier.
            _mainForm.calcGL()
            Label6.Text = _mainForm.AzDist

        Else
            ' When the azimuth and distance option is off, its dependent checkboxes are disabled
            ' and Label6 is cleared. calcGL is not called.
            CheckBox5.Enabled = False
            CheckBox6.Enabled = False
            CheckBox7.Enabled = False
            Label6.Text = ""
        End If

    End Sub

End Class
