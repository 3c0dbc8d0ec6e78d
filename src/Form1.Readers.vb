' Reads the logs and files this form relies on: the tail lines of text logs written by other
' digital-mode programs, the QSO rows of an SQLite log table, and two reference lists downloaded
' from eQSL and LoTW, with a backup kept in case the download fails. Each text reader opens its
' log with shared read/write access, decodes it as Shift_JIS and pushes every line through a
' sliding window so that the last n lines remain. Most of these readers share the form's str
' array, so each call overwrites what the previous one left. getIniFilePath must run first,
' because the download methods build their paths from fOlderPathInidata. GLcheck validates a grid
' locator, and GLcalc turns GLcheck's output into latitude and longitude.
Imports System.Data.SQLite
Imports System.IO
Imports System.Media
Imports System.Text
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public filePathHqxLog As String
    ''' <summary>
    ''' Holds the bracketed table name that GetHQX takes from GetTableName before it queries.
    ''' </summary>
    Public TABLE_NAME As String
    ''' <summary>
    ''' Connection string handed to SQLiteConnection in GetHQX.
    ''' </summary>
    Public gDataSource As String

    Private fOlderPathAppdata As String
    Public fOlderPathInidata As String
    Private filePathInidata As String
    Private fOlderPathCurrent As String
    Private filePathCurrent As String
    Private filePathLogout As String
    Public filePathAGmemberDated As String
    Public filePathLotwUserActivity As String

    Public MyCall As String
    Public MyGL As String

    ''' <summary>
    ''' The New* fields receive the columns of each row that GetHQX reads, so after its loop they
    ''' hold the last row in the mycall ordering.
    ''' </summary>
    Public NewCALL4 As String
    Public NewQSO_DATE4 As String
    Public NewTIME_ON4 As String
    Private NewRST_SENT As String
    Private NewRST_RCVD As String
    Private NewBAND As String
    Private NewFREQ As String
    Private NewMODE As String
    Private NewGRID As String
    Private NewNAME As String
    Private NewQTH As String

    ''' <summary>
    ''' When set, GetHQX reformats the raw qrghz digits with a decimal point six places from the
    ''' right.
    ''' </summary>
    Public checkFcnv As Boolean
    ''' <summary>
    ''' When set, GetHQX passes the frequency through zeroSupFreq after any reformatting.
    ''' </summary>
    Public checkkHz As Boolean

    Public Const THW_QSL As Integer = 10
    Public Const THW_QTH As Integer = 12

    Public Const THW_Get_REMARKS2 As Integer = 114 '2022.12.11Add
    ''' <summary>
    ''' Maps a frequency string to a band name by looking only at the part before the first period.
    ''' For example, "14.074" splits to "14" and gives "20m", and "1.840" gives "160m". A value with
    ''' no period is matched whole, and any leading number not listed returns an empty string.
    ''' </summary>
    Private Function FreqToBand(a As String) As String
        Dim fb As String = ""
        Dim sFreqMHz(0 To 256) As String
        Dim sPeriod As String = "."
        ' Split replaces the preallocated array with its own result, so the declared bound of 256
        ' plays no part.
        sFreqMHz = a.Split(sPeriod)
        Dim st As String

        st = sFreqMHz(0)
        Select Case st
            Case "1"
                fb = "160m"
            Case "3"
                fb = "80m"
            Case "7"
                fb = "40m"
            Case "10"
                fb = "30m"
            Case "14"
                fb = "20m"
            Case "18"
                fb = "17m"
            Case "21"
                fb = "15m"
            Case "24"
                fb = "12m"
            Case "28"
                fb = "10m"
            Case "50"
                fb = "6m"
            Case "144"
                fb = "2m"
            Case "222"
                fb = "1.25m"
            Case "432"
                fb = "70cm"
            Case "1296"
                fb = "23cm"
            Case "2304"
                fb = "13cm"
            Case "3456"
                fb = "9cm"
            Case "5760"
                fb = "6cm"
            Case "10368"
                fb = "3cm"
            Case Else
        End Select
        Return fb
    End Function
    ''' <summary>
    ''' Refreshes the local copy of the eQSL AG member list and keeps the previous file as a .bak.
    ''' If the download fails, it restores the .bak so that an older list stays usable.
    ''' </summary>
    Public Sub getAGMemberList()
        Dim url As String = "https://www.eqsl.cc/qslcard/DownloadedFiles/AGMemberListDated.txt"

        ' The path is rebuilt here, so this method depends on fOlderPathInidata having been set by
        ' getIniFilePath.
        filePathAGmemberDated = fOlderPathInidata & "\AGMemberListDated.txt"
        Dim bakFilePathAGmemberDated As String = fOlderPathInidata & "\AGMemberListDated.bak"
        Dim fileFound As Boolean
        Dim wc As System.Net.WebClient
        fileFound = System.IO.File.Exists(filePathAGmemberDated)
        If fileFound = True Then
            ' The copy is taken before downloading, because a failed DownloadFile can leave a
            ' partial or empty target behind.
            File.Copy(filePathAGmemberDated, bakFilePathAGmemberDated, True)
        End If
        wc = New System.Net.WebClient

        Try
            wc.DownloadFile(url, filePathAGmemberDated)
        Catch ee As Exception
            ' This restore runs whenever any .bak exists, including one left by an earlier run
            ' when no current file was found this time.
            If File.Exists(bakFilePathAGmemberDated) Then
                File.Copy(bakFilePathAGmemberDated, filePathAGmemberDated, True)
            End If
            MsgBox("eQSLサイト上にAGMemberListDated.txtが見つかりません。" & vbCrLf _
                   & "あなたにアクセス権が無いか、または、" & vbCrLf _
                   & "eQSLサーバーが異常と思われます。" & vbCrLf _
                   & vbCrLf _
                   & "古いファイルを使います。" & vbCrLf _
                   & "説明： " & ee.Message, MsgBoxStyle.Critical, "例外 No." & Err.Number)
            If fileFound = True Then
                File.Copy(bakFilePathAGmemberDated, filePathAGmemberDated, True)
            Else
                MsgBox("古いファイルも無い様です。")
            End If
            ' Exit Sub still runs the Finally block, so the WebClient is disposed on both paths.
            Exit Sub
        Finally
            wc.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Returns the last n characters of the whole file decoded as Shift_JIS. It returns an empty
    ''' string when the file is missing, and the whole text when n exceeds its length.
    ''' </summary>
    Private Function GetFileAllData(filePath As String, n As Integer) As String
        Dim strLines As String

        If File.Exists(filePath) = False Then Return ""

        '#コードページを補完してから読み込む
        Dim enc As Encoding = Encoding.GetEncoding("shift_jis")

        '#ファイルを一気にstring型へ読み込み
        strLines = IO.File.ReadAllText(filePath, enc)
        Return Strings.Right(strLines, n)

    End Function
    ''' <summary>
    ''' Fills the shared str array with the last n lines of the file and returns that same array
    ''' rather than a new one.
    ''' </summary>
    Private Function GetFileData(filePath As String, n As Integer) As String()

        If File.Exists(filePath) = False Then '19/6/5
            ' When the file is missing, only the last slot is blanked, and the earlier slots keep
            ' whatever a previous reader left there.
            str(n - 1) = ""
            Return str
        End If

        '19/6/5 start
        Using fs As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            '#コードページを補完してから読み込む
            Dim enc As Encoding = Encoding.GetEncoding("shift_jis")

            Using sr As New StreamReader(fs, enc)
                ' Each line shifts the window down one slot before being stored at the end. With n
                ' = 3 and lines a, b, c, d, the array ends as b, c, d with the oldest line at
                ' index 0. A file shorter than n leaves the leading slots unchanged.
                While sr.Peek() > -1
                    For i = 0 To n - 2
                        str(i) = str(i + 1)
                    Next
                    str(n - 1) = sr.ReadLine()
                End While
            End Using
        End Using
        '19/6/5 end
        Return str '19/6/5
    End Function
    ''' <summary>
    ''' Reads every row of this station's table in the SQLite log and copies the columns of each row
    ''' into the New* fields. It returns "1" on success and an empty string when the file is missing
    ''' or any read fails.
    ''' </summary>
    Public Function GetHQX(filePath As String, n As Integer) As String
        If File.Exists(filePath) = False Then
            Return String.Empty
        End If
        Dim frq As String
        Dim additional As Integer
        Dim newFreqStr As String
        Dim command As SQLiteCommand
        Dim select_text As String

        ' The table name is rebuilt on each call from MyCall and MyGL, so a change to either
        ' selects a different table.
        TABLE_NAME = GetTableName()

        Using con As New SQLiteConnection(gDataSource)
            Try
                con.Open()

                'SELECTしてみる
                select_text = "select mycall, mygrid, mypwr, hiscall" _
                    & ", dxcc, grid, datetime, qsoduration" _
                    & ", qrghz, band, mode, sent" _
                    & ", rcvd, comment, adifexported, mixwexported" _
                    & ", eqslexported, qslsent, qslrcvd, eqslsent" _
                    & ", eqslrcvd, dateqslsent, dateqslrcvd, txqrghz" _
                    & ", name, qth, domain, qslmanager" _
                    & ", county, qslmsg, dateeqslsent, dateeqslrcvd" _
                    & ", custom, iota"
                select_text = select_text & " from " & TABLE_NAME
                select_text = select_text & " order by mycall asc"

                command = New SQLiteCommand(select_text, con)

                Dim reader As SQLiteDataReader

                reader = command.ExecuteReader()

                ' Every row overwrites the same fields, so only the last row in mycall order
                ' survives the loop.
                While reader.Read()
                    ' Characters 1 to 8 of the datetime column are taken as the date and
                    ' characters 9 to 12 as the time, which assumes a compact digit layout with no
                    ' separators.
                    NewQSO_DATE4 = Mid(reader.GetString(6), 1, 8)
                    NewTIME_ON4 = Mid(reader.GetString(6), 9, 4)
                    NewCALL4 = reader.GetString(3)
                    ' 11 and 12 are sent and rcvd in the select list above.
                    NewRST_SENT = reader.GetString(11)
                    NewRST_RCVD = reader.GetString(12)
                    ' The frequency is taken only while TextBox6 is yellow. Otherwise NewFREQ
                    ' keeps its previous value, and that value can still be passed to zeroSupFreq
                    ' below.
                    If TextBox6.BackColor = Color.Yellow Then
                        If checkFcnv Then
                            frq = reader.GetString(8)
                            additional = frq.Length
                            ' The digit string is padded or split so that its last six digits fall
                            ' after the point. "14074000" (8 digits) becomes "14.074000", "123"
                            ' becomes "0.000123", and an empty value becomes "0.000000".
                            Select Case additional
                                Case 0
                                    NewFREQ = "0.000000"
                                Case 1
                                    NewFREQ = "0.00000" & frq
                                Case 2
                                    NewFREQ = "0.0000" & frq
                                Case 3
                                    NewFREQ = "0.000" & frq
                                Case 4
                                    NewFREQ = "0.00" & frq
                                Case 5
                                    NewFREQ = "0.0" & frq
                                Case 6
                                    NewFREQ = "0." & frq
                                Case Is > 6
                                    newFreqStr = frq.Insert(additional - 6, ".")
                                    NewFREQ = newFreqStr
                            End Select
                        Else
                            NewFREQ = reader.GetString(8)
                        End If
                    End If
                    If checkkHz Then
                        NewFREQ = zeroSupFreq(NewFREQ)
                    End If

                    NewBAND = reader.GetString(9)

                    ' Mode is likewise taken only while TextBox7 is yellow.
                    If TextBox7.BackColor = Color.Yellow Then
                        ' 10 is the mode column in this select list.
                        NewMODE = reader.GetString(10)
                    End If

                    NewGRID = reader.GetString(5)

                    NewNAME = reader.GetString(24)

                    NewQTH = reader.GetString(25)

                End While
                ' Any GetString on a column that cannot be read as a string throws, which lands in
                ' the Catch below and abandons the whole read.
                reader.Close()

            Catch ex As Exception
                SystemSounds.Exclamation.Play()
                ' Button2 is the default, so pressing Enter dismisses the dialog without showing
                ' the error details.
                Dim result As DialogResult =
                MessageBox.Show("HQXログデータベースから取り込めません。" & vbCrLf _
                           & "一度もHQXログファイルが作成されていないか、HQXログファイルが壊れています。" & vbCrLf _
                           & "HQXログファイルを一旦削除した後、ログを作成してから再試行して下さい。" & vbCrLf _
                           & vbCrLf _
                           & "エラーの詳細を表示しますか？" & vbCrLf _
                           & vbCrLf _
                           & "「はい」をクリックするとエラーの詳細を表示します。" & vbCrLf _
                           & vbCrLf _
                           & "「いいえ」をクリックすると何もせずに復帰します。" & vbCrLf _
                           , "エラー",
                    MessageBoxButtons.YesNo,
                    MessageBoxIcon.Error,
                    MessageBoxDefaultButton.Button2)
                If result = DialogResult.Yes Then
                    MsgBox("HQXログデータベースから取り込めません。" & vbCrLf _
                           & "一度もHQXログファイルが作成されていないか、HQXログファイルが壊れています。" & vbCrLf _
                           & "HQXログファイルを一旦削除した後、ログを作成してから再試行して下さい。" & vbCrLf _
                           & vbCrLf _
                           & "エラーの詳細は以下の通りです。" & vbCrLf _
                           & "処理： GetHQX" & vbCrLf _
                           & "発生： " & ex.Source & vbCrLf _
                           & "トレース： " & ex.StackTrace & vbCrLf _
                           & "説明： " & ex.Message, MsgBoxStyle.Critical, "例外 No." & Err.Number)
                ElseIf result = DialogResult.No Then
                    '何もしない
                End If
                ' After a failure the log path is reset to this bare file name, and the caller
                ' gets an empty string.
                filePathHqxLog = "JT65-Log.sqlite"
                con.Close()
                Return String.Empty
            Finally
                'データベースを閉じる
                If command IsNot Nothing Then command.Dispose()
                con.Close()

            End Try

        End Using
        Return "1"

    End Function
    ''' <summary>
    ''' Builds every settings and data path under the user's local application data folder and
    ''' creates the settings folder if it is missing. When no settings file exists there but an
    ''' old-format config exists in the current directory, it copies that config across once.
    ''' File.Copy does not overwrite, and the earlier existence check is what keeps it from
    ''' throwing.
    ''' </summary>
    Private Sub getIniFilePath()
        fOlderPathAppdata = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData)
        fOlderPathInidata = fOlderPathAppdata & "\" & IniFOlderName

        IniFile = IniFileName & IniFileExt
        filePathInidata = fOlderPathInidata & "\" & IniFile
        filePathLogout = fOlderPathAppdata & "\MIDEVO\JT_Linker\JT_Linker_Log.adi"
        filePathAGmemberDated = fOlderPathInidata & "\AGMemberListDated.txt"
        filePathLotwUserActivity = fOlderPathInidata & "\LotwUserActivity.csv"

        fOlderPathCurrent = Directory.GetCurrentDirectory
        OldCfgFile = OldCfgFileName & OldCfgFileExt
        filePathCurrent = fOlderPathCurrent & "\" & OldCfgFile

        If Directory.Exists(fOlderPathInidata) = True Then
        Else
            MessageBox.Show("設定ファイル保存用フォルダ " & fOlderPathInidata & " が存在しませんので作成します")
            Directory.CreateDirectory(fOlderPathInidata)
        End If
        If File.Exists(filePathInidata) = True Then
        Else
            If File.Exists(filePathCurrent) = True Then

                MessageBox.Show("以前の形式の設定ファイル" & filePathCurrent & "をコピーします")
                File.Copy(filePathCurrent, filePathInidata) '18/12/31

            Else
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the last eight lines of the log joined with no separator. n must be at least 8,
    ''' because str(n - 8) is read.
    ''' </summary>
    Private Function GetJS8Call(filePath As String, n As Integer) As String
        If File.Exists(filePath) = False Then
            Return String.Empty
        End If
        ' A log shorter than eight lines leaves no lines of an earlier read in the result.
        Array.Clear(str, 0, n)
        Using fs As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            '#コードページを補完してから読み込む
            Dim enc As Encoding = Encoding.GetEncoding("shift_jis")

            Using sr As New StreamReader(fs, enc)
                While sr.Peek() > -1
                    For i = 0 To n - 2
                        str(i) = str(i + 1)
                    Next
                    str(n - 1) = sr.ReadLine()
                End While
            End Using
        End Using
        GetJS8Call = str(n - 8) & str(n - 7) & str(n - 6) & str(n - 5) & str(n - 4) & str(n - 3) & str(n - 2) & str(n - 1)
        Return GetJS8Call
    End Function
    ''' <summary>
    ''' Returns only the last line. Because str is not cleared first, an empty log returns whatever
    ''' line an earlier reader left in the last slot.
    ''' </summary>
    Private Function GetJT65HF(filePath As String, n As Integer) As String
        If File.Exists(filePath) = False Then
            Return String.Empty
        End If
        '1回目に開く時に開けない場合は 何もしないので JT_Linkerは起動する
        'JT_Linkerを起動している最中に JT65HFをスタートするとエラーになる
        Using fs As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            '#コードページを補完してから読み込む
            Dim enc As Encoding = Encoding.GetEncoding("shift_jis")

            Using sr As New StreamReader(fs, enc)
                While sr.Peek() > -1
                    For i = 0 To n - 2
                        str(i) = str(i + 1)
                    Next
                    str(n - 1) = sr.ReadLine()
                End While
            End Using
        End Using
        Return str(n - 1)
    End Function
    ''' <summary>
    ''' Clears the window and then joins the last eight lines in the same way as GetJS8Call, so n
    ''' must again be at least 8.
    ''' </summary>
    Private Function GetJTAlert(filePath As String, n As Integer) As String
        If File.Exists(filePath) = False Then
            Return String.Empty
        End If
        Array.Clear(str, 0, n)
        Using fs As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            '#コードページを補完してから読み込む
            Dim enc As Encoding = Encoding.GetEncoding("shift_jis")

            Using sr As New StreamReader(fs, enc)
                While sr.Peek() > -1
                    For i = 0 To n - 2
                        str(i) = str(i + 1)
                    Next
                    str(n - 1) = sr.ReadLine()
                End While
            End Using
        End Using
        GetJTAlert = str(n - 8) & str(n - 7) & str(n - 6) & str(n - 5) & str(n - 4) & str(n - 3) & str(n - 2) & str(n - 1)
        Return GetJTAlert
    End Function
    ''' <summary>
    ''' Same last-eight-lines join, applied to a JTDX log.
    ''' </summary>
    Private Function GetJTDX(filePath As String, n As Integer) As String
        If File.Exists(filePath) = False Then
            Return String.Empty
        End If
        Array.Clear(str, 0, n)
        Using fs As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            '#コードページを補完してから読み込む
            Dim enc As Encoding = Encoding.GetEncoding("shift_jis")

            Using sr As New StreamReader(fs, enc)
                While sr.Peek() > -1
                    For i = 0 To n - 2
                        str(i) = str(i + 1)
                    Next
                    str(n - 1) = sr.ReadLine()
                End While
            End Using
        End Using
        GetJTDX = str(n - 8) & str(n - 7) & str(n - 6) & str(n - 5) & str(n - 4) & str(n - 3) & str(n - 2) & str(n - 1)
        Return GetJTDX
    End Function
    ''' <summary>
    ''' Refreshes the local LoTW user activity CSV using the same backup, download and restore
    ''' sequence as getAGMemberList.
    ''' </summary>
    Public Sub getLotwUserActivity()
        Dim url As String = "https://lotw.arrl.org/lotw-user-activity.csv"

        filePathLotwUserActivity = fOlderPathInidata & "\LotwUserActivity.csv"
        Dim bakFilePathLotwUserActivity As String = fOlderPathInidata & "\LotwUserActivity.bak"
        Dim fileFound As Boolean
        Dim wc As System.Net.WebClient
        fileFound = System.IO.File.Exists(filePathLotwUserActivity)
        If fileFound = True Then
            File.Copy(filePathLotwUserActivity, bakFilePathLotwUserActivity, True)
        End If
        wc = New System.Net.WebClient

        Try
            wc.DownloadFile(url, filePathLotwUserActivity)
        Catch ee As Exception
            If File.Exists(bakFilePathLotwUserActivity) Then
                File.Copy(bakFilePathLotwUserActivity, filePathLotwUserActivity, True)
            End If
            MsgBox("LoTWサイト上にLotwUserActivity.csvが見つかりません。" & vbCrLf _
                   & "あなたにアクセス権が無いか、または、" & vbCrLf _
                   & "LoTWサーバーが異常と思われます。" & vbCrLf _
                   & vbCrLf _
                   & "古いファイルを使います。" & vbCrLf _
                   & "説明： " & ee.Message, MsgBoxStyle.Critical, "例外 No." & Err.Number)
            If fileFound = True Then
                File.Copy(bakFilePathLotwUserActivity, filePathLotwUserActivity, True)
            Else 'No old file
                MsgBox("古いファイルも無い様です。")
            End If
            Exit Sub
        Finally
            wc.Dispose()
        End Try


    End Sub
    ''' <summary>
    ''' Reads lines into the shared window until the first line containing "[END;" and returns the
    ''' line ml places before the last one read. With ml = 0 that is the stopping line itself.
    ''' </summary>
    Private Function GetMSHV(filePath As String, n As Integer, ml As Integer) As String
        If File.Exists(filePath) = False Then
            Return String.Empty
        End If
        ' "HV;YYYY/MM/DD HH:MM;FROM_CALL;avg;TO_CALL;FROM_GRID;TO_GRID;0hhhh;SNR_HH:MM;MODE;"
        Using fs As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            '#コードページを補完してから読み込む
            Dim enc As Encoding = Encoding.GetEncoding("shift_jis")

            Using sr As New StreamReader(fs, enc)
                While sr.Peek() > -1
                    For i = 0 To n - 2
                        str(i) = str(i + 1)
                    Next
                    str(n - 1) = sr.ReadLine()
                    ' The expression parses as (0 > IndexOf) = False, which is true whenever
                    ' "[END;" occurs anywhere in the line, including at position 0.
                    If 0 > str(n - 1).IndexOf("[END;") = False Then
                        Exit While 'add 200328
                    End If
                End While
            End Using
        End Using
        If n < 1 Then
            Return "-1"
        End If
        ' ml must stay below n, or the index falls under zero.
        Return str(n - 1 - ml)

    End Function
    ''' <summary>
    ''' Works like GetMSHV but keeps its window in a local nine-slot array, so concurrent calls do
    ''' not share state. n may therefore be at most 9. A missing file throws FileNotFoundException
    ''' instead of returning an empty value.
    ''' </summary>
    Private Function GetMSHVmultiThread(filePath As String, n As Integer, ml As Integer) As String()
        Dim i As Integer
        Dim s(0 To 8) As String
        If File.Exists(filePath) = False Then
            Throw New FileNotFoundException("ファイルがありません", filePath)
        End If
        ' "HV;YYYY/MM/DD HH:MM;FROM_CALL;avg;TO_CALL;FROM_GRID;TO_GRID;0hhhh;SNR_HH:MM;MODE;"
        Using fs As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            '#コードページを補完してから読み込む
            Dim enc As Encoding = Encoding.GetEncoding("shift_jis")

            Using sr As New StreamReader(fs, enc)
                While sr.Peek() > -1
                    For i = 0 To n - 2
                        s(i) = s(i + 1)
                    Next
                    s(n - 1) = sr.ReadLine()
                    If 0 > s(n - 1).IndexOf("[END;") = False Then
                        Exit While 'add 200328
                    End If
                End While
            End Using
        End Using
        ' An n below 1 yields an empty array. Otherwise the whole local window is returned.
        If n < 1 Then
            Dim s0(-1) As String
            Return s0
        End If
        Return s

    End Function

    ''' <summary>
    ''' Builds a bracket-quoted identifier from the callsign and the first four characters of the
    ''' grid, doubling any "]" so that it cannot close the identifier early. For example, MyCall
    ''' "CALL" and MyGL "AB12CD" give "[CALL_AB12]". MyGL shorter than four characters makes
    ''' Substring throw.
    ''' </summary>
    Public Function GetTableName() As String
        GetTableName = "[" & Replace(MyCall, "]", "]]") & "_" & Replace(MyGL.Substring(0, 4), "]", "]]") & "]"
    End Function

    ''' <summary>
    ''' Returns only the last line, with the same stale-value behaviour on an empty log as
    ''' GetJT65HF.
    ''' </summary>
    Private Function GetWSJT(filePath As String, n As Integer) As String
        If File.Exists(filePath) = False Then
            Return String.Empty
        End If
        Using fs As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            '#コードページを補完してから読み込む
            Dim enc As Encoding = Encoding.GetEncoding("shift_jis")

            Using sr As New StreamReader(fs, enc)
                While sr.Peek() > -1
                    For i = 0 To n - 2
                        str(i) = str(i + 1)
                    Next
                    str(n - 1) = sr.ReadLine()
                End While
            End Using
        End Using
        Return str(n - 1)
    End Function
    ''' <summary>
    ''' Clears the window and joins the last eight lines, so n must be at least 8.
    ''' </summary>
    Private Function GetWSJTX(filePath As String, n As Integer) As String
        If File.Exists(filePath) = False Then
            Return String.Empty
        End If
        Array.Clear(str, 0, n)
        Using fs As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            '#コードページを補完してから読み込む
            Dim enc As Encoding = Encoding.GetEncoding("shift_jis")

            Using sr As New StreamReader(fs, enc)
                While sr.Peek() > -1
                    For i = 0 To n - 2
                        str(i) = str(i + 1)
                    Next
                    str(n - 1) = sr.ReadLine()
                End While
            End Using
        End Using
        GetWSJTX = str(n - 8) & str(n - 7) & str(n - 6) & str(n - 5) & str(n - 4) & str(n - 3) & str(n - 2) & str(n - 1)
        Return GetWSJTX

    End Function

    ''' <summary>
    ''' Expects the seven-character array from GLcheck: index 0 is its flag and indices 1 to 6 are
    ''' upper-case field, square and subsquare characters. It returns latitude in element 0 and
    ''' longitude in element 1.
    ''' </summary>
    Private Function GLcalc(ByVal gridlocater() As Char) As Double()
        '  グリッドロケータから経緯度に変換する処理
        Dim LongLat(0 To 1) As Double
        Dim stA0, stAn0 As Integer
        stA0 = Asc("A") : stAn0 = Asc("0")
        ' Longitude is 20 degrees per field letter from -180, plus 2 per square digit, plus 2/24
        ' per subsquare letter. "PM95" padded with MM gives 15*20 - 180 + 9*2 + 12*2/24 = 139.
        LongLat(1) = (Asc(gridlocater(1)) - stA0) * 20 - 180 + (Asc(gridlocater(3)) - stAn0) * 2 _
                 + (Asc(gridlocater(5)) - stA0) * 2 / 24

        ' Latitude is 10 degrees per field letter from -90, plus 1 per digit, plus 1/24 per
        ' subsquare letter. For "PM95" padded with MM this gives 30 + 5 + 0.5 = 35.5, the centre
        ' of the square spanning 138 to 140 and 35 to 36.
        LongLat(0) = (Asc(gridlocater(2)) - stA0) * 10 - 90 + (Asc(gridlocater(4)) - stAn0) * 1 _
                 + (Asc(gridlocater(6)) - stA0) * 1 / 24

        Return LongLat
    End Function
    ''' <summary>
    ''' Validates a four- or six-character locator and returns a seven-slot array whose index 0 is
    ''' "4" or "6" on success and "0" on rejection. A rejected result may hold partly copied
    ''' characters, so callers must test index 0 first.
    ''' </summary>
    Private Function GLcheck(ChkCode() As Char) As Char()
        '  グリッドロケータか、訓練レポートコードのチェック
        Dim stA0, stR0, stX0, stAn0, stAn9, sta0l, stR0l, stX0l, stXn9 As Integer
        Dim chk As Integer
        Dim gridCode(0 To 6) As Char
        stA0 = Asc("A") : stR0 = Asc("R") : stX0 = Asc("X") '20141119 Add 大文字
        stAn0 = Asc("0") : stAn9 = Asc("9")
        sta0l = Asc("a") : stR0l = Asc("r") : stX0l = Asc("x") '20141119 Add 小文字
        stXn9 = Asc("a") - Asc("A")        '20141119 Add 小文字を大文字へ変換する差

        chk = ChkCode.Length
        Select Case chk
            Case 4
                ' A four-character locator is given the subsquare MM, which places GLcalc's result
                ' at the centre of the square.
                gridCode(0) = "4"
                gridCode(5) = "M"
                gridCode(6) = "M"
            Case 6
                gridCode(0) = "6"
                gridCode(5) = ChkCode(4)
                gridCode(6) = ChkCode(5)
            Case Else
                gridCode(0) = "0"
                Return gridCode
        End Select
        gridCode(1) = ChkCode(0)
        gridCode(2) = ChkCode(1)
        gridCode(3) = ChkCode(2)
        gridCode(4) = ChkCode(3)

        ' Field letters must be A to R in either case, and lower case is shifted up by the
        ' difference between "a" and "A". Characters between "R" and "a" are rejected.
        If Asc(gridCode(1)) < stA0 Then
            'Asc1 ＜  AscA
            gridCode(0) = "0"
            Return gridCode
        End If
        If Asc(gridCode(1)) > stR0l Then
            'Asc1 ＞  Ascr
            gridCode(0) = "0"
            Return gridCode
        End If
        If Asc(gridCode(1)) > stR0 Then
            ' AscR ＜ Asc1 ≦ Ascr
            If Asc(gridCode(1)) < sta0l Then
                'Asc1 ＜  sta0
                gridCode(0) = "0"
                Return gridCode
            Else
                gridCode(1) = Convert.ToChar(Asc(gridCode(1)) - stXn9)  '20141119 Add  小文字の時、大文字に変換
            End If
        End If

        If Asc(gridCode(2)) < stA0 Then
            'Asc2 ＜  AscA
            gridCode(0) = "0"
            Return gridCode
        End If
        If Asc(gridCode(2)) > stR0l Then
            'Asc2 ＞  Ascr
            gridCode(0) = "0"
            Return gridCode
        End If
        If Asc(gridCode(2)) > stR0 Then
            ' AscR ＜ Asc2 ≦ Ascr
            If Asc(gridCode(2)) < sta0l Then
                'Asc2 ＜  sta0
                gridCode(0) = "0"
                Return gridCode
            Else
                gridCode(2) = Convert.ToChar(Asc(gridCode(2)) - stXn9)  '20141119 Add  小文字の時、大文字に変換
            End If
        End If

        ' Square characters must be the digits 0 to 9.
        If Asc(gridCode(3)) < stAn0 Then
            'Asc3 ＜  Asc0
            gridCode(0) = "0"
            Return gridCode
        End If
        If Asc(gridCode(3)) > stAn9 Then
            'Asc3 ＞  stAn9
            gridCode(0) = "0"
            Return gridCode
        End If

        If Asc(gridCode(4)) < stAn0 Then
            'Asc4 ＜  Asc0
            gridCode(0) = "0"
            Return gridCode
        End If
        If Asc(gridCode(4)) > stAn9 Then
            'Asc4 ＞  stAn9
            gridCode(0) = "0"
            Return gridCode
        End If
        If chk = 6 Then

            ' Subsquare letters allow the wider range A to X, in either case, and are normalised
            ' the same way.
            If Asc(gridCode(5)) < stA0 Then
                'Asc5 ＜  AscA
                gridCode(0) = "0"
                Return gridCode
            End If
            If Asc(gridCode(5)) > stX0l Then
                'Asc5 ＞  Ascx
                gridCode(0) = "0"
                Return gridCode
            End If

            If Asc(gridCode(5)) > stX0 Then
                ' AscX ＜ Asc5 ≦ Ascx
                If Asc(gridCode(5)) < sta0l Then
                    'Asc5 ＜  sta0
                    gridCode(0) = "0"
                    Return gridCode
                Else
                    gridCode(5) = Convert.ToChar(Asc(gridCode(5)) - stXn9)  '20141119 Add  小文字の時、大文字に変換
                End If
            End If

            If Asc(gridCode(6)) < stA0 Then
                'Asc6 ＜  AscA
                gridCode(0) = "0"
                Return gridCode
            End If
            If Asc(gridCode(6)) > stX0l Then
                'Asc6 ＞  Ascx
                gridCode(0) = "0"
                Return gridCode
            End If
            If Asc(gridCode(6)) > stX0 Then
                ' AscX ＜ Asc6 ≦ Ascx
                If Asc(gridCode(6)) < sta0l Then
                    'Asc6 ＜  sta0
                    gridCode(0) = "0"
                    Return gridCode
                Else
                    gridCode(6) = Convert.ToChar(Asc(gridCode(6)) - stXn9)  '20141119 Add  小文字の時、大文字に変換
                End If
            End If
        End If

        Return gridCode
    End Function


End Class
