' Checks whether the callsign in TextBox1 uploads recently to two online QSL services, receives
' text sent by other processes, measures WSJT decode timing (DT) to derive a corrected clock, and
' turns the newest WSJT log record into form fields and an outgoing log entry. Both membership
' checks append HTML blocks to searchText, grow BrowserHeight by each block's height, and push a
' "1"/"0" flag into a letters object. WSJTDTprocess keeps a running DT average in form-level
' fields (dtdata, divs, dtsum, dtave, Ncounter) that survive between calls, so each call adds at
' most one sample. WSJTprocess is guarded by the saved date, time and callsign of the last record,
' so repeated calls on an unchanged log do nothing.
Option Strict Off
Imports System.IO
Imports System.Net
Imports System.Text.RegularExpressions
Imports System.Text
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WSJTDTprocess and WSJTprocess both read the last lines of this file through GetFileData.
    ''' </summary>
    Public filePathWSJTAll As String                  'WSJTのALLファイル、ファイル名(フパス付き)

    ''' <summary>
    ''' Set when field 0 of any line in the LoTW activity file equals the callsign; verifyLotwMember
    ''' clears it first and checks it after the scan to decide on the not-found block.
    ''' </summary>
    Private lotWFindCallsign As Boolean
    Private lotwActiveUser As Boolean
    Private hrdlogActiveUser As Boolean

    ''' <summary>
    ''' Grown by 100 for each not-found block and by 170 for each found block that the checks append
    ''' to searchText.
    ''' </summary>
    Public BrowserHeight As Integer

    ''' <summary>
    ''' Period text matched in verifyLotwMember ("6 Months", "1 Year" to "5 Years"); any other text
    ''' falls back to the five-year threshold.
    ''' </summary>
    Public lotwLastUploaded As String
    ''' <summary>
    ''' Period text for verifyHRDlogLogSearch; only "1 Month" and "1 Year" can give an in-range
    ''' result, and any other text counts as out of range.
    ''' </summary>
    Public hrdlogLastUploaded As String




    ''' <summary>
    ''' Copied into Decoder whenever WSJTprocess accepts a new record.
    ''' </summary>
    Public Decoder2 As String      'WSJTの有効なリンク先

    ''' <summary>
    ''' Last normalized ALL line that WSJTDTprocess handled; an identical line on the next call is
    ''' skipped, so one decode adds one DT sample.
    ''' </summary>
    Private wsjtOlds As String     '以前保存用
    ''' <summary>
    ''' While True, the next WSJTDTprocess call only records the current line, loads the saved
    ''' clock-adjust log into the setup text box and clears the flag, without adding a sample.
    ''' </summary>
    Public wsjtClockAdj1stFlg As Boolean       'WSJT 発生時刻同期機能を使い始めた初めてのとき、前の古いログも読み込む


    ''' <summary>
    ''' Windows message number of WM_COPYDATA, which carries a data block from another process;
    ''' WndProc compares against it.
    ''' </summary>
    Const WM_COPYDATA As Integer = &H4A
    Public Const THW_NAME As Integer = 11     'コールサインのMAX長
    Public Const THW_DUP As Integer = 17      'コールサインのMAX長
    Public Const THW_Get_CALL As Integer = 100 'QSO Lotw Check to Band colも100colで切り捨てもの

    Dim QslLetters1 As QslLetters
    Dim AddQslLetters1 As AddQslLetters

#Region "HRDLogがアクティブユーザーか調査"
    ''' <summary>
    ''' Posts the callsign as the User form field and reads the page's "Logbook update:" text to
    ''' judge how recently the logbook was uploaded. A failing request is not caught here: the
    ''' Finally disposes the client and the exception goes to the caller.
    ''' </summary>
    Private Sub verifyHRDlogLogSearch()

        Dim url As String = "http://www.hrdlog.net/Viewlogbook.aspx"
        Dim Callsign As String = TextBox1.Text

        Dim client As Net.WebClient = New Net.WebClient()
        Dim prm As Specialized.NameValueCollection = New Specialized.NameValueCollection()
        Dim resbyte As Byte()
        Dim resstr As String
        Dim SearchUplodedDate As String = ""
        Dim tmpDate As String = ""
        Dim inRange As Boolean = False

        prm.Clear()
        prm.Add("User", Callsign)

        Try
            resbyte = client.UploadValues(url, prm)
        Finally
            client.Dispose()
        End Try
        resstr = System.Text.Encoding.UTF8.GetString(resbyte)

        ' Without this marker the callsign counts as unregistered, and the output area grows by 100.
        If (resstr.IndexOf("Logbook update: ") < 0) Then
            resstr = Callsign & " is not registerd.<br />" & vbNewLine & vbNewLine
            AddQslLetters1.hrdlogActiveUser = "0"
            BrowserHeight = BrowserHeight + 100
            hrdlogActiveUser = False
            AddQslLetters1.hrdlogActiveUser = "0"
            searchText = searchText & "<html><body><center><h2><font color=red>" & TextBox1.Text & " : Not find callsign on HRDLog.</font></h2></center><br /><br /></body></html>"
            Exit Sub
        End If

        ' tmpDate runs from the marker to the first "<", so it is the update text without markup;
        ' a marker followed by "3 days" and then a tag gives "Logbook update: 3 days".
        SearchUplodedDate = resstr.Substring(resstr.IndexOf("Logbook update:"))
        tmpDate = SearchUplodedDate.Substring(0, SearchUplodedDate.IndexOf("<"))

        ' The unit word decides the range: "1 Month" accepts "days", "hours" or "minutes", and "1
        ' Year" also accepts "month". IndexOf > 0 suffices because tmpDate starts with the marker,
        ' so a unit word is never at index 0. Example: text with "2 months" is in range for "1
        ' Year" but not for "1 Month".
        Select Case hrdlogLastUploaded
            Case "1 Month"
                If (tmpDate.IndexOf("days") > 0) Then
                    inRange = True
                ElseIf (tmpDate.IndexOf("hours") > 0) Then
                    inRange = True
                ElseIf (tmpDate.IndexOf("minutes") > 0) Then
                    inRange = True
                Else
                    inRange = False
                End If
            Case "1 Year"
                If (tmpDate.IndexOf("month") > 0) Then
                    inRange = True
                ElseIf (tmpDate.IndexOf("days") > 0) Then
                    inRange = True
                ElseIf (tmpDate.IndexOf("hours") > 0) Then
                    inRange = True
                ElseIf (tmpDate.IndexOf("minutes") > 0) Then
                    inRange = True
                Else
                    inRange = False
                End If
            Case Else
                inRange = False
        End Select

        ' Both outcomes add the same 170 of height; only the colours and wording differ.
        If (inRange = True) Then
            BrowserHeight = BrowserHeight + 170
            hrdlogActiveUser = True
            AddQslLetters1.hrdlogActiveUser = "1"
            searchText = searchText & "<html><body><center><h2><font color=green>" & TextBox1.Text & " : Find callsign on HRDLog.</font></h2>" &
                "<pre><font color=green>Uploaded within this " & hrdlogLastUploaded & ".</font></pre>" &
                "<pre><font color=green>" & tmpDate & "</font></pre></center><br /><br /></body></html>"
        Else
            BrowserHeight = BrowserHeight + 170
            hrdlogActiveUser = False
            AddQslLetters1.hrdlogActiveUser = "0"
            searchText = searchText & "<html><body><center><h2><font color=green>" & TextBox1.Text & " : Find callsign on HRDLog.</font></h2>" &
                "<pre><font color=red>No uploaded within this " & hrdlogLastUploaded & ".</font></pre>" &
                "<pre><font color=red>" & tmpDate & "</font></pre></center><br /><br /></body></html>"
        End If

    End Sub

#End Region
#Region "Lotw User Activityで最終LOGインのしているか？"

    ''' <summary>　LotW会員であることが判る そして最近利用しているか調べる</summary>
    Private Sub verifyLotwMember()
        Dim FromCsv() As String
        Dim CALLSIGN As String = TextBox1.Text
        Dim YYYYMM As String
        Dim CheckYYYYMM As String
        Dim targetDate As DateTime

        Dim tmp As String

        ' Both flags are cleared first so that a callsign missing from the file ends with
        ' lotwActiveUser False.
        lotWFindCallsign = False
        lotwActiveUser = False

        ' Each line is split at commas: field 0 must equal the callsign exactly, field 1 holds a
        ' date whose characters 0–3 and 5–6 give year and month, and field 2 is shown beside it.
        ' Every matching line appends its own block and overwrites the flags, so the last match
        ' decides the result.
        For Each line As String In File.ReadLines(filePathLotwUserActivity)
            FromCsv = line.Split(",")
            If (FromCsv(0) = CALLSIGN) Then
                lotWFindCallsign = True
                ' A field 1 shaped "YYYY-MM-..." gives "YYYYMM".
                YYYYMM = FromCsv(1).Substring(0, 4) & FromCsv(1).Substring(5, 2)
                targetDate = DateTime.Now
                ' tmp is the current month padded to two digits, used for the whole-year
                ' thresholds.
                If (targetDate.Month > 9) Then
                    tmp = targetDate.Month.ToString
                Else
                    tmp = "0" & targetDate.Month.ToString
                End If
                ' CheckYYYYMM is the oldest year-month still counted as recent. For "6 Months" the
                ' month moves back six: in month 8 the threshold is the same year plus "02", in
                ' month 5 the previous year plus "11", in month 2 the previous year plus "08".
                ' Year options subtract N from the year and keep the current month.
                Select Case lotwLastUploaded
                    Case "6 Months"
                        If targetDate.Month >= 7 Then
                            CheckYYYYMM = targetDate.Year.ToString & "0" & Int(targetDate.Month - 6).ToString
                        ElseIf targetDate.Month >= 4 Then
                            CheckYYYYMM = Int(targetDate.Year - 1).ToString & (Int(targetDate.Month + 6).ToString)
                        Else
                            CheckYYYYMM = Int(targetDate.Year - 1).ToString & ("0") & (Int(targetDate.Month + 6).ToString)
                        End If
                    Case "1 Year"
                        CheckYYYYMM = Int(targetDate.Year - 1).ToString & tmp
                    Case "2 Years"
                        CheckYYYYMM = Int(targetDate.Year - 2).ToString & tmp
                    Case "3 Years"
                        CheckYYYYMM = Int(targetDate.Year - 3).ToString & tmp
                    Case "4 Years"
                        CheckYYYYMM = Int(targetDate.Year - 4).ToString & tmp
                    Case "5 Years"
                        CheckYYYYMM = Int(targetDate.Year - 5).ToString & tmp
                    Case Else
                        CheckYYYYMM = Int(targetDate.Year - 5).ToString & tmp
                End Select
                ' Both values are six-digit YYYYMM strings, so string comparison orders them like
                ' dates; a year-month equal to the threshold counts as active.
                If (YYYYMM >= CheckYYYYMM) Then
                    BrowserHeight = BrowserHeight + 170
                    lotwActiveUser = True
                    QslLetters1.lotwActiveUser = "1"
                    searchText = searchText & "<html><body><center><h2><font color=green>" & TextBox1.Text & " : Find callsign on LotwUserActivity.csv.</font></h2>" &
                        "<pre><font color=green>Uploaded within this " & lotwLastUploaded & ".</font></pre>" &
                        "<pre><font color=green>Logbook update:  " & FromCsv(1) & "  " & FromCsv(2) & "</font></pre></center><br /><br /></body></html>"
                Else
                    BrowserHeight = BrowserHeight + 170
                    lotwActiveUser = False
                    QslLetters1.lotwActiveUser = "0"
                    searchText = searchText & "<html><body><center><h2><font color=green>" & TextBox1.Text & " : Find callsign on LotwUserActivity.csv.</font></h2>" &
                        "<pre><font color=red>No uploaded within this " & lotwLastUploaded & ".</font></pre>" &
                        "<pre><font color=green>Logbook update:  " & FromCsv(1) & "  " & FromCsv(2) & "</font><font color=red>  Not active user!</font></pre></center><br /><br /></body></html>"
                End If
            End If
        Next line

        ' Reached only when no line matched; adds the 100-high red block.
        If (lotWFindCallsign = False) Then
            BrowserHeight = BrowserHeight + 100
            lotwActiveUser = False
            QslLetters1.lotwActiveUser = "0"
            searchText = searchText & "<html><body><center><h2><font color=red>" & TextBox1.Text & " : Not find callsign on LotwUserActivity.csv.</font></h2></center><br /><br /></body></html>"
            Exit Sub
        End If

    End Sub
#End Region

#Region "プロセス間通信データを受信"

    ''' <summary>
    ''' Handles WM_COPYDATA itself and passes every other message to the base form. The data block
    ''' is read from LParam as a COPYDATASTRUCT, its carriage returns are removed and the text is
    ''' split at each line feed into the form-level Sbuf array. The WM_COPYDATA message itself is
    ''' not handed to MyBase.WndProc.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)

        If (m.Msg = WM_COPYDATA) Then
            Dim cds As COPYDATASTRUCT = CType(Marshal.PtrToStructure(m.LParam, GetType(COPYDATASTRUCT)), COPYDATASTRUCT)
            Dim input As String = cds.lpData.Replace(vbCr, "")
            Dim result As String = vbLf 'LF
            Sbuf = input.Split(result)
        Else
            MyBase.WndProc(m)
        End If

    End Sub
#End Region

#Region "WSJT All.txt処理 デコードされた全レコードの処理"

    ''' <summary>
    ''' Picks the newest of the last three ALL lines whose seventh space-separated field is "*" and
    ''' turns its DT value into one sample of a rolling average. When enough samples exist and the
    ''' average leaves the configured window, it computes a shifted time of day. Each processed line
    ''' becomes one formatted status row in the setup form and, optionally, in the clock-adjust log
    ''' file.
    ''' </summary>
    Private Sub WSJTDTprocess()

        Dim buf As String                  'WSJT All.txtから取り出した1行
        Dim All As String = " "            'WSJT All.txt DT判定
        Dim item(16) As String             'WSJT All.txt 項目セパレート
        Dim r As String                    '1秒のレコード
        Dim dt As String                   'DT値
        Dim Sta1 As String                 'デコード発生1行
        Dim Sta2 As String                 'デコード発生2行
        Dim Sta3 As String                 'デコード発生3行
        Dim Adj3(16) As String             '3行 UTC
        Dim Adj2(16) As String             '2行 UTC
        Dim Adj1(16) As String             '1行 UTC
        Dim DTELAPSE As TimeSpan           '経過に使う
        Dim preDTELAPSE As TimeSpan        '補正に使う
        Dim DTBASE As DateTime
        ' DateTime.Parse on "0:0:s" gives today at midnight plus s seconds, so the ComboBox7 value
        ' must be a non-negative second count below 60; DTHOSEI later subtracts midnight, leaving
        ' just that offset.
        Dim DTBASEsdejit As DateTime = DateTime.Parse("0:0:" & System.Convert.ToSingle(SetupForm.ComboBox7.Text).ToString)  '小数部が2桁固定2桁小数点
        Dim DTBASEstr As String = "0.00"
        ' Subtracting this from Now gives the time of day as a TimeSpan.
        Dim DTBASEdejit As DateTime = DateTime.Parse("0:0:0")   '秒のみ保存。再起動しないと初期化しない。
        Dim DTHOSEI As TimeSpan        '補正に使う
        Dim tSng As Single                'WSJT
        Dim IfTime As String = " "
        Dim dtaveSign As String = ""
        Dim dtsumSign As String = ""
        Dim dtSign As String = ""
        Dim Count1 As String        'カウンター表示
        Dim NOWDT As DateTime             'カウンター表示に使う
        Dim sjisEnc As Encoding = Encoding.GetEncoding("shift_jis")
        Dim perf As System.Diagnostics.Stopwatch
        Dim Sbuf(256) As String                'File全体データ

        ' perf times the work up to the DT evaluation; its milliseconds are shown in the row as
        ' IfTime.
        perf = System.Diagnostics.Stopwatch.StartNew()
        perf.Stop()                  '停止／リセット／開始
        perf.Reset()
        perf.Start()

        Dim ALLMAX As Integer = buffSize  'All.txtの最大行数　ドライバー側で設定する

        Dim All2 As String = " "
        Sbuf = GetFileData(filePathWSJTAll, ALLMAX)
        ' ALLMAX is read again from buffSize after GetFileData, so the tail indexes use the value
        ' after the load; the buffer needs at least three lines.
        ALLMAX = buffSize

        ' Runs of two or more whitespace characters become one space so fields can be found by
        ' splitting at single spaces.
        Dim regexReplaceComplex As New Regex("\s{2,}")
        Dim sb11 As String = regexReplaceComplex.Replace(Sbuf(ALLMAX - 3), " ")
        Dim sb11a As String = regexReplaceComplex.Replace(Sbuf(ALLMAX - 2), " ")
        Dim sb11b As String = regexReplaceComplex.Replace(Sbuf(ALLMAX - 1), " ")

        Adj3 = sb11.Split(All2)
        Adj2 = sb11a.Split(All2)
        Adj1 = sb11b.Split(All2)


        ' The body runs once: it exits with a chosen line or leaves the method when none of the
        ' three lines has "*" in field 6. Lines with fewer than seven fields give an empty marker
        ' through the Catch, and the newest line (ALLMAX - 1) wins over older ones.
        Do
            Try
                Sta3 = Adj3(6)
            Catch ex As Exception
                Sta3 = ""
            End Try
            Try
                Sta2 = Adj2(6)
            Catch ex As Exception
                Sta2 = ""
            End Try
            Try
                Sta1 = Adj1(6)
            Catch ex As Exception
                Sta1 = ""
            End Try
            If Sta1 = "*" Then
                r = sb11b
                buf = Sbuf(ALLMAX - 1)
                Exit Do
            End If
            If Sta2 = "*" Then
                r = sb11a
                buf = Sbuf(ALLMAX - 2)
                Exit Do
            End If
            If Sta3 = "*" Then
                r = sb11
                buf = Sbuf(ALLMAX - 3)
                Exit Do
            End If
            Exit Sub
        Loop

        Try
            If r <> String.Empty Then  '取り出した値が空値でない時

                If wsjtClockAdj1stFlg = True Then
                    wsjtClockAdj1stFlg = False
                    wsjtOlds = r
                    ' 発生時刻同期機能のログがないなら読み込む。
                    If File.Exists(ClockAdjLogfilePath) Then
                        '読み込むファイルが存在しているとき
                        Using sr As New StreamReader(ClockAdjLogfilePath, System.Text.Encoding.GetEncoding(932))

                            ' Each line read is put above the current text, so the file's last
                            ' line ends on top, matching the newest-first order of rows added
                            ' later.
                            While sr.Peek() > -1 'peek読み込むデータがあればプラス１を返す。

                                SetupForm.TextBox1.Text = sr.ReadLine() & vbCrLf & SetupForm.TextBox1.Text

                            End While
                        End Using
                    End If
                    SetupForm.clearLog()
                Else

                    ' r is the normalized line including its time, so the same decode seen again
                    ' adds nothing.
                    If wsjtOlds = r Then ' 時刻まで等しい？
                        '時刻まで等しいならすぐに抜ける。
                    Else

                        ' sumSize is reread for every new line, so a change to ComboBox6 takes
                        ' effect with the next sample.
                        sumSize = Convert.ToInt32(SetupForm.ComboBox6.Text) 'コンボボックス6で設定された件数分設定できている。実行中に変更になった場合も指定件数分だけ記録を残す。
                        wsjtOlds = r
                        item = r.Split(All2)    'DTテスト用に書き換え2018/11/05
                        'A@20  7  1 31:56   0.1+  843 ~  CODE

                        dt = item(3)
                        NOWDT = Date.Now
                        ' The counter wraps from 999 to 0 so it always fits the three-digit D3
                        ' format.
                        Ncounter = Ncounter + 1
                        If Ncounter > 999 Then
                            Ncounter = 0
                        End If
                        'T---   + 0.00 -0.00 wsjt JO21 796 ~  CODE 30
                        If dt = "-" Then
                            ' DT-less lines leave the average unchanged and mark the row "T".
                            DTELAPSE = System.DateTime.Now - DTBASEdejit    '差分取る
                            All = "T"  'フラグ処理
                            IfTime = "0.00"  'システム時刻が動かしてフリーラン中ならば?
                        Else
                            ' A non-numeric DT makes CDbl throw and ends in the Catch, which
                            ' resets divs. Only values within ComboBox3..ComboBox4 inclusive
                            ' become samples; others mark the row "X".
                            If CDbl(dt) >= Convert.ToSingle(SetupForm.ComboBox3.Text) And CDbl(dt) <= Convert.ToSingle(SetupForm.ComboBox4.Text) Then  'Convert.ToSingle(SetupForm.ComboBox3.Text) DT LOW Conv.表示すると落ちた　ログファイルの一部が文字化けする又はログがない場合、落ちる。
                                ' Shifts dtdata one place toward higher indexes, dropping the
                                ' entry at sumSize - 1, so index 0 holds the newest sample; with
                                ' sumSize 3, [a,b,c] becomes [new,a,b].
                                For j As Integer = 0 To sumSize - 2 Step 1 'sumsize件数指定分チェック出来てる。
                                    dtdata(sumSize - 1 - j) = dtdata(sumSize - 2 - j)
                                Next
                                dtdata(0) = Convert.ToSingle(dt)
                                ' divs counts valid samples, capped at sumSize, so the average
                                ' covers at most the last sumSize values.
                                divs = divs + 1
                                If divs > sumSize Then
                                    divs = sumSize
                                End If
                                dtsum = 0
                                For j As Integer = 0 To divs - 1 Step 1
                                    dtsum = dtsum + dtdata(j)
                                Next

                                dtave = dtsum / divs
                                ' DTHOSEI is the ComboBox7 offset as a TimeSpan and is added to
                                ' every corrected time.
                                DTHOSEI = DTBASEsdejit.Subtract(DTBASEdejit)
                                ' The average is used only when divs is strictly greater than the
                                ' ComboBox5 value; until then rows are marked "@".
                                If divs > Convert.ToInt32(SetupForm.ComboBox5.Text) Then 'コンボボックス5で設定された件数分の計算値以上をDT平均として採用する
                                    ' An average strictly inside ComboBox1..ComboBox2 needs no
                                    ' shift: the time is time of day plus offset, flag "O".
                                    If dtave > Convert.ToSingle(SetupForm.ComboBox1.Text) And dtave < Convert.ToSingle(SetupForm.ComboBox2.Text) Then  'DT平均の設定された幅内なら
                                        DTELAPSE = System.DateTime.Now - DTBASEdejit
                                        DTELAPSE = DTELAPSE.Add(DTHOSEI)
                                        All = "O"
                                    Else

                                        ' Outside that range the time moves against the sign of
                                        ' the average by its absolute value. Example: dtave 0.4
                                        ' gives flag "-" and time of day minus 0.4 s; dtave -0.3
                                        ' gives flag "+" and time of day plus 0.3 s; the ComboBox7
                                        ' offset is then added to either.
                                        If dtave > 0 Then      'DT平均の幅の範囲外なら
                                            tSng = dtave       '表示上値を丸める +0.05 は -0.0で表示される。
                                            All = "-"       'プラスフラグ
                                        Else
                                            tSng = -(dtave)    '表示上値を丸める -0.05 は +0.0で表示される。
                                            All = "+"       'マイナスフラグ
                                        End If

                                        If All = "-" Then   '表示上値を丸めた結果プラスになった

                                            DTBASEstr = Convert.ToString(tSng)   'DT平均の幅の範囲外なら、相対的に現時刻を補正する
                                            DTBASE = DateTime.Parse("0:0:" & DTBASEstr)   'ブレーク時の時刻用
                                            DTELAPSE = System.DateTime.Now - DTBASE
                                        Else   '表示上値を丸めた結果マイナスになった

                                            DTBASEstr = Convert.ToString(tSng)
                                            DTBASE = DateTime.Parse("0:0:" & DTBASEstr)
                                            ' DTBASE is today at tSng seconds past midnight, so
                                            ' subtracting midnight leaves exactly tSng seconds to
                                            ' add.
                                            preDTELAPSE = DTBASE - DTBASEdejit
                                            DTELAPSE = System.DateTime.Now - DTBASEdejit
                                            DTELAPSE = DTELAPSE.Add(preDTELAPSE)
                                        End If

                                        DTELAPSE = DTELAPSE.Add(DTHOSEI)  'ここにAdd hosei
                                        TimeString = DTELAPSE.ToString
                                        ' With the reset option, divs returns to 0 after each
                                        ' correction, so the next correction waits for a fresh run
                                        ' of samples; only the first divs entries of dtdata are
                                        ' summed.
                                        If ClockAdjReset = "True" Then        'リセットされますのチェック
                                            divs = 0                      'リセット処理
                                        End If
                                    End If
                                Else
                                    DTELAPSE = System.DateTime.Now - DTBASEdejit
                                    All = "@"
                                End If
                            Else
                                DTELAPSE = System.DateTime.Now - DTBASEdejit
                                All = "X"
                            End If
                            ' IfTime receives the elapsed milliseconds as text; the DT-less path
                            ' keeps "0.00" instead.
                            perf.Stop()
                            IfTime = perf.Elapsed.TotalMilliseconds
                            '20個799
                            '21個820ms 21個866ms
                            '23個901ms,927ms
                            '24個944ms
                        End If

                        ' Sign prefixes keep the row columns aligned: values at or above zero get
                        ' "+", a value that rounds to "0.0" gets a space, and negative values
                        ' carry their own minus from ToString.
                        If dtave >= 0 Then  'フレームレイアウトのためのフォーマット表示
                            dtaveSign = "+"
                        End If
                        If dtave.ToString("F1") = "0.0" Then
                            dtaveSign = " "
                        End If


                        If dtsum >= 0 Then
                            dtsumSign = "+"
                        End If
                        If dtsum.ToString("F1") = "0.0" Then
                            dtsumSign = " "
                        End If

                        ' A missing DT is shown as "*.*" after a space.
                        If dt = "-" Then
                            dtSign = " "
                            dt = "*.*"  'フレームレイアウトのためのフォーマット表示
                        Else
                            If dt.Substring(0, 1) = "-" Then

                            Else
                                dtSign = "+"
                            End If
                        End If


                        If All = "+" Or All = "-" Then

                            ' Appending "000" gives Substring enough characters when the text is
                            ' short. 11 characters keep hours to hundredths: "11:59:59.3000000"
                            ' becomes "11:59:59.30".
                            Count1 = (Ncounter.ToString("D3") & " " & Convert.ToInt32(divs).ToString("D3") & " " & All & " " & NOWDT.ToString("HH:mm:ss.ff") & " " & (DTELAPSE.ToString & "000").Substring(0, 11) & " " & dtaveSign & dtave.ToString("F1") & " wsjt " & dtSign & dt & " " & (IfTime.ToString & "000").Substring(0, 4) & " " & buf & vbCrLf)
                        Else

                            ' Rows not flagged "+" or "-" show "--:--:--.--" where the corrected
                            ' time would be. IfTime is padded with "000" and cut to four
                            ' characters, so "12.3456" becomes "12.3".
                            Count1 = (Ncounter.ToString("D3") & " " & Convert.ToInt32(divs).ToString("D3") & " " & All & " " & NOWDT.ToString("HH:mm:ss.ff") & " --:--:--.-- " & dtaveSign & dtave.ToString("F1") & " wsjt " & dtSign & dt & " " & (IfTime.ToString & "000").Substring(0, 4) & " " & buf & vbCrLf)
                        End If
                        'txt,logを作成している場合
                        If ClockAdjCreateLog = "True" Then
                            ' The row is appended in Shift_JIS when the create-log option is
                            ' "True".
                            File.AppendAllText(ClockAdjLogfilePath, Count1, sjisEnc)
                        End If
                        ' The newest row goes on top of the setup text box.
                        SetupForm.TextBox1.Text = Count1 & SetupForm.TextBox1.Text
                        perf.Reset()
                    End If
                End If
            End If


        Catch ex As Exception
            'ここのエラーログの表示は切り替わるけど動作は何もしない。
            System.Media.SystemSounds.Exclamation.Play()
            MsgBox("Clock Adjust を使うには管理者権限で起動し直してください。" & vbCrLf & "OKをクリックするとDT平均値をクリアして復帰します。" & vbCrLf & vbCrLf & "エラーの詳細は以下の通りです。" & vbCrLf &
                   "処理： WSJTDTProcess" & vbCrLf & "発生： " & ex.Source & vbCrLf & "トレース： " & ex.StackTrace & vbCrLf & "説明： " & ex.Message,
                   MsgBoxStyle.Critical,
                   "例外 No." & Err.Number.ToString())

            ' Clearing divs drops the average, so averaging restarts from new samples after any
            ' failure in this method.
            divs = 0

        Finally

        End Try

    End Sub
#End Region
#Region "WSJTログデータセット処理"

    ''' <summary>
    ''' Takes the last record of the WSJT log (comma-separated: date, time, callsign, field 3,
    ''' frequency, received report), fills the entry boxes and ADIF variables from it and sends it
    ''' as a log entry. Any exception ends in a Yes/No dialog whose default is No, followed by the
    ''' setup screen.
    ''' </summary>
    Private Sub WSJTprocess()  'Callsign等TEXTBOX待避処理

        Dim wsjtTmp As String       'WSJTの種類がWSJTの時のログファイルのセパレータ
        ' This local shadows the form field of the same name, so the GetFileData calls here pass
        ' the local.
        Dim buffSize As Integer     'ALL.TXTのファイルサイズ
        Dim wsjtAllTxt(256) As String  'WSJTのALL.TXTをいれる
        Dim sAryTmp(16) As String     'WSJTの新規ログ取得処理用テンポラリ

        Try

            buffSize = Me.buffSize
            wsjtTmp = ","
            wsjtAllTxt = GetFileData(filePathWSJTLog, buffSize)
            sAryTmp = wsjtAllTxt(buffSize - 1).Split(wsjtTmp)

            ' The same date, time and callsign as the last accepted record means the log holds no
            ' new QSO.
            If sAryTmp(0) = OldQSO_DATE2 And sAryTmp(1) = OldTIME_ON2 And sAryTmp(2) = OldCALL2 Then
                'WSJTと全く同じレコードならば、なにもしない
                Exit Sub
            End If

            OldQSO_DATE2 = sAryTmp(0)       'QSO_DATEを保存する
            OldTIME_ON2 = sAryTmp(1)       'TIME_ONを保存する
            OldCALL2 = sAryTmp(2)          'CALLを保存する

            TextBox1.Text = sAryTmp(2)

            ' The date becomes yyyy/MM/dd and its first two characters are dropped, giving
            ' yy/MM/dd for the box, while the ADIF date is yyyyMMdd.
            TextBox2.Text = Mid(Date.Parse(sAryTmp(0)).ToString("yyyy/MM/dd"), 3, 8)       'YY/MM/DD
            AdifQsoDate = Date.Parse(sAryTmp(0)).ToString("yyyyMMdd")
            TextBox3.Text = sAryTmp(1) & "U"
            ' Takes characters 1–2 and 4–5 of the time, so "12:34:56" gives "1234".
            AdifTimeOn = Mid(sAryTmp(1), 1, 2) & Mid(sAryTmp(1), 4, 2)
            Call JaStation()

            ' The UTC time is rebuilt as "20" + yy/MM/dd + HH:mm, parsed and passed to
            ' ToLocalTime, which treats the unspecified parse result as UTC. Example: on a machine
            ' at UTC+9, 23:10 becomes 08:10J on the following date.
            If JSTflag = True Then         'UTC→JST
                Dim WT As DateTime
                If Mid(TextBox3.Text, 3, 1) = ":" Then
                    WT = DateTime.Parse("20" & TextBox2.Text & " " & Mid(TextBox3.Text, 1, 5)).ToLocalTime
                Else
                    WT = DateTime.Parse("20" & TextBox2.Text & " " & Mid(TextBox3.Text, 1, 4)).ToLocalTime
                End If
                TextBox2.Text = Mid(WT.ToString("yyyy/MM/dd"), 3, 8)
                If Mid(WT.ToString("HH:mm:ss"), 3, 1) = ":" Then
                    TextBox3.Text = Mid(WT.ToString("HH:mm:ss"), 1, 5) & "J"
                Else
                    TextBox3.Text = "0" & Mid(WT.ToString("HH:mm:ss"), 1, 4) & "J"
                End If
            End If

            ' Frequency and report are copied only when their boxes are yellow; otherwise the
            ' boxes keep their current text.
            If TextBox6.BackColor = Color.Yellow Then
                NewFREQ = sAryTmp(4)
                If checkkHz = True Then '23/04/01
                    NewFREQ = zeroSupFreq(NewFREQ)
                End If
                TextBox6.Text = NewFREQ
            End If

            If TextBox7.BackColor = Color.Yellow Then
                TextBox7.Text = sAryTmp(5)          'RST_RCVD 70C
            Else
            End If

            TextBox8.Text = sAryTmp(3)              'DXCC Dxcc4Cで格納

            ' The ALL file must have a non-empty last line; otherwise the user is asked to set the
            ' link again and the read repeats until a line is found.
            wsjtAllTxt = GetFileData(filePathWSJTAll, buffSize)   'WSJTのデフォルトディレクトリからALL.TXTの最終行を入れる
            Do While wsjtAllTxt(buffSize - 1) = String.Empty         'Empty判定が取れたときにはALL.TXTを作り直す

                MsgBox("'02: ALL.TXT ファイル読込エラー。" & vbCrLf & "　　　" & "リンクを正しく設定してください。")
                setFilePathWSJTLog()
                wsjtAllTxt = GetFileData(filePathWSJTAll, buffSize)        'ファイル読込み
            Loop

            Call logANAwsjt()

            Decoder = Decoder2
            GBtytle = "WSJT"
            GroupBox1.Text = GBtytle & " (HF: " & LinkJT65HF & " , JT: " & LinkWSJT & " , HQX: " & LinkHQX & " , JT-X: " & LinkWSJTX & " , DX: " & LinkJTDX & " , MSHV: " & LinkMSHV & " " & LinkMSHV2 & " , Al: " & LinkJTAlert & " , JS: " & LinkJS8Call & " , Udp: " & LinkUdp & ")"
            AdifTimeOff = ""                          'New
            ' The band is derived from the frequency box after it may have been updated above.
            AdifBand = FreqToBand(TextBox6.Text)      'New

            setRemarks()
            ' WSJT.LOG is not ADIF: the record for the local log and the uploads comes from the boxes.
            setTextBoxToVar()
            ' Set after setTextBoxToVar and before sendLog, so the sent record carries this band.
            Adif1.band = AdifBand
            sendLog()

            If useCounter = True Then
                counter += 1
            End If
            setRemarks()

        Catch ex As Exception
            System.Media.SystemSounds.Exclamation.Play()

            Dim nres As DialogResult

            nres = MessageBox.Show("WSJTのログファイルが以下のいずれかの状況です。" & vbCrLf &
                   "　　- ログが一つも作成されていない。" & vbCrLf &
                   "　　- ログに異常な文字が含まれている。" & vbCrLf &
                   "　　- ログが壊れている。" & vbCrLf & vbCrLf &
                   "エラーの詳細を表示しますか？" & vbCrLf & vbCrLf &
                   "「はい」をクリックするとエラーの詳細を表示します。" & vbCrLf & vbCrLf &
                   "「いいえ」をクリックするとSetup画面を表示します。" & vbCrLf,
                   "エラー",
                   MessageBoxButtons.YesNo,
                   MessageBoxIcon.Error,
                   MessageBoxDefaultButton.Button2
                   )
            ' Both answers end in StartSetup; Yes shows the exception details first.
            If nres = DialogResult.Yes Then
                MsgBox("エラーの詳細は以下の通りです。" & vbCrLf & "「OK」をクリックするとSetup画面を表示します。" & vbCrLf & vbCrLf & "処理： WSJTprocess" & vbCrLf & "発生： " & ex.Source & vbCrLf & "トレース： " & ex.StackTrace & vbCrLf & "説明： " & ex.Message,
                   MsgBoxStyle.Critical,
                   "例外 No." & Err.Number.ToString())
            ElseIf nres = DialogResult.No Then
                'noコマンドの場合、Setupに進む
            End If
            StartSetup()
        Finally

        End Try

    End Sub

#End Region


End Class
