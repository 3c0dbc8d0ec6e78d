''' <summary>
''' A settings window for clock adjustment, owned by Form1, whose ClockAdj* string fields it reads
''' into its controls on load and writes back on closing; the check box handlers also write to those
''' fields at once. Two buttons step the system time one second back or forward through TimeString.
''' A log header can be written into the file named by the owner's ClockAdjLogfilePath. CheckBox1
''' stops and restarts the owner's Timer1 around its changes. Every handler casts Me.Owner to Form1,
''' so the form must be shown with a Form1 owner.
''' </summary>
Public Class Form3

    Private f1 As Form1

    Private Sub Form3_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        f1 = CType(Me.Owner, Form1)
        ' Position is stored as an offset from the owner's corner, so the window follows Form1
        ' wherever it is. For example, Form1 at Left 100 with ClockAdjLeft "50" gives Left 150.
        Me.Left = f1.Left + Convert.ToInt32(f1.ClockAdjLeft)                 ' Form表示位置
        Me.Top = f1.Top + Convert.ToInt32(f1.ClockAdjTop)
        Me.Width = Convert.ToInt32(f1.ClockAdjWidth)                     ' Form表示サイズ
        Me.Height = Convert.ToInt32(f1.ClockAdjHeight)

        ' The settings read from the settings file, which the DT processes read from here and
        ' FormClosing writes back.
        CheckBox1.Checked = (f1.ClockAdjEnable = "True")
        ' Convert.ToString of a Boolean in FormClosing and the click handlers yields "True" or
        ' "False", which matches this exact-string test; any other stored text leaves the box
        ' unchecked.
        CheckBox2.Checked = (f1.ClockAdjReset = "True")
        CheckBox3.Checked = (f1.ClockAdjCreateLog = "True")
        ComboBox1.Text = f1.ClockAdjThMin
        ComboBox2.Text = f1.ClockAdjThMax
        ComboBox3.Text = f1.ClockAdjUseMin
        ComboBox4.Text = f1.ClockAdjUseMax
        ComboBox5.Text = f1.ClockAdjSampleMin
        ComboBox6.Text = f1.ClockAdjSampleMax
        ComboBox7.Text = f1.ClockAdjDToffset

    End Sub

    Private Sub Form3_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing


        f1 = CType(Me.Owner, Form1)

        'フォームの座標とサイズ
        f1.ClockAdjLeft = Convert.ToString(Me.Left - f1.Left)
        f1.ClockAdjTop = Convert.ToString(Me.Top - f1.Top)
        f1.ClockAdjWidth = Convert.ToString(Me.Width)
        f1.ClockAdjHeight = Convert.ToString(Me.Height)
        f1.ClockAdjEnable = Convert.ToString(CheckBox1.Checked)
        f1.ClockAdjReset = Convert.ToString(CheckBox2.Checked)
        f1.ClockAdjThMin = ComboBox1.Text
        f1.ClockAdjThMax = ComboBox2.Text
        f1.ClockAdjUseMin = ComboBox3.Text
        f1.ClockAdjUseMax = ComboBox4.Text
        f1.ClockAdjSampleMin = ComboBox5.Text
        f1.ClockAdjSampleMax = ComboBox6.Text
        f1.ClockAdjDToffset = ComboBox7.Text
        f1.ClockAdjCreateLog = Convert.ToString(CheckBox3.Checked)


    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' 1秒戻す(Clock adjust)
        Dim time0 As DateTime = DateTime.Parse("0:0:1")
        Dim sabun0 As New TimeSpan()
        ' The time-only parse gives today at 00:00:01, so the span is the current time of day less
        ' one second. At 12:00:05 it is 12:00:04, and assigning that to TimeString sets the system
        ' clock to it.
        sabun0 = DateTime.Now.Subtract(time0)
        TimeString = sabun0.ToString()

    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        'Clockを1秒進める(Clock adjust)
        Dim time0 As DateTime = DateTime.Parse("0:0:0")
        Dim time1 As DateTime = DateTime.Parse("0:0:1")
        Dim sabun0 As New TimeSpan()
        Dim sabun1 As New TimeSpan()


        sabun0 = time1.Subtract(time0)
        ' Subtracting today's midnight gives the time of day, and adding the one-second span moves
        ' it forward. For example, 12:00:05 becomes 12:00:06.
        sabun1 = DateTime.Now.Subtract(time0)
        sabun1 = sabun1.Add(sabun0)
        TimeString = sabun1.ToString()

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        clearLog()
    End Sub

    Public Sub clearLog()
        '               EnCode setting fot TextWriter
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
        Dim f1 As Form1
        f1 = CType(Me.Owner, Form1)

        Dim current_date As String = DateTime.Now.ToString("[yyyy/MM/dd HH:mm:ss]")

        ' Ncounter is set to 0 whether or not a log is written.
        f1.Ncounter = 0                                 ' Ncounter reset
        If f1.ClockAdjCreateLog = "True" Then                    ' Create Log File

            ' WriteAllText replaces any existing file content with a single timestamp line in
            ' Shift_JIS.
            System.IO.File.WriteAllText(f1.ClockAdjLogfilePath, current_date & vbNewLine, enc)

        End If
        ' The text box restarts with the timestamp followed by a legend of the flag characters.
        TextBox1.Text = current_date & "            [Flag:  0= Normal  +/-= Adjust Clock  @= Less than Minimum Samples  X= Over Range  T= TX]"    ' ClearLog
    End Sub

    ''' <summary>
    ''' This runs the same steps as clearLog except that it leaves TextBox1 unchanged.
    ''' </summary>
    Private Sub createLogFile()
        '               EnCode setting fot TextWriter
        Dim enc As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")
        Dim f1 As Form1
        f1 = CType(Me.Owner, Form1)

        Dim current_date As String = DateTime.Now.ToString("[yyyy/MM/dd HH:mm:ss]")

        f1.Ncounter = 0                                 ' Ncounter reset
        If f1.ClockAdjCreateLog = "True" Then                    ' Create Log File

            System.IO.File.WriteAllText(f1.ClockAdjLogfilePath, current_date & vbNewLine, enc)

        End If
    End Sub


    Private Sub CheckBox1_Click(sender As Object, e As EventArgs) Handles CheckBox1.Click
        Dim f1 As Form1
        f1 = CType(Me.Owner, Form1)

        ' The owner's timer is paused while the settings change and restarted below with the
        ' interval taken from LogSearchInterval.
        f1.Timer1.Stop()
        f1.ClockAdjEnable = Convert.ToString(CheckBox1.Checked)
        If CheckBox1.Checked = True Then     ' Clock Adj Enable

            Label6.ForeColor = Color.Red
            Label7.ForeColor = Color.Red
            Label7.Enabled = True
            CheckBox1.ForeColor = Color.Red                         ' Checkbox color red
            Button1.Enabled = True
            Button1.BackColor = Color.LightPink
            Button2.Enabled = True
            Button2.BackColor = Color.LightPink

            If CheckBox3.Checked = True Then                    ' CHeck box is checked (create log file)
                ' A new file name is built in the same folder as the current log, as ClockAdjLog_
                ' followed by a yyyyMMddHHmmss stamp. Each enable therefore starts a separate log
                ' before clearLog writes its header.
                f1.ClockAdjLogfilePath = System.IO.Path.GetDirectoryName(f1.ClockAdjLogfilePath) & "\ClockAdjLog_" & DateTime.Now.ToString("yyyyMMddHHmmss") & ".txt"
            End If

            clearLog()                                          ' ClearLog
            System.Media.SystemSounds.Exclamation.Play()        ' beep sound
            ' The message says that Clock Adjust needs the program to be started with
            ' administrator rights, which setting the system time requires.
            MsgBox("Clock Adjust を使うには管理者権限で起動する必要が有ります。")

        Else
            ' Clock Adjust Disable Object color
            Label6.ForeColor = Color.Black
            Label7.ForeColor = Color.Black
            Label7.Enabled = False
            CheckBox1.ForeColor = Color.Black
            Button1.Enabled = False
            Button1.BackColor = Color.Beige
            Button2.Enabled = False
            Button2.BackColor = Color.Beige
            ' Disabling sets both of the owner's first-run flags back to True.
            f1.ClockAdj1stFlg = True
            f1.wsjtClockAdj1stFlg = True

        End If
        f1.Timer1.Interval = Convert.ToInt32(f1.LogSearchInterval)
        f1.Timer1.Start()

    End Sub

    Private Sub CheckBox2_Click(sender As Object, e As EventArgs) Handles CheckBox2.Click
        Dim f1 As Form1
        f1 = CType(Me.Owner, Form1)
        f1.ClockAdjReset = Convert.ToString(CheckBox2.Checked)

    End Sub

    Private Sub CheckBox3_Click(sender As Object, e As EventArgs) Handles CheckBox3.Click
        Dim f1 As Form1
        f1 = CType(Me.Owner, Form1)

        f1.ClockAdjCreateLog = Convert.ToString(CheckBox3.Checked)
        ' The file is renamed only when clock adjustment is also on. createLogFile is still called
        ' either way, but it writes only when ClockAdjCreateLog is now "True".
        If CheckBox1.Checked = True And CheckBox3.Checked = True Then         ' log file 名を更新
            f1.ClockAdjLogfilePath = System.IO.Path.GetDirectoryName(f1.ClockAdjLogfilePath) & "\ClockAdjLog_" & DateTime.Now.ToString("yyyyMMddHHmmss") & ".txt"
        End If
        createLogFile()                                     ' Create New Log file
    End Sub
End Class
