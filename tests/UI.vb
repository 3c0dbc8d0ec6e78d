Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's forms on the test thread: answers the modal dialogs that a step opens and
''' gives each test its own settings folder (XDG_DATA_HOME is Mono's LocalApplicationData).
''' </summary>
Public Module UI
    ''' <summary>The texts of the message boxes answered by the last Run.</summary>
    Public Messages As New List(Of String)

    ''' <summary>
    ''' Runs action while a timer answers each modal dialog: a message box with its default button
    ''' (or with what answer gives for its text), any other dialog through handle, which must close it.
    ''' A handler that opens another modal dialog must post that step (BeginInvoke), as the user's
    ''' click would be, so that the timer goes on answering.
    ''' </summary>
    Public Sub Run(action As Action, Optional handle As Action(Of Form) = Nothing, Optional answer As Func(Of String, DialogResult) = Nothing)
        Messages.Clear()
        Dim failure As Exception = Nothing
        Using t As New Timer With {.Interval = 100}
            AddHandler t.Tick,
                Sub()
                    ' Only the innermost modal dialog is answered: the others wait behind it.
                    Dim f = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Modal AndAlso Not x.IsDisposed AndAlso x.Visible)
                    If f Is Nothing Then Return
                    If f.GetType().Name = "MessageBoxForm" Then
                        Dim text = CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
                        Messages.Add(text)
                        If answer IsNot Nothing Then
                            f.DialogResult = answer(text)
                        Else
                            f.AcceptButton.PerformClick()
                        End If
                    ElseIf handle IsNot Nothing Then
                        Try
                            handle(f)
                        Catch ex As Exception
                            If failure Is Nothing Then failure = ex
                            f.Close()
                        End Try
                    Else
                        f.Close()
                    End If
                End Sub
            t.Start()
            action()
        End Using
        If failure IsNot Nothing Then Throw New Exception("a dialog handler failed", failure)
    End Sub

    ''' <summary>
    ''' Runs action and collects the messages of the Form7 windows that it shows: a second thread
    ''' reads them, since the program blocks its own thread while a notice is up.
    ''' </summary>
    Public Function Notices(action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim done As Boolean = False
        Dim watcher As New Threading.Thread(
            Sub()
                While Not done
                    Try
                        For Each n In Application.OpenForms.OfType(Of Form7)().ToList()
                            If n.Label1.Text <> "" AndAlso Not seen.Contains(n.Label1.Text) Then SyncLock seen : seen.Add(n.Label1.Text) : End SyncLock
                        Next
                    Catch ex As InvalidOperationException
                    End Try
                    Threading.Thread.Sleep(20)
                End While
            End Sub)
        watcher.Start()
        Run(action)
        done = True
        watcher.Join()
        Return seen
    End Function

    ''' <summary>Lets the forms' timers and events run for ms milliseconds, or until until() holds.</summary>
    Public Sub Pump(ms As Integer, Optional handle As Action(Of Form) = Nothing, Optional answer As Func(Of String, DialogResult) = Nothing,
                    Optional until As Func(Of Boolean) = Nothing)
        Run(Sub()
                Dim sw = Diagnostics.Stopwatch.StartNew()
                While sw.ElapsedMilliseconds < ms AndAlso Not (until IsNot Nothing AndAlso until())
                    Application.DoEvents()
                    Threading.Thread.Sleep(10)
                End While
            End Sub, handle, answer)
    End Sub

    ''' <summary>
    ''' A new settings folder; with ini lines, a settings file in it. Returns the folder that holds
    ''' JT_Linker.ini.
    ''' </summary>
    Public Function NewHome(ParamArray ini() As String) As String
        Dim home As String = NewFolder("jtl-test-")
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", home)
        Dim folder As String = Path.Combine(home, "MIDEVO", "JT_Linker")
        Directory.CreateDirectory(folder)
        Directory.SetCurrentDirectory(home)
        If ini.Length > 0 Then File.WriteAllLines(Path.Combine(folder, "JT_Linker.ini"), ini)
        Return folder
    End Function

    ''' <summary>Settings that skip the first-start setup: a callsign, grid and location.</summary>
    Public ReadOnly Station() As String = {"MyCall=JA1TST", "MyGL=PM95", "lotwLocation=Tokyo",
        "MyCallList=JA1TST", "MyGlList=PM95", "lotwLocationList=Tokyo", "LogSearchInterval=200"}

    ''' <summary>Shows Form1 as the program starts it and lets its start-up timer run.</summary>
    Public Function Start(ParamArray ini() As String) As Form1
        NewHome(Station.Concat(ini).ToArray())
        Dim f As New Form1
        Run(Sub() f.Show())
        Pump(3000)
        Return f
    End Function

    ''' <summary>Closes Form1 as the user does: FormClosing writes the settings file.</summary>
    Public Sub Close(f As Form1)
        Run(Sub() f.Close())
    End Sub
    ''' <summary>Clicks a control that has no PerformClick, such as a label or a text box.</summary>
    Public Sub Click(c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>The settings file of the current test's folder.</summary>
    Public Function IniText() As String
        Return File.ReadAllText(Path.Combine(Environment.GetEnvironmentVariable("XDG_DATA_HOME"), "MIDEVO", "JT_Linker", "JT_Linker.ini"))
    End Function
    ''' <summary>A new empty folder under the temporary folder, its name starting with prefix.</summary>
    Public Function NewFolder(prefix As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), prefix & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function
End Module
