' Handles the settings dialog's controls and writes many of its choices into the owner form
' through _mainForm. Folder buttons open a folder picker that starts at the path already in the
' matching text box and writes the pick back into it. The log-folder button also rebuilds the main
' form's database path and connection string and asks the main form to read it. Check box handlers
' keep exclusive groups, lock dependent controls, or hand off to refLabel1, refLabel2 and
' refLabel3. On closing, the dialog's position and size are stored on the main form and its
' UdpOpen is called.
Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Owner form whose public fields this dialog reads and writes; it is assigned from Me.Owner in
    ''' Button7_Click, and Button12_Click, ComboBox2, checkTqsl and FormClosing need it to be set
    ''' before they run.
    ''' </summary>
    Dim _mainForm As Form1

    ''' <summary>
    ''' WithEvents lets the Handles clauses below bind to these controls; the form's other partial
    ''' part creates and places them.
    ''' </summary>
    Friend WithEvents RichTextBox16 As RichTextBox
    Friend WithEvents RichTextBox15 As RichTextBox
    Friend WithEvents RichTextBox14 As RichTextBox
    Friend WithEvents RichTextBox13 As RichTextBox
    Friend WithEvents RichTextBox12 As RichTextBox
    Friend WithEvents RichTextBox1 As RichTextBox
    Friend WithEvents RichTextBox11 As RichTextBox
    Friend WithEvents RichTextBox2 As RichTextBox
    Friend WithEvents RichTextBox10 As RichTextBox
    Friend WithEvents RichTextBox3 As RichTextBox
    Friend WithEvents RichTextBox9 As RichTextBox
    Friend WithEvents RichTextBox4 As RichTextBox
    Friend WithEvents RichTextBox8 As RichTextBox
    Friend WithEvents RichTextBox5 As RichTextBox
    Friend WithEvents RichTextBox7 As RichTextBox
    Friend WithEvents RichTextBox6 As RichTextBox
    Friend WithEvents CheckBox11 As CheckBox
    Friend WithEvents CheckBox10 As CheckBox
    Friend WithEvents CheckBox12 As CheckBox
    Friend WithEvents CheckBox13 As CheckBox
    Friend WithEvents TextBox15 As TextBox

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' Owner is a Form, so this assignment relies on the dialog having been shown with a Form1
        ' as owner; otherwise the implicit conversion fails at run time.
        _mainForm = Me.Owner
        Dim dialog As New FolderBrowserDialog
        dialog.Description = "JT65-Log.sqliteのフォルダを指定してください。" + vbNewLine +
                             "標準は C:\Program Files (x86)\JT65-HB9HQX\Appfiles です。"
        dialog.RootFolder = Environment.SpecialFolder.Desktop
        dialog.SelectedPath = TextBox15.Text
        dialog.ShowNewFolderButton = True
        If dialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            TextBox15.Text = dialog.SelectedPath
            ' Only the folder is picked; the database file name from the main form is appended to
            ' make the full file path.
            _mainForm.filePathHqxLog = dialog.SelectedPath + "\" + _mainForm.DATABASE_NAME
        End If
        dialog.Dispose()

        ' These lines run even when the dialog is cancelled, so the main form then rebuilds its
        ' path and connection string from the previous filePathHqxLog.
        _mainForm.gDataBaseFilePath = _mainForm.filePathHqxLog
        ' The connection string is the file path behind a "Data Source=" prefix, e.g. a folder
        ' "D:\x" gives "Data Source=D:\x\" followed by DATABASE_NAME.
        _mainForm.gDataSource = "Data Source=" + _mainForm.filePathHqxLog

        ' When GetHQX returns "1", the main form's current date, time and call values are copied
        ' into their Old counterparts; any other result clears the text box, so a bad folder is
        ' not left showing as valid.
        If _mainForm.GetHQX(_mainForm.filePathHqxLog, _mainForm.buffSize) = "1" Then
            _mainForm.OldQSO_DATE4 = _mainForm.NewQSO_DATE4
            _mainForm.OldTIME_ON4 = _mainForm.NewTIME_ON4
            _mainForm.OldCALL4 = _mainForm.NewCALL4

        Else
            TextBox15.Text = ""

        End If
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim dialog As New FolderBrowserDialog
        dialog.Description = "wsjt_log.adiのフォルダを指定してください。" + vbNewLine +
                             "標準は C:\Users\［ユーザー名］\AppData\Local\JTDX です。"
        dialog.RootFolder = Environment.SpecialFolder.Desktop
        ' Starting the picker at the current text opens it on the folder already set; Cancel
        ' leaves the text box unchanged. The other folder buttons follow the same pattern.
        dialog.SelectedPath = TextBox4.Text
        dialog.ShowNewFolderButton = True
        If dialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then _
           TextBox4.Text = dialog.SelectedPath
        dialog.Dispose()
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        Dim dialog As New FolderBrowserDialog
        dialog.Description = "mshvlog.edimのフォルダを指定してください。" + vbNewLine +
                             "標準は C:\MSHV\log です。"
        dialog.RootFolder = Environment.SpecialFolder.Desktop
        dialog.SelectedPath = TextBox17.Text
        dialog.ShowNewFolderButton = True
        If dialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then _
           TextBox17.Text = dialog.SelectedPath
        dialog.Dispose()
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        Dim dialog As New FolderBrowserDialog
        dialog.Description = "mshvlog.edimのフォルダを指定してください。" + vbNewLine +
                             "標準は C:\MSHV2\log です。"
        dialog.RootFolder = Environment.SpecialFolder.Desktop
        dialog.SelectedPath = TextBox18.Text
        dialog.ShowNewFolderButton = True
        If dialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then _
           TextBox18.Text = dialog.SelectedPath
        dialog.Dispose()
    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Dim dialog As New FolderBrowserDialog
        dialog.Description = "TQSL.exeのフォルダを指定してください。" + vbNewLine +
                             "標準は C:\Program Files (x86)\TrustedQSL です。"
        dialog.RootFolder = Environment.SpecialFolder.Desktop
        dialog.SelectedPath = TextBox26.Text
        dialog.ShowNewFolderButton = True
        If dialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then _
           TextBox26.Text = dialog.SelectedPath
        dialog.Dispose()
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        ' Opened modally with this dialog as owner, so the code below runs only after Form8 closes
        ' and Form8 can reach this form through its Owner.
        Dim Form8 As Form = New Form8
        Form8.Owner = Me
        Form8.ShowDialog()
        Form8.Dispose()

        ' The list is rebuilt from the main form after Form8 closes, so any entries it changed
        ' appear here; setting Text afterwards restores the main form's current default choice.
        ComboBox6.Items.Clear()
        For i = 0 To _mainForm.defaultQslLettersList.Length - 1
            ComboBox6.Items.Add(_mainForm.defaultQslLettersList(i))
        Next
        ComboBox6.Text = _mainForm.defaultQslLetters
    End Sub

    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        Dim dialog As New FolderBrowserDialog
        dialog.Description = "log.adiのフォルダを指定してください。" + vbNewLine +
                             "標準は C:\Users\［ユーザー名］\AppData\Local\HamApps\［コールサイン］\logs\JTAlertX です。"
        dialog.RootFolder = Environment.SpecialFolder.Desktop
        dialog.SelectedPath = TextBox38.Text
        dialog.ShowNewFolderButton = True
        If dialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then _
           TextBox38.Text = dialog.SelectedPath
        dialog.Dispose()
    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        Dim dialog As New FolderBrowserDialog
        dialog.Description = "js8call_log.adiのフォルダを指定してください。" + vbNewLine +
                             "標準は C:\Users\［ユーザー名］\AppData\Local\JS8Call です。"
        dialog.RootFolder = Environment.SpecialFolder.Desktop
        dialog.SelectedPath = TextBox41.Text
        dialog.ShowNewFolderButton = True
        If dialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then _
            TextBox41.Text = dialog.SelectedPath
        dialog.Dispose()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        refLabel1()
    End Sub

    Private Sub CheckBox2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox2.CheckedChanged
        ' CheckBox2 and CheckBox3 exclude each other. Unchecking one does not check the other, so
        ' both may be off. Setting the other to False raises its handler, which does nothing for
        ' an unchecked box, so there is no loop.
        If CheckBox2.Checked = True Then
            CheckBox3.Checked = False
        End If
    End Sub


    Private Sub CheckBox3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked = True Then
            CheckBox2.Checked = False
        End If
    End Sub


    Private Sub CheckBox4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox4.CheckedChanged
        refLabel2()
    End Sub

    Private Sub CheckBox5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox5.CheckedChanged
        ' CheckBox5, 6 and 7 form a group in which at most one is checked; turning one on clears
        ' the other two.
        If CheckBox5.Checked = True Then
            CheckBox6.Checked = False
            CheckBox7.Checked = False

        End If
    End Sub

    Private Sub CheckBox6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged
        If CheckBox6.Checked = True Then
            CheckBox5.Checked = False
            CheckBox7.Checked = False
        End If
    End Sub

    Private Sub CheckBox7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox7.CheckedChanged
        If CheckBox7.Checked = True Then
            CheckBox5.Checked = False
            CheckBox6.Checked = False

        End If
    End Sub


    Private Sub CheckBox9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox9.CheckedChanged
        refLabel3()

    End Sub

    Private Sub CheckBox10_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox10.CheckedChanged
        ' Same one-way exclusion as CheckBox2 and CheckBox3, for CheckBox10 and CheckBox11.
        If CheckBox10.Checked = True Then
            CheckBox11.Checked = False

        End If
    End Sub

    Private Sub CheckBox11_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox11.CheckedChanged
        If CheckBox11.Checked = True Then
            CheckBox10.Checked = False

        End If
    End Sub

    Private Sub CheckBox13_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox13.CheckedChanged
        ' When CheckBox13 is on, CheckBox12 is forced on and locked. Turning CheckBox13 off only
        ' unlocks CheckBox12 and leaves it checked until the user changes it.
        If CheckBox13.Checked = True Then
            CheckBox12.Checked = True
            CheckBox12.Enabled = False
        Else
            CheckBox12.Enabled = True
        End If

    End Sub

    Private Sub CheckBox17_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox17.CheckedChanged
        ' Same one-way exclusion, for CheckBox17 and CheckBox20.
        If CheckBox17.Checked = True Then
            CheckBox20.Checked = False
        End If
    End Sub

    Private Sub CheckBox20_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox20.CheckedChanged
        If CheckBox20.Checked = True Then
            CheckBox17.Checked = False
        End If
    End Sub

    Private Sub CheckBox23_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox23.CheckedChanged
        ' While CheckBox23 is on, ComboBox5 mirrors ComboBox4 and cannot be edited; the ComboBox4
        ' handlers keep the copy current. Turning it off keeps the copied text.
        If CheckBox23.Checked = True Then
            ComboBox5.Text = ComboBox4.Text
            ComboBox5.Enabled = False
        Else
            ComboBox5.Enabled = True
        End If

    End Sub

    Private Sub CheckBox26_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox26.CheckStateChanged
        ' Same mirroring for ComboBox7. It is handled on CheckStateChanged, which a two-state
        ' check box raises whenever Checked changes.
        If CheckBox26.Checked = True Then
            ComboBox7.Text = ComboBox4.Text
            ComboBox7.Enabled = False
        Else
            ComboBox7.Enabled = True
        End If

    End Sub

    Private Sub CheckBox31_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox31.CheckedChanged
        refLabel3()
    End Sub

    Private Sub CheckBox32_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox32.CheckedChanged
        refLabel3()
    End Sub

    Private Sub CheckBox33_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox33.CheckedChanged
        refLabel3()
    End Sub


    Private Sub CheckBox34_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox34.CheckedChanged
        refLabel3()
    End Sub

    Private Sub CheckBox35_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox35.CheckedChanged
        refLabel3()
    End Sub

    Private Sub CheckBox36_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox36.CheckedChanged
        refLabel3()
    End Sub

    Private Sub CheckBox37_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox37.CheckedChanged
        refLabel3()
    End Sub

    Private Sub CheckBox38_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox38.CheckedChanged
        refLabel3()
    End Sub

    Private Sub CheckBox39_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox39.CheckedChanged
        refLabel3()
    End Sub

    Private Sub CheckBox40_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox40.CheckedChanged
        refLabel3()
    End Sub

    ''' <summary>
    ''' Click, not CheckedChanged, is handled here. Click has already toggled the box, so it is
    ''' forced back to True and clicking a checked box leaves it checked. Together with CheckBox42
    ''' and CheckBox43 this keeps exactly one of the three on. Setting Checked in code raises no
    ''' Click, so the handlers do not trigger each other.
    ''' </summary>
    Private Sub CheckBox41_Click(sender As Object, e As EventArgs) Handles CheckBox41.Click
        CheckBox41.Checked = True
        CheckBox42.Checked = False
        CheckBox43.Checked = False
    End Sub

    Private Sub CheckBox42_Click(sender As Object, e As EventArgs) Handles CheckBox42.Click
        CheckBox41.Checked = False
        CheckBox42.Checked = True
        CheckBox43.Checked = False
    End Sub

    Private Sub CheckBox43_Click(sender As Object, e As EventArgs) Handles CheckBox43.Click
        CheckBox41.Checked = False
        CheckBox42.Checked = False
        CheckBox43.Checked = True
    End Sub

    ''' <summary>
    ''' Runs setTextBackcolor on each of RichTextBox1 through RichTextBox68 in turn; a new box of
    ''' this kind must be added here to be included.
    ''' </summary>
    Private Sub checkText()
        setTextBackcolor(RichTextBox1)
        setTextBackcolor(RichTextBox2)
        setTextBackcolor(RichTextBox3)
        setTextBackcolor(RichTextBox4)
        setTextBackcolor(RichTextBox5)
        setTextBackcolor(RichTextBox6)
        setTextBackcolor(RichTextBox7)
        setTextBackcolor(RichTextBox8)
        setTextBackcolor(RichTextBox9)
        setTextBackcolor(RichTextBox10)
        setTextBackcolor(RichTextBox11)
        setTextBackcolor(RichTextBox12)
        setTextBackcolor(RichTextBox13)
        setTextBackcolor(RichTextBox14)
        setTextBackcolor(RichTextBox15)
        setTextBackcolor(RichTextBox16)
        setTextBackcolor(RichTextBox17)
        setTextBackcolor(RichTextBox18)
        setTextBackcolor(RichTextBox19)
        setTextBackcolor(RichTextBox20)
        setTextBackcolor(RichTextBox21)
        setTextBackcolor(RichTextBox22)
        setTextBackcolor(RichTextBox23)
        setTextBackcolor(RichTextBox24)
        setTextBackcolor(RichTextBox25)
        setTextBackcolor(RichTextBox26)
        setTextBackcolor(RichTextBox27)
        setTextBackcolor(RichTextBox28)
        setTextBackcolor(RichTextBox29)
        setTextBackcolor(RichTextBox30)
        setTextBackcolor(RichTextBox31)
        setTextBackcolor(RichTextBox32)
        setTextBackcolor(RichTextBox33)
        setTextBackcolor(RichTextBox34)
        setTextBackcolor(RichTextBox35)
        setTextBackcolor(RichTextBox36)
        setTextBackcolor(RichTextBox37)
        setTextBackcolor(RichTextBox38)
        setTextBackcolor(RichTextBox39)
        setTextBackcolor(RichTextBox40)
        setTextBackcolor(RichTextBox41)
        setTextBackcolor(RichTextBox42)
        setTextBackcolor(RichTextBox43)
        setTextBackcolor(RichTextBox44)
        setTextBackcolor(RichTextBox45)
        setTextBackcolor(RichTextBox46)
        setTextBackcolor(RichTextBox47)
        setTextBackcolor(RichTextBox48)
        setTextBackcolor(RichTextBox49)
        setTextBackcolor(RichTextBox50)
        setTextBackcolor(RichTextBox51)
        setTextBackcolor(RichTextBox52)
        setTextBackcolor(RichTextBox53)
        setTextBackcolor(RichTextBox54)
        setTextBackcolor(RichTextBox55)
        setTextBackcolor(RichTextBox56)
        setTextBackcolor(RichTextBox57)
        setTextBackcolor(RichTextBox58)
        setTextBackcolor(RichTextBox59)
        setTextBackcolor(RichTextBox60)
        setTextBackcolor(RichTextBox61)
        setTextBackcolor(RichTextBox62)
        setTextBackcolor(RichTextBox63)
        setTextBackcolor(RichTextBox64)
        setTextBackcolor(RichTextBox65)
        setTextBackcolor(RichTextBox66)
        setTextBackcolor(RichTextBox67)
        setTextBackcolor(RichTextBox68)

    End Sub

    Private Sub checkTqsl()
        ' The file name is joined to the folder with a backslash, so tqslFolderPath is expected
        ' without a trailing separator.
        Dim existTqsl As Boolean = System.IO.File.Exists(_mainForm.tqslFolderPath & "\tqsl.exe")
        ' The warning appears only when the main form's upload flag is on and the executable is
        ' absent; with the flag off, a missing file is ignored.
        If _mainForm.lotwCheckUploadAsRequested And Not existTqsl Then
            MsgBox("LoTWアップロード機能を使う場合は" + vbNewLine +
                   "TQSL.exeへのファイルパスを正しく指定してください。")
        End If
    End Sub

    ''' <summary>
    ''' Returns counter as a zero-padded string exactly figure characters long, keeping only the
    ''' lowest digits when it is longer. Example: counter 7 with figure 2 formats to "07", and its
    ''' last two characters give "07". Counter 123 with figure 2 formats to "123", and the last two
    ''' give "23". Counter -5 with figure 2 formats to "-05" and returns "05". A figure outside 1 to
    ''' 5 returns an empty string. Being Shared, it can be called without an instance of the form.
    ''' </summary>
    Friend Shared Function cntFormat(ByVal counter As Integer, ByVal figure As Integer) As String
        Dim cnt As String = ""

        Select Case figure
            Case 1
                cnt = String.Format("{0,1:0}", counter)
                cnt = cnt.Substring(cnt.Length - 1)
            Case 2
                cnt = String.Format("{0,2:00}", counter)
                cnt = cnt.Substring(cnt.Length - 2)
            Case 3
                cnt = String.Format("{0,3:000}", counter)
                cnt = cnt.Substring(cnt.Length - 3)
            Case 4
                cnt = String.Format("{0,4:0000}", counter)
                cnt = cnt.Substring(cnt.Length - 4)
            Case 5
                cnt = String.Format("{0,5:00000}", counter)
                cnt = cnt.Substring(cnt.Length - 5)
            Case Else
                cnt = ""
        End Select

        Return cnt

    End Function

    Private Sub ComboBox1_TextChanged(sender As Object, e As EventArgs) Handles ComboBox1.TextChanged
        refLabel1()
    End Sub


    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged

        ' The selected index is also the position in the main form's parallel password and email
        ' lists, so those lists must be in the same order as the combo box items.
        Dim i As Integer = ComboBox2.SelectedIndex
        Dim s() As String
        Try
            ' Each item is expected as call sign and grid joined by " _ ", e.g. "A _ B" gives s(0)
            ' "A" and s(1) "B". Without the separator s(1) throws. A SelectedIndex of -1 makes the
            ' list lookups throw. In both cases the catch shows the message, and any fields
            ' assigned before the failure, such as MyCall, keep their new values.
            s = Split(ComboBox2.Text, " _ ")
            _mainForm.MyCall = s(0)
            _mainForm.MyGL = s(1)
            _mainForm.eqslPswd = _mainForm.eqslPswdList(i)
            _mainForm.clublogEmail = _mainForm.clublogEmailList(i)
            _mainForm.clublogPswd = _mainForm.clublogPswdList(i)
        Catch ex As Exception
            MsgBox("コールサインとグリッドロケータの設定が正しくありません。" + vbNewLine +
                   "正しく設定し直して下さい。")
        End Try

    End Sub

    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged

        ' A choice picked from the list updates both mirrored combo boxes when their lock boxes
        ' are on.
        If CheckBox23.Checked = True Then
            ComboBox5.Text = ComboBox4.Text
        End If

        If CheckBox26.Checked = True Then
            ComboBox7.Text = ComboBox4.Text
        End If

    End Sub

    Private Sub ComboBox4_TextChanged(sender As Object, e As EventArgs) Handles ComboBox4.TextChanged
        ' Typed text is copied only to ComboBox5; ComboBox7 follows ComboBox4 through the
        ' selection handler above and when CheckBox26 is turned on.
        If CheckBox23.Checked = True Then
            ComboBox5.Text = ComboBox4.Text
        End If
    End Sub

    Private Sub Form2_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The position is stored relative to the main form's top-left corner, as a string, e.g.
        ' dialog Left 300 and main form Left 100 store "200".
        _mainForm.SetupLeft = Convert.ToString(Me.Left - _mainForm.Left)
        _mainForm.SetupTop = Convert.ToString(Me.Top - _mainForm.Top)

        _mainForm.SetupWidth = Convert.ToString(Me.Width)
        _mainForm.SetupHeight = Convert.ToString(Me.Height)

        ' Runs after the geometry is saved, as the dialog's last action before it closes.
        _mainForm.UdpOpen()

    End Sub

End Class
