''' <summary>
''' The setup dialog (Form2) as Form1's Setup button opens it, with its helper dialogs Form5 and
''' Form8, and Form4, the window-position check.
''' </summary>
Public Class SetupTests

    ''' <summary>
    ''' Opens Setup and takes the steps on it one at a time, as a user clicks; a step may open a
    ''' nested dialog, which other answers. Setup closes after the last step if no step closed it.
    ''' </summary>
    Private Shared Sub Setup(f As Form1, steps() As Action(Of Form2), Optional other As Action(Of Form) = Nothing)
        ' State shared by the timer ticks: nextStep is the index of the next step to post, busy is
        ' set while a posted step is still running, and failure holds the exception of the step
        ' that threw.
        Dim nextStep = 0
        Dim busy = False
        Dim failure As Exception = Nothing
        ' Run calls the handler for the innermost visible modal form about every 100 ms, and it
        ' returns only when the click that opened Setup returns.
        Run(Sub() f.Button2.PerformClick(),
            Sub(d)
                If TypeOf d Is Form2 Then
                    ' A tick that comes while a step is still running and finds Setup innermost
                    ' does nothing. A tick that finds a nested dialog innermost goes to the other
                    ' branch instead.
                    If busy Then Return
                    ' Setup is closed once every step has run or once a step has thrown. This ends
                    ' the modal loop that Button2's click entered.
                    If nextStep >= steps.Length Or failure IsNot Nothing Then
                        d.Close()
                        Return
                    End If
                    Dim st = steps(nextStep)
                    nextStep += 1
                    busy = True
                    ' The step is posted, not run inside the tick. A step that opens a nested
                    ' modal dialog then hands control back to the message loop, and the timer goes
                    ' on answering. If a step closes Setup itself, no later tick sees a Form2.
                    d.BeginInvoke(Sub()
                                      Try
                                          st(DirectCast(d, Form2))
                                      Catch ex As Exception
                                          failure = ex
                                      Finally
                                          ' busy is cleared even when the step throws, so the next
                                          ' tick reaches the failure check and closes Setup.
                                          busy = False
                                      End Try
                                  End Sub)
                ElseIf other IsNot Nothing Then
                    ' Nested dialogs such as Form5 and Form8 go to other, which must close them.
                    ' Without other, they are closed with no answer.
                    other(d)
                Else
                    d.Close()
                End If
            End Sub)
        ' The step's exception is raised again on the test thread after Run has returned, so the
        ' test fails with it as the inner exception.
        If failure IsNot Nothing Then Throw New Exception("a setup step failed", failure)
    End Sub

    ''' <summary>Brings the tab that holds c to the front, as the user does before using it.</summary>
    Private Shared Sub ShowTab(c As Control)
        ' This walks up from c to its nearest TabPage ancestor. A control that is on no tab page
        ' leaves p as Nothing, and no tab is selected.
        Dim p = c.Parent
        While p IsNot Nothing AndAlso Not TypeOf p Is TabPage
            p = p.Parent
        End While
        ' This assumes the page's parent is its TabControl.
        If p IsNot Nothing Then DirectCast(p.Parent, TabControl).SelectedTab = DirectCast(p, TabPage)
    End Sub

    <Fact>
    Public Sub SetupLoadsEveryTabAndOkWritesThemBack()
        ' useCounter with counter 7 and figures 3 makes the counter label "X-007": the prefix,
        ' then the counter padded to three digits.
        Dim f = Start("preFix=X-", "Decoder5Name=My JTDX", "Remarks1List=a1,a2,a3,a4,a5,a6,a7,a8", "RigAndAntList=r0,r1,r2,r3,r4,r5,r6,r7,r8,r9,r10,r11,r12,r13,r14,r15,r16,r17,r18,r19",
                      "DownloadMembershipFiles=10", "eqslLastUploaded=3 Years", "UdpPort=2444", "useCounter=True", "counter=7", "figures=3",
                      "useAzDistance=True")
        ' The main window's grid box is changed before Setup opens, yet the callsign row read
        ' below still shows the station's PM95.
        f.TextBox8.Text = "PM85"
        Dim seen As New List(Of String)
        Setup(f, {Sub(d)
                     ' The order of reads matches the expected list: prefix, decoder name, first
                     ' remark, the rig entry shown (r3), eQSL upload period, UDP port, CheckBox42,
                     ' callsign row and counter label.
                     seen.AddRange({d.TextBox1.Text, d.TextBox3.Text, d.RichTextBox1.Text, d.RichTextBox40.Text, d.ComboBox4.Text,
                                    d.NumericUpDown1.Value.ToString(), d.CheckBox42.Checked.ToString(), d.ComboBox2.Text, d.Label4.Text})
                     ' Label6 is recorded as "AzDist" only if it equals the main window's AzDist
                     ' and that text ends in "km ". This keeps a distance that depends on the
                     ' grids out of the expected list.
                     seen.Add(If(d.Label6.Text = f.AzDist AndAlso f.AzDist.EndsWith("km "), "AzDist", d.Label6.Text))
                     d.TextBox1.Text = "Y-"
                     d.RichTextBox1.Text = "hello"
                     ' RichTextBox41 is checked below as RigAndAntList(4).
                     d.RichTextBox41.Text = "7M rig"
                     ' A CheckBox has no PerformClick, so Click raises its OnClick.
                     Click(d.CheckBox43)
                     d.CheckBox24.Checked = True
                     ' Button1 is OK: it applies the boxes to Form1 and closes Setup, so no later
                     ' step runs.
                     d.Button1.PerformClick()
                 End Sub})
        Assert.Equal({"X-", "My JTDX", "a1", "r3", "3 Years", "2444", "True", "JA1TST _ PM95 _ Tokyo", "X-007", "AzDist"}, seen)
        Assert.Equal("Y-", f.preFix)
        Assert.Equal("hello", f.Remarks1List(0))
        ' The first remark also fills the first item of the main window's ComboBox1.
        Assert.Equal("hello", f.ComboBox1.Items(0))
        Assert.Equal("7M rig", f.RigAndAntList(4))
        Assert.Equal(30, f.DownloadMembershipFiles)
        Assert.True(f.allowInternetAccess)
        ' Closing the main window writes the settings file. The file is then read to confirm that
        ' OK's values persist.
        Close(f)
        Dim ini = IniText()
        Assert.Contains("preFix=Y-", ini)
        Assert.Contains("allowInternetAccess=True", ini)
        Assert.Contains("DownloadMembershipFiles=30", ini)
    End Sub

    <Fact>
    Public Sub CancelLeavesTheSettingsAndABadCallsignChoiceKeepsTheDialogOpen()
        Dim f = Start("preFix=X-")
        Dim stayedOpen As Boolean = False
        Dim lettersKeptOpen As Boolean = False
        Setup(f, {Sub(d)
                      ' An empty counter and letter box: a message, and nothing is applied.
                      d.TextBox1.Text = "Y-"
                      d.TextBox2.Text = ""
                      d.TextBox34.Text = ""
                      d.Button1.PerformClick()
                  End Sub,
                  Sub(d)
                      ' Setup is still visible and the new prefix was not applied.
                      lettersKeptOpen = d.Visible And f.preFix = "X-"
                      ' The counter and letter are valid now, but the callsign rows are cleared.
                      ' OK then fails the callsign check, and Setup stays open a second time.
                      d.TextBox2.Text = "0"
                      d.TextBox34.Text = "N"
                      d.ComboBox2.Items.Clear()
                      d.Button1.PerformClick()
                  End Sub,
                  Sub(d)
                      stayedOpen = d.Visible
                      ' Button5 closes Setup without applying anything, so preFix keeps X-.
                      d.Button5.PerformClick()
                  End Sub})
        Assert.True(lettersKeptOpen)
        Assert.True(stayedOpen)
        ' The messages are matched by their opening text only.
        Assert.Contains(Messages, Function(m) m.StartsWith("カウンターと桁数には数字を"))
        Assert.Contains(Messages, Function(m) m.StartsWith("コールサインとグリッドロケータの設定が正しくありません。"))
        Assert.Equal("X-", f.preFix)
        Close(f)
    End Sub

    <Fact>
    Public Sub HqxFolderButtonSetsTheDatabaseAndReadsIt()
        ' This is a new empty folder, so no database exists in it.
        Dim dir = NewFolder("hqx-")
        Dim f = Start()
        Dim box As String = Nothing
        ' The user picks the folder in the folder dialog; it holds no database, so the box is emptied.
        Setup(f, {Sub(d)
                      ShowTab(d.Button7)
                      d.TextBox15.Text = dir
                      ' Button7 opens a folder dialog. The third argument to Setup answers it
                      ' through its AcceptButton.
                      d.Button7.PerformClick()
                  End Sub,
                  Sub(d)
                      ' This is read in a later step, after the folder dialog has closed.
                      box = d.TextBox15.Text
                      d.Button5.PerformClick()
                  End Sub}, Sub(d) d.AcceptButton.PerformClick())
        ' The log path is the chosen folder plus \JT65-Log.sqlite, and the data source is built
        ' from that path even though the file does not exist.
        Assert.Equal(dir & "\JT65-Log.sqlite", f.filePathHqxLog)
        Assert.Equal("Data Source=" & dir & "\JT65-Log.sqlite", f.gDataSource)
        Assert.Equal("", box)
        Close(f)
    End Sub

    <Fact>
    Public Sub CallsignListEditorAddsChangesAndRemovesRowsWithMaskedPasswords()
        Dim f = Start()
        Dim offered As New List(Of String)
        Dim masked As String = Nothing
        ' The first step opens the callsign list editor (Form5). The other action below fills it
        ' and closes it.
        Setup(f, {Sub(d) d.Button4.PerformClick(),
                  Sub(d)
                      ' Read after the editor has closed, so ComboBox2 already holds the edited
                      ' list, in the format "callsign _ grid _ location".
                      offered.AddRange(d.ComboBox2.Items.Cast(Of String)())
                      d.Button5.PerformClick()
                  End Sub},
              Sub(e)
                  Dim l = DirectCast(e, Form5)
                  ' Each row holds six fields split on "|", and they go to boxes 1–4, 6 and 7. The
                  ' second row leaves all three passwords empty.
                  For Each row In {"JA2AAA|PM84|Nagoya|pw2|cl2|hr2", "JA3BBB|PM74|Osaka|||"}
                      Dim v = row.Split("|"c)
                      l.TextBox1.Text = v(0) : l.TextBox2.Text = v(1) : l.TextBox3.Text = v(2) : l.TextBox4.Text = v(3)
                      l.TextBox6.Text = v(4) : l.TextBox7.Text = v(5)
                      l.Button1.PerformClick()
                  Next
                  ' Row 0 is the station row from the settings file, so row 1 is the first added
                  ' row. Its password column (index 3) shows *** instead of pw2.
                  masked = CStr(l.DataGridView1.Rows(1).Cells(3).Value)
                  ' Row 1 gets a new location through Button2. Row 0, the settings file's row, is
                  ' removed with Button3, and Button4 closes the editor. The two added rows
                  ' remain, the first now in Kobe.
                  l.DataGridView1.CurrentCell = l.DataGridView1.Rows(1).Cells(0)
                  l.TextBox3.Text = "Kobe"
                  l.Button2.PerformClick()
                  l.DataGridView1.CurrentCell = l.DataGridView1.Rows(0).Cells(0)
                  l.Button3.PerformClick()
                  l.Button4.PerformClick()
              End Sub)
        Assert.Equal("***", masked)
        Assert.Equal({"JA2AAA _ PM84 _ Kobe", "JA3BBB _ PM74 _ Osaka"}, offered)
        ' eqslPswdList keeps the real password, while eqslPswdListAsterisk keeps its mask for
        ' display.
        Assert.Equal({"JA2AAA", "JA3BBB"}, f.MyCallList)
        Assert.Equal("pw2", f.eqslPswdList(0))
        Assert.Equal("***", f.eqslPswdListAsterisk(0))
        Close(f)

        ' After a restart the row with passwords is deleted: the row without any that moves up
        ' keeps none in the settings file.
        Dim g As New Form1
        ' XDG_DATA_HOME is unchanged, so this Form1 starts on the file that f wrote.
        Run(Sub() g.Show())
        Setup(g, {Sub(d) d.Button4.PerformClick(), Sub(d) d.Button5.PerformClick()},
              Sub(e)
                  Dim l = DirectCast(e, Form5)
                  ' Row 0 is now the row that has passwords, and deleting it moves the
                  ' password-less row up to index 0.
                  l.DataGridView1.CurrentCell = l.DataGridView1.Rows(0).Cells(0)
                  l.Button3.PerformClick()
                  l.Button4.PerformClick()
              End Sub)
        Close(g)
        Dim h As New Form1
        Run(Sub() h.Show())
        ' After a further restart, index 0 is empty in all three password lists, so the deleted
        ' row's values did not carry over.
        Assert.Equal({"JA3BBB"}, h.MyCallList)
        Assert.Equal({"", "", ""}, {h.eqslPswdList(0), h.clublogPswdList(0), h.hrdlogCodeList(0)})
        Close(h)
    End Sub

    <Fact>
    Public Sub DefaultQslLettersEditorAddsAndSavesTheList()
        ' QSL letter entries are three characters wide and padded with spaces, like the letters
        ' that Resend returns in the web tests.
        Dim f = Start("defaultQslLettersList=J  ,N  ")
        Setup(f, {Sub(d)
                      ShowTab(d.Button12)
                      d.Button12.PerformClick()
                  End Sub, Sub(d) d.Button5.PerformClick()},
              Sub(e)
                  Dim q = DirectCast(e, Form8)
                  q.TextBox1.Text = "E  "
                  q.Button4.PerformClick()
                  q.Button1.PerformClick()
                  q.Button2.PerformClick()
                  q.Button5.PerformClick()
              End Sub)
        Assert.Equal({"J  ", "E  "}, f.defaultQslLettersList)
        Close(f)
    End Sub

    <Fact>
    Public Sub MacroLabelsInsertAtTheCaret()
        ' The first remark is "TNX 73".
        Dim f = Start("Remarks1List=TNX 73,b,c,d,e,f,g,h")
        Dim text As String = Nothing
        Setup(f, {Sub(d)
                     ShowTab(d.RichTextBox1)
                     ' Focus and caret are set as if the user had clicked into the box. Position 4
                     ' lies between "TNX " and "73".
                     d.ActiveControl = d.RichTextBox1
                     d.RichTextBox1.Select(4, 0)
                     ' The label's macro goes in at the caret, which gives "TNX " + "%tx_pwr%" +
                     ' "73".
                     Click(d.Label58)
                     text = d.RichTextBox1.Text
                     d.Button5.PerformClick()
                 End Sub})
        Assert.Equal("TNX %tx_pwr%73", text)
        Close(f)
    End Sub

    <Fact>
    Public Sub OptionBoxesInterlockAndLotwUploadWithoutTqslWarns()
        ' LoTW upload is on, but the TQSL folder does not exist, so a warning appears while Setup
        ' opens.
        Dim f = Start("tqslFolderPath=/nowhere", "lotwCheckUploadAsRequested=True")
        Dim states As New List(Of Boolean)
        Dim warned As Boolean = False
        Setup(f, {Sub(d)
                      ' Messages still holds the boxes that Run answered while Setup was opening.
                      warned = Messages.Any(Function(m) m.StartsWith("LoTWアップロード機能を使う場合は"))
                      ' Checking CheckBox6 clears CheckBox5, giving False, True.
                      d.CheckBox5.Checked = True
                      d.CheckBox6.Checked = True
                      states.AddRange({d.CheckBox5.Checked, d.CheckBox6.Checked})
                      ' One click on CheckBox42 gives 41 False, 42 True and 43 False.
                      Click(d.CheckBox42)
                      states.AddRange({d.CheckBox41.Checked, d.CheckBox42.Checked, d.CheckBox43.Checked})
                      ' Checking CheckBox13 leaves CheckBox12 checked but disabled, giving True,
                      ' False.
                      d.CheckBox13.Checked = True
                      states.AddRange({d.CheckBox12.Checked, d.CheckBox12.Enabled})
                      d.Button5.PerformClick()
                  End Sub})
        Assert.True(warned)
        Assert.Equal({False, True, False, True, False, True, False}, states)
        Close(f)
    End Sub

    <Fact>
    Public Sub WindowOffTheScreenIsPulledBackByTheCheckDialog()
        ' The saved position lies well to the right and below the primary screen.
        NewHome(Station.Concat({"Left=5000", "Top=4000"}).ToArray())
        Dim f As New Form1
        Dim shownLeft As String = ""
        ' The dialog stays open with the old position, and the window stays there until the
        ' dialog's button moves it.
        Dim move As Action(Of Form) = Sub(d)
                                          ' Both values are taken before the button is clicked, so
                                          ' both show the old Left of 5000.
                                          shownLeft = DirectCast(d, Form4).Label2.Text & " " & f.Left
                                          DirectCast(d, Form4).Button1.PerformClick()
                                      End Sub
        ' Form4 may appear while Show runs or later from the start-up timer, so the same handler
        ' is given to both Run and Pump.
        Run(Sub() f.Show(), move)
        Pump(3000, move)
        Assert.Equal("5000 5000", shownLeft)
        Assert.InRange(f.Left, 0, Screen.PrimaryScreen.Bounds.Width - f.Width)
        Assert.InRange(f.Top, 0, Screen.PrimaryScreen.Bounds.Height - f.Height)
        Assert.Empty(Application.OpenForms.OfType(Of Form4)())
        Close(f)
    End Sub
End Class
