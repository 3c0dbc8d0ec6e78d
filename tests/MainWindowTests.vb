''' <summary>Form1's own jobs: the settings file, the tray, the menus, the buttons and the remarks.</summary>
Public Class MainWindowTests

    <Fact>
    Public Sub FirstStartShowsItsNoticeAndWritesTheDefaults()
        ' NewHome gets no settings here, so the start must report the missing settings file and
        ' write the defaults.
        NewHome()
        Dim f As New Form1
        Dim setupOpened As Boolean = False
        ' The dialog handler closes every dialog that opens and remembers whether any of them was
        ' Form2.
        Run(Sub() f.Show(), Sub(d)
                                setupOpened = setupOpened Or TypeOf d Is Form2
                                d.Close()
                            End Sub)
        Assert.Contains(Messages, Function(m) m.StartsWith("JT_Linker.ini が見つかりません。"))
        Assert.True(setupOpened)
        Assert.Contains("MyCall=My Call", IniText())
        Close(f)
    End Sub

    <Fact>
    Public Sub DamagedFileShowsItsNoticeAndFallsBackToTheDefaults()
        ' The file is valid except for the counter; the check on figures shows that the whole file
        ' falls back to defaults.
        NewHome(Station.Concat({"figures=4", "counter=not a number"}).ToArray())
        Dim f As New Form1
        Run(Sub() f.Show())
        Assert.Contains(Messages, Function(m) m.StartsWith("JT_Linker.ini が壊れています。"))
        ' Even the valid figures=4 gives way to the default of 3.
        Assert.Equal(3, f.figures)
        Assert.Contains("figures=3", IniText())
        Close(f)
    End Sub

    <Fact>
    Public Sub EveryKeyIsReadBackUnderTheNameItIsWritten()
        ' Some settings keys differ from their property names, e.g. NetConnectionTimeDisplayLeft
        ' is read into NetConnectionTimeLeft; Remarks2ExtList has ten entries, so index 9 is "j".
        Dim f = Start("ClockAdjTop=123", "NetConnectionTimeDisplayLeft=77", "defaultQslLettersList=N  ,J  ",
                      "defaultQslLetters=N  ", "Remarks2ExtList=a,b,c,d,e,f,g,h,i,j")
        ' No notice may appear, so every key given here was accepted.
        Assert.Empty(Messages)
        Assert.Equal("123", f.ClockAdjTop)
        Assert.Equal("77", f.NetConnectionTimeLeft)
        Assert.Equal("j", f.Remarks2ExtList(9))
        Assert.EndsWith("JT65-Log.sqlite", f.gDataSource)
        ' The letters are captured before Close so the second start can be compared with the
        ' first.
        Dim letters = f.defaultQslLetters
        Close(f)
        Assert.Contains("NetConnectionTimeDisplayLeft=77", IniText())
        Dim g As New Form1
        Run(Sub() g.Show())
        Assert.Equal(letters, g.defaultQslLetters)
        Assert.Equal("123", g.ClockAdjTop)
        Close(g)
    End Sub

    <Fact>
    Public Sub AutoTasktrayInHidesAfterStartupCountTicksAndTheTrayMenuBringsItBack()
        ' With AutoTasktrayIn on and StartupCount=3, the form is hidden and only the tray icon
        ' shows.
        Dim f = Start("AutoTasktrayIn=True", "StartupCount=3", "ClockAdjVisible=True")
        Assert.False(f.Visible)
        Assert.True(f.NotifyIcon1.Visible)
        f.タスクトレイから出すToolStripMenuItem.PerformClick()
        Assert.True(f.Visible)
        Assert.True(f.OwnedForms.OfType(Of Form3).Single().Visible)
        f.タスクトレイに入れるToolStripMenuItem.PerformClick()
        Assert.False(f.Visible)
        Assert.False(f.OwnedForms.OfType(Of Form3).Single().Visible)
        ' f3VisibleFlag remembers that the clock window was shown before the form went to the
        ' tray.
        Assert.True(f.f3VisibleFlag)
        ' Exit from the tray keeps the clock window shown for the next start.
        Run(Sub() f.終了ToolStripMenuItem.PerformClick())
        ' After exiting from the tray, the settings file still says the clock window is visible.
        Assert.Contains("ClockAdjVisible=True", IniText())
    End Sub

    <Fact>
    Public Sub QuickGuideFindsThePdfOfTheStartFolderElseSaysItIsMissing()
        Dim f = Start()
        Run(Sub() f.QuickGuideを表示ToolStripMenuItem.PerformClick())
        ' From the test's working folder, the not-found message is the only message.
        Assert.Equal({"JT_Linker_Quick_Guide.pdf が見つかりませんでした"}, Messages)
        Close(f)

        ' Started in the program's folder, where the build puts the guide, the menu hands the guide
        ' to the desktop's viewer instead. Mono 6 cannot open a document that way (mono/mono#19836):
        ' its Win32Exception is the host's limit, and no not-found message comes.
        NewHome(Station)
        ' The current folder becomes the program's base folder, where the guide is found.
        Directory.SetCurrentDirectory(AppDomain.CurrentDomain.BaseDirectory)
        Dim g As New Form1
        Run(Sub() g.Show())
        ' Record.Exception catches what the click throws through Run, instead of letting it fail
        ' the test.
        Dim ex = Record.Exception(Sub() Run(Sub() g.QuickGuideを表示ToolStripMenuItem.PerformClick()))
        Assert.Empty(Messages)
        Assert.IsType(Of ComponentModel.Win32Exception)(ex)
        Close(g)
    End Sub
    <Fact>
    Public Sub ResetSettingsStartsAgainFromTheDefaultsAndResetPositionsMovesTheWindowsBack()
        Dim f = Start("SetupLeft=300")
        f.Left = 200
        f.位置のみ初期化するToolStripMenuItem.PerformClick()
        ' Resetting positions moves the form to 0 and SetupLeft back to "50", but keeps MyCall.
        Assert.Equal(0, f.Left)
        Assert.Equal("50", f.SetupLeft)
        Assert.Equal("JA1TST", f.MyCall)
        Run(Sub() f.設定を初期化するToolStripMenuItem.PerformClick())
        Assert.Contains(Messages, Function(m) m.StartsWith("設定ファイルが削除されました。"))
        Assert.Equal("My Call", f.MyCall)
        Close(f)
    End Sub

    <Fact>
    Public Sub SaveSettingsMakesATimeStampedCopyAndRestoreReadsTheChosenFile()
        Dim f = Start()
        Dim folder = Path.Combine(Environment.GetEnvironmentVariable("XDG_DATA_HOME"), "MIDEVO", "JT_Linker")
        Run(Sub() f.設定ファイルに保存するToolStripMenuItem.PerformClick())
        ' Single requires exactly one time-stamped copy; the pattern asks for eight digits, an
        ' underscore and six digits.
        Dim copy = Directory.GetFiles(folder, "JT_Linker_*.ini").Single()
        Assert.Matches("JT_Linker_\d{8}_\d{6}\.ini$", copy)
        ' The copy is edited so that the restored value differs from the current one.
        File.WriteAllText(copy, File.ReadAllText(copy).Replace("MyCall=JA1TST", "MyCall=JA2BAK"))
        ' The user types the saved file's name into the open dialog and opens it.
        Run(Sub() f.設定ファイルから復元するToolStripMenuItem1.PerformClick(),
            Sub(d)
                ' The open dialog's combo box showing "JT_Linker.ini" gets the copy's full path
                ' before OK is pressed.
                d.Controls.OfType(Of ComboBox)().First(Function(c) c.Text = "JT_Linker.ini").Text = copy
                d.AcceptButton.PerformClick()
            End Sub)
        Assert.Contains(Messages, Function(m) m.StartsWith("以下のファイルから設定を復元します。"))
        Assert.Equal("JA2BAK", f.MyCall)
        ' Restoring also writes the restored values into the settings file.
        Assert.Contains("MyCall=JA2BAK", IniText())
        Close(f)
    End Sub

    <Fact>
    Public Sub ExitClosesThroughFormClosingWhichWritesTheSettings()
        Dim f = Start()
        ' figures is changed only in memory, so the value in the file shows that exiting went
        ' through the settings write.
        f.figures = 5
        Run(Sub() f.終了ToolStripMenuItem.PerformClick())
        Assert.True(f.IsDisposed)
        Assert.Contains("figures=5", IniText())
    End Sub

    <Fact>
    Public Sub TestFillsASampleQsoClearEmptiesItAndSetupOpensTheDialog()
        Dim f = Start()
        f.Button3.PerformClick()
        Assert.StartsWith("JA2QR", f.TextBox1.Text)
        Assert.NotEqual("", f.TextBox6.Text)
        f.Button4.PerformClick()
        Assert.Equal("", f.TextBox1.Text)
        Assert.Equal("", f.TextBox6.Text)
        Dim opened As Form = Nothing
        Run(Sub() f.Button2.PerformClick(), Sub(d)
                                               opened = d
                                               d.Close()
                                           End Sub)
        Assert.IsType(Of Form2)(opened)
        Close(f)
    End Sub

    <Fact>
    Public Sub SendSaveAndSaveMsgBoxesInterlockAndAreKept()
        Dim f = Start()
        ' Checking CheckBox2 unchecks CheckBox3, and unchecking CheckBox1 disables CheckBox2.
        f.CheckBox2.Checked = True
        Assert.False(f.CheckBox3.Checked)
        f.CheckBox1.Checked = False
        Assert.False(f.CheckBox2.Enabled)
        Close(f)
        ' A second start must read back all three states, including the disabled CheckBox3.
        Dim g As New Form1
        Run(Sub() g.Show())
        Assert.False(g.CheckBox1.Checked)
        Assert.True(g.CheckBox2.Checked)
        Assert.False(g.CheckBox3.Checked)
        Assert.False(g.CheckBox3.Enabled)
        Close(g)
    End Sub

    <Fact>
    Public Sub ClicksStepTheLettersTheModeColourTheTimeZoneAndTheNameAndQthSources()
        ' Each click on TextBox10 steps through J, N and E, padded to six characters, so three
        ' clicks from J return to J.
        Dim f = Start("defaultQslLettersList=J  ,N  ,E  ", "UTCJST=(UTC)")
        Click(f.TextBox10)
        Assert.Equal("N     ", f.TextBox10.Text)
        Click(f.TextBox10)
        Click(f.TextBox10)
        Assert.Equal("J     ", f.TextBox10.Text)

        ' Clicks on Label7 switch TextBox7's colour between white and yellow.
        Click(f.Label7)
        Assert.Equal(Drawing.Color.White, f.TextBox7.BackColor)
        Click(f.Label7)
        Assert.Equal(Drawing.Color.Yellow, f.TextBox7.BackColor)

        f.TextBox2.Text = "26/12/14"
        f.TextBox3.Text = "23:30U"
        ' The expected local time is computed in the test's own time zone, the same one the form
        ' converts with.
        Dim local = New DateTime(2026, 12, 14, 23, 30, 0, DateTimeKind.Utc).ToLocalTime()
        ' Label10 cycles (UTC), (JST), (EXT), back to (UTC); returning to UTC restores "23:30U".
        Click(f.Label10)
        Assert.Equal("(JST)", f.Label10.Text)
        Assert.Equal(local.ToString("yy/MM/dd"), f.TextBox2.Text)
        Assert.Equal(local.ToString("HH:mm") & "J", f.TextBox3.Text)
        Click(f.Label10)
        Assert.Equal("(EXT)", f.Label10.Text)
        Click(f.Label10)
        Assert.Equal("(UTC)", f.Label10.Text)
        Assert.Equal("23:30U", f.TextBox3.Text)
        ' An empty date box leaves the time as it is, and the timer runs on.
        f.TextBox2.Text = ""
        Click(f.Label10)
        Assert.Equal("(JST)", f.Label10.Text)
        Assert.Equal("23:30U", f.TextBox3.Text)
        Assert.True(f.Timer1.Enabled)

        ' Label15 cycles through three sources and Label16 through four.
        For Each expected In {"(WebData)", "(Auto)", "(Hamlog)"}
            Click(f.Label15)
            Assert.Equal(expected, f.Label15.Text)
        Next
        For Each expected In {"(WebData)", "(Auto, Ctry 1st)", "(Auto, Addr 1st)", "(Hamlog)"}
            Click(f.Label16)
            Assert.Equal(expected, f.Label16.Text)
        Next
        Close(f)
    End Sub

    <Fact>
    Public Sub RemarksCarryTheCounterTheAzimuthAndDistanceAndTheMacros()
        ' The rig list has twenty entries, rig0 to rig19.
        Dim rigs = String.Join(",", Enumerable.Range(0, 20).Select(Function(i) "rig" & i))
        ' Counter 7 with three figures and the "CQ-" prefix gives "CQ-007"; azimuth and distance
        ' go only into the second remark.
        Dim f = Start("useCounter=True", "checkRemarks1=True", "checkRemarks2=False", "preFix=CQ-", "figures=3", "counter=7",
                      "useAzDistance=True", "checkAzDQTH=False", "checkAzDRemarks1=False", "checkAzDRemarks2=True",
                      "Remarks1List=%Rig_Info% %Ant2%,b,c,d,e,f,g,h", "Remarks2List=73,b,c,d,e,f,g,h",
                      "RigAndAntList=" & rigs, "AntNoList=a1,a2,a3,a4,a5,a6")
        f.ComboBox1.SelectedIndex = 0
        f.ComboBox2.SelectedIndex = 0
        f.TextBox6.Text = "14.074"
        f.TextBox8.Text = "PM85"
        ' Closing the setup dialog sets the remarks again.
        Run(Sub() f.Button2.PerformClick(), Sub(d) d.Close())
        ' The first remark shows the counter followed by the expanded macros, "rig7 a2".
        Assert.Equal("CQ-007 rig7 a2", f.Label11.Text)
        ' The second remark starts with azimuth and distance, then its own text, "73".
        Assert.Matches("^\d+deg \d+km 73$", f.Label12.Text)
        Assert.StartsWith(f.AzDist, f.Label12.Text)
        Assert.NotEqual("", f.AzDist)
        Close(f)
    End Sub
End Class
