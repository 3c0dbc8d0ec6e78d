Imports System.Data.SQLite
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Imports System.Text
Imports System.Math
Imports System.Media
Imports System.Threading.Thread

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Locations of the three ADIF logs and of the decode text file; each process method reads only
    ''' its own path.
    ''' </summary>
    Public filePathJT65HFLog As String
    Public filePathJTDXLogAdi As String
    Public filePathJTDXAll As String
    Public filePathJTAlertLogAdi As String

    ''' <summary>
    ''' Date, start time and call of the last record accepted from the filePathJT65HFLog log.
    ''' JT65HFprocess compares the unsuffixed New* trio with these, so the same last record is not
    ''' shown and sent again on the next read.
    ''' </summary>
    Private OldCALL As String
    Private OldQSO_DATE As String
    Private OldTIME_ON As String

    ''' <summary>
    ''' Same duplicate guard for the filePathJTDXLogAdi log; only JTDXprocess reads and updates
    ''' these.
    ''' </summary>
    Private OldCALL5 As String
    Private OldQSO_DATE5 As String
    Private OldTIME_ON5 As String

    ''' <summary>
    ''' Same duplicate guard for the filePathJTAlertLogAdi log; only JTAlertprocess reads and
    ''' updates these.
    ''' </summary>
    Private OldCALL8 As String
    Private OldQSO_DATE8 As String
    Private OldTIME_ON8 As String

    ''' <summary>
    ''' Newest record values per source. They are compared with the Old* fields of the same suffix
    ''' and copied into them once a record passes the guard.
    ''' </summary>
    Private NewCALL As String
    Private NewCALL5 As String
    Private NewCALL8 As String
    Private NewQSO_DATE As String
    Private NewQSO_DATE5 As String
    Private NewQSO_DATE8 As String
    Private NewTIME_ON As String
    Private NewTIME_ON5 As String
    Private NewTIME_ON8 As String

    ''' <summary>
    ''' Copied into Decoder by the process method of the matching source when its record is shown.
    ''' </summary>
    Public Decoder1 As String
    Public Decoder5 As String
    Public Decoder8 As String

    '   JT-DX用のDT平均計算関連
    Private jtdxOlds As String
    '   JT-DX用のDT平均計算関連

    ' JTDXの計算用変数
    '   Clock Adjust関連

    '   Clock Adjust関連
    ''' <summary>
    ''' Must be True before the first JTDXDTprocess call; that call clears it.
    ''' </summary>
    Public jtdxClockAdj1stFlg As Boolean 'jtdx用 1st flag
    '   Clock Adjust関連



    '= JT65-HF ===============================================================================
    Private Sub JT65HFprocess()

        '==============================================================
        Dim txt_body As String = ""       '全文テキスト
        ' Only the exact tags <EOH> and <eoh> are unified before splitting. Whatever follows the
        ' last <eoh> is taken as the record body, and the part before it as the header.
        Dim rplc_tag As String = ""
        Dim allDatas() As String = {"", ""}
        ' Records end with <eor>, so a body ending in "<eor>" plus a newline splits into the
        ' records and a trailing fragment. With two records, getCuts has three elements,
        ' uBound_cuts is 2, and index 1, the last full record, goes to logANAjt65hf. With no <eor>
        ' at all, uBound_cuts is 0 and index -1 throws into the Catch.
        Dim uBound_data As Integer = 0    '全文テキストの最大インデックス番号
        Dim getBody As String = ""        '一番下の空行以前の文字列
        Dim getCuts() As String
        Dim uBound_cuts As Integer = 0    '最終ログの最大インデックス番号
        '==============================================================

        '------------------------------------------------------------------------
        ' 一番下の空行以前を取り出す処理
        '------------------------------------------------------------------------
        Try
            ' 2019/07/13 文字コードはデフォルトSJIS(Shift-JIS)ということで修正
            txt_body = GetFileAllData(filePathJT65HFLog, 1024)
            ' もし、英語版だと末尾が大文字になっていることがあるので、<EOH>の大文字小文字をどちらも分割できるように
            ' 置換する
            rplc_tag = txt_body.Replace("<EOH>", "<eoh>")
            ' <eoh>で分割
            allDatas = Split(rplc_tag, "<eoh>")
            '分割した配列の最大インデックス番号を格納（配列の要素数は最大インデックス番号 + 1）
            uBound_data = UBound(allDatas)
            ' 末尾の<eoh>以降を取り出す（allData(0) はログのヘッダー,allData(1) は本体）
            getBody = allDatas(uBound_data)

            ' <eoh>で分割して、配列の末尾の改行を取り出したデータに対して<eor>で分割
            getCuts = Split(getBody.Replace("<EOR>", "<eor>"), "<eor>")
            ' いらないデータがどこにあるかでインデックス番号を指定する
            ' 最大インデックス番号を格納（配列の要素数は最大インデックス番号 + 1）
            uBound_cuts = UBound(getCuts)


            '------------------------------------------------------------------------
            ' DBに投入処理のためのカットした最後の<eor>で分割された最後のログを取り出し
            '------------------------------------------------------------------------
            logANAjt65hf(getCuts(uBound_cuts - 1))


            ' Exits when date, start time and call all equal the last accepted record, which is
            ' the case whenever the log has not grown since the previous read. Nothing below runs
            ' then, so there is no resend and no counter change.
            If NewQSO_DATE = OldQSO_DATE And NewTIME_ON = OldTIME_ON And NewCALL = OldCALL Then Exit Sub

            ' Turning TopMost on and straight off again brings the form in front of other windows
            ' once, without leaving it pinned on top.
            TopMost = True          '  2019/7/3追加
            TopMost = False         '  2019/7/3追加


            ' The Old* values are stored before the boxes are filled. If a later step throws, the
            ' same record still counts as seen on the next read and is not retried.
            OldQSO_DATE = NewQSO_DATE
            OldTIME_ON = NewTIME_ON
            OldCALL = NewCALL

            TextBox1.Text() = NewCALL                                                 'コール
            ' QSO_DATE is taken as yyyymmdd and shortened to yy/mm/dd by dropping its first two
            ' digits. TIME_ON keeps only hours and minutes, so 1234 and 123456 both become 12:34U,
            ' the U marking UTC.
            TextBox2.Text() = Mid(NewQSO_DATE, 3, 2) + "/" + Mid(NewQSO_DATE, 5, 2) + "/" + Mid(NewQSO_DATE, 7, 2)                       'QSO_DATE
            TextBox3.Text() = Mid(NewTIME_ON, 1, 2) + ":" + Mid(NewTIME_ON, 3, 2) + "U"                    'TIME_ON

            ' JSTflag is read right after JaStation, so whether the local-time conversion below
            ' runs depends on the state that call leaves.
            JaStation()     '日本局をJSTに切り替え

            ' The shown yy/mm/dd is prefixed with 20 to rebuild a four-digit year and parsed
            ' together with the time. The parsed value has no kind, so ToLocalTime treats it as
            ' UTC and shifts it by the machine's offset: 12:34 becomes 21:34 at UTC+9, and late
            ' times can move the date forward one day.
            If JSTflag = True Then
                Dim dt As DateTime
                ' Takes five characters (HH:mm) when the third character is a colon, otherwise
                ' four.
                If (Mid(TextBox3.Text, 3, 1)) = ":" Then
                    dt = DateTime.Parse("20" + TextBox2.Text + " " + Mid(TextBox3.Text, 1, 5)).ToLocalTime()
                Else
                    dt = DateTime.Parse("20" + TextBox2.Text + " " + Mid(TextBox3.Text, 1, 4)).ToLocalTime()
                End If
                ' Characters 3 to 10 of yyyy/MM/dd give yy/MM/dd again, the same shape the box had
                ' before conversion.
                TextBox2.Text = Mid(dt.ToString("yyyy/MM/dd"), 3, 8)               'QSO_DATE
                ' J replaces U to mark local time. A two-digit HH puts the colon third; the Else
                ' pads a leading zero onto four characters.
                If (Mid(dt.ToString("HH:mm:ss"), 3, 1)) = ":" Then
                    TextBox3.Text = Mid(dt.ToString("HH:mm:ss"), 1, 5) & "J" 'JST_TIME_ON
                Else
                    TextBox3.Text = "0" & Mid(dt.ToString("HH:mm:ss"), 1, 4) & "J" 'JST_TIME_ON
                End If
            End If

            ' RST, frequency, mode, grid and name come from shared fields with no source suffix,
            ' unlike the date, time and call.
            TextBox4.Text() = NewRST_SENT                                             'RST_SENT
            TextBox5.Text() = NewRST_RCVD                                             'RST_RCVD

            ' Frequency is only written while its box is yellow; a white box keeps its current
            ' text. With checkkHz set, NewFREQ itself is replaced by the zeroSupFreq result before
            ' being shown.
            If TextBox6.BackColor = Color.Yellow Then
                If checkkHz = True Then NewFREQ = zeroSupFreq(NewFREQ)
                TextBox6.Text() = NewFREQ                                               'FREQ
            End If

            ' Mode follows the same yellow rule; Label7_Click switches this box between yellow and
            ' white.
            If TextBox7.BackColor = Color.Yellow Then TextBox7.Text() = NewMODE         'MODE

            TextBox8.Text() = NewGRID                                                 'GRID

            TextBox11.Text() = NewNAME                                                'NAME

            ' Decoder, GBtytle and the GroupBox1 caption record which log produced the shown
            ' record. The caption also lists every Link* value.
            Decoder = Decoder1                                     'Decoderが報告するJOINED_CALL情報を取得
            GBtytle = "65-HF"
            GroupBox1.Text() = GBtytle & " (HF: " & LinkJT65HF & " , JT: " & LinkWSJT & " , HQX: " & LinkHQX & " , JT-X: " & LinkWSJTX & " , DX: " & LinkJTDX & " , MSHV: " & LinkMSHV & " " & LinkMSHV2 & " , Al: " & LinkJTAlert & " , JS: " & LinkJS8Call & " , Udp: " & LinkUdp & ")"

            ' The ADIF date and start time stay in their raw UTC form even when the boxes were
            ' switched to local time above.
            AdifQsoDate = NewQSO_DATE
            AdifTimeOn = NewTIME_ON

            AdifTimeOff = NewTIME_OFF
            AdifBand = NewBAND

            ' 2019/7/1修正
            setRemarks()                       'ログファイルへの書き込み
            ' setRemarks runs once before sendLog and again after the counter is incremented, so
            ' its second run sees the updated counter.
            sendLog()                          'ログ送信

            If useCounter Then counter = counter + 1   'カウンター
            setRemarks()                       'ログファイルへの書き込み


        Catch ex As Exception
            ' Setup画面に導く
            SystemSounds.Exclamation.Play()
            ' Any exception from reading, splitting, parsing or filling lands here. It shows a
            ' Yes/No dialog defaulting to No, shows details only on Yes, and then continues to
            ' StartSetup.
            Dim selEr As DialogResult
            selEr = MessageBox.Show("JT65-HFのログファイルが以下のいずれかの状況です。" & vbCrLf & _
                                  "　　- ログが一つも作成されていない。" & vbCrLf & _
                                  "　　- ログに異常な文字が含まれている。" & vbCrLf & _
                                  "　　- ログが壊れている。" & vbCrLf & vbCrLf & _
                                  "エラーの詳細を表示しますか？" & vbCrLf & vbCrLf & _
                                  "「はい」をクリックするとエラーの詳細を表示します。" & vbCrLf & vbCrLf & _
                                  "「いいえ」をクリックするとSetup画面を表示します。" & vbCrLf,
                                  "エラー", MessageBoxButtons.YesNo, MessageBoxIcon.Error,
                                  MessageBoxDefaultButton.Button2)
            If selEr = DialogResult.Yes Then
                MsgBox("エラーの詳細は以下の通りです。" & vbCrLf & _
                    "「OK」をクリックするとSetup画面を表示します。" & vbCrLf & vbCrLf & _
                    "処理： JT65HFprocess" & vbCrLf & _
                    "発生： " & ex.Source & vbCrLf & _
                    "トレース： " & ex.StackTrace & vbCrLf & _
                    "説明： " & ex.Message, _
                    MsgBoxStyle.Critical, "例外 No." & Err.Number.ToString)

            ElseIf selEr = DialogResult.No Then
                ' 何もしない
                ' Setup画面に行くが下で行う
            End If
            ' Reached after either answer, so every failure in this method ends on the setup
            ' screen.
            StartSetup()
        End Try

    End Sub

    '= JTAlert2 ===============================================================================
    Private Sub JTAlertprocess()
        '==============================================================
        Dim txt_body As String = ""       '全文テキスト
        ' Same ADIF extraction as JT65HFprocess, but on filePathJTAlertLogAdi. The last full
        ' record goes to logANAjtalert.
        Dim rplc_tag As String = ""
        Dim allDatas() As String = {"", ""}
        Dim uBound_data As Integer = 0    '全文テキストの最大インデックス番号
        Dim getBody As String = ""        '一番下の空行以前の文字列
        Dim getCuts() As String
        Dim uBound_cuts As Integer = 0    '最終ログの最大インデックス番号
        '==============================================================

        '------------------------------------------------------------------------
        ' 一番下の空行以前を取り出す処理
        '------------------------------------------------------------------------
        Try

            ' 2019/07/13 文字コードはデフォルトSJIS(Shift-JIS)ということで修正
            txt_body = GetFileAllData(filePathJTAlertLogAdi, 1024)
            ' もし、英語版だと末尾が大文字になっていることがあるので、<EOH>の大文字小文字をどちらも分割できるように
            ' 置換する
            rplc_tag = txt_body.Replace("<EOH>", "<eoh>")
            ' <eoh>で分割
            allDatas = Split(rplc_tag, "<eoh>")
            '分割した配列の最大インデックス番号を格納（配列の要素数は最大インデックス番号 + 1）
            uBound_data = UBound(allDatas)
            ' 末尾の<eoh>以降を取り出す（allData(0) はログのヘッダー,allData(1) は本体）
            getBody = allDatas(uBound_data)
            ' <eoh>で分割して、配列の末尾の改行を取り出したデータに対して<eor>で分割
            getCuts = Split(getBody.Replace("<EOR>", "<eor>"), "<eor>")
            ' いらないデータがどこにあるかでインデックス番号を指定する
            ' 最大インデックス番号を格納（配列の要素数は最大インデックス番号 + 1）
            uBound_cuts = UBound(getCuts)

            '------------------------------------------------------------------------
            ' DBに投入処理のためのカットした最後の<eor>で分割された最後のログを取り出し
            '------------------------------------------------------------------------
            logANAjtalert(getCuts(uBound_cuts - 1))


            ' Guard uses only the 8-suffixed fields, so records accepted from the other logs do
            ' not suppress this one.
            If NewQSO_DATE8 = OldQSO_DATE8 And NewTIME_ON8 = OldTIME_ON8 And NewCALL8 = OldCALL8 Then Exit Sub

            TopMost = True          '  2019/7/3追加
            TopMost = False         '  2019/7/3追加


            OldQSO_DATE8 = NewQSO_DATE8
            OldTIME_ON8 = NewTIME_ON8
            OldCALL8 = NewCALL8

            TextBox1.Text() = NewCALL8                                                 'コール
            TextBox2.Text() = Mid(NewQSO_DATE8, 3, 2) + "/" + Mid(NewQSO_DATE8, 5, 2) + "/" + Mid(NewQSO_DATE8, 7, 2)                       'QSO_DATE
            TextBox3.Text() = Mid(NewTIME_ON8, 1, 2) + ":" + Mid(NewTIME_ON8, 3, 2) + "U"                    'TIME_ON

            JaStation()     '日本局をJSTに切り替え
            If JSTflag = True Then

                ' Unlike JT65HFprocess, this always parses the first five characters of the time
                ' box.
                Dim dt As DateTime = DateTime.Parse("20" + TextBox2.Text + " " + Mid(TextBox3.Text, 1, 5)).ToLocalTime()
                TextBox2.Text = Mid(dt.ToString("yyyy/MM/dd"), 3, 8)               'QSO_DATE
                If (Mid(dt.ToString("HH:mm:ss"), 3, 1)) = ":" Then
                    TextBox3.Text = Mid(dt.ToString("HH:mm:ss"), 1, 5) & "J" 'JST_TIME_ON
                Else
                    TextBox3.Text = "0" & Mid(dt.ToString("HH:mm:ss"), 1, 4) & "J" 'JST_TIME_ON
                End If
            End If

            TextBox4.Text() = NewRST_SENT                                             'RST_SENT
            TextBox5.Text() = NewRST_RCVD                                             'RST_RCVD

            If TextBox6.BackColor = Color.Yellow Then
                If checkkHz = True Then NewFREQ = zeroSupFreq(NewFREQ)
                TextBox6.Text() = NewFREQ                                               'FREQ
            End If


            ' With checkSubM on, a non-empty NewSUBMODE is shown instead of NewMODE, and an empty
            ' one falls back to NewMODE. With checkSubM off, NewMODE is always used.
            If TextBox7.BackColor = Color.Yellow Then
                If checkSubM = True Then
                    If NewSUBMODE = "" Then
                        TextBox7.Text() = NewMODE                                           'MODE
                    Else
                        TextBox7.Text() = NewSUBMODE                                        'SUBMODE
                    End If
                Else
                    TextBox7.Text() = NewMODE                                           'MODE
                End If
            End If

            TextBox8.Text() = NewGRID                                                 'GRID

            TextBox11.Text() = NewNAME                                                'NAME

            ' QTH is filled here and in JTDXprocess, but JT65HFprocess leaves TextBox12 as it is.
            TextBox12.Text() = NewQTH                                                 'QTH

            ' Decoder8 and the JTAlert caption mark this log as the source of the shown record.
            Decoder = Decoder8                                      'Decoderが報告するJOINED_CALL情報を取得
            GBtytle = "JTAlert"
            GroupBox1.Text() = GBtytle & " (HF: " & LinkJT65HF & " , JT: " & LinkWSJT & " , HQX: " & LinkHQX & " , JT-X: " & LinkWSJTX & " , DX: " & LinkJTDX & " , MSHV: " & LinkMSHV & " " & LinkMSHV2 & " , Al: " & LinkJTAlert & " , JS: " & LinkJS8Call & " , Udp: " & LinkUdp & ")"

            AdifQsoDate = NewQSO_DATE8
            AdifTimeOn = NewTIME_ON8

            AdifTimeOff = NewTIME_OFF
            AdifBand = NewBAND

            ' 2019/7/1修正
            setRemarks()                       'ログファイルへの書き込み
            sendLog()                                 'ログ送信

            If useCounter Then counter = counter + 1   'カウンター
            ' Second setRemarks run, after the counter step, as in JT65HFprocess.
            setRemarks()                       'ログファイルへの書き込み


        Catch ex As Exception
            ' Setup画面に導く
            SystemSounds.Exclamation.Play()
            ' Same error handling as JT65HFprocess; the details name JTAlertprocess.
            Dim selEr As DialogResult
            selEr = MessageBox.Show("JTAlertのログファイルが以下のいずれかの状況です。" & vbCrLf & _
                                  "　　- ログが一つも作成されていない。" & vbCrLf & _
                                  "　　- ログに異常な文字が含まれている。" & vbCrLf & _
                                  "　　- ログが壊れている。" & vbCrLf & vbCrLf & _
                                  "エラーの詳細を表示しますか？" & vbCrLf & vbCrLf & _
                                  "「はい」をクリックするとエラーの詳細を表示します。" & vbCrLf & vbCrLf & _
                                  "「いいえ」をクリックするとSetup画面を表示します。" & vbCrLf,
                                  "エラー", MessageBoxButtons.YesNo, MessageBoxIcon.Error,
                                  MessageBoxDefaultButton.Button2)
            If selEr = DialogResult.Yes Then
                MsgBox("エラーの詳細は以下の通りです。" & vbCrLf & _
                    "「OK」をクリックするとSetup画面を表示します。" & vbCrLf & vbCrLf & _
                    "処理： JTAlertprocess" & vbCrLf & _
                    "発生： " & ex.Source & vbCrLf & _
                    "トレース： " & ex.StackTrace & vbCrLf & _
                    "説明： " & ex.Message, _
                    MsgBoxStyle.Critical, "例外 No." & Err.Number.ToString)

            ElseIf selEr = DialogResult.No Then
                ' 何もしない
                ' Setup画面に行くが下で行う
            End If
            StartSetup()
        End Try

    End Sub

    '   JTDXのデータをMsgBoxへ表示
    Private Sub JTDXDTprocess()
        ' Mark written to each log line: T when the line has no DT, X when DT is outside
        ' ComboBox3..ComboBox4, @ while samples are too few, O when the average is in band, + or -
        ' when the time is shifted in that direction.
        Dim fjtadjMark As String = " "
        Dim sk As String
        Dim udpRemDtzenhan As String
        Dim ftlAdjPstm As DateTime                           'DT算術計算結果（秒数表示）からDT時刻取得用
        Dim fdt As Single                                    ' DTフォーマット用(算術演算用変数）
        ' Parsing "0:0:" plus the ComboBox7 seconds gives today at that many seconds after
        ' midnight. Subtracting ftlAdjDt later turns it into a plain offset: 0.5 becomes a 0.5 s
        ' TimeSpan that is added to every corrected time.
        Dim ftlAdjMinDT As DateTime = DateTime.Parse("0:0:" + Convert.ToSingle(SetupForm.ComboBox7.Text).ToString)         'DT計算　最小DT用
        Dim ftlAdjTextShow As String = "0.00"                'DT文字列用
        ' Today at midnight; DateTime.Now minus this is the current time of day as a TimeSpan.
        Dim ftlAdjDt As DateTime = DateTime.Parse("0:0:0")   'DT算術計算の基準時刻
        Dim i As Integer
        Dim k As Integer
        Dim udpRemstr As String                              ' 対象とする行
        Dim ftlAdjcutLogData As String                       ' 対象とする行（元の文字列）
        Dim udpRemstr2 As String
        Dim udpRemstr2_old As String
        ' These arrays are replaced wholesale by GetFileData and Split, so their declared sizes do
        ' not limit the results.
        Dim ftlAdjacqStr(256) As String
        Dim lastLine As String
        Dim lineExceptLast As String
        Dim ftlAdjacqStr2nd3(16) As String
        Dim ftlAdjacqStr2nd(16) As String
        Dim ftlAdjacqStr2nd2(16) As String
        Dim msgTmp As String = " "

        ' DT平均表計算関連
        Dim timeWait1stData1 As TimeSpan
        ' timeWait1stData1 ends as the corrected time of day, timeWait1stData2 holds the forward
        ' shift for mark +, and timeWait1stData3 holds the ComboBox7 offset.
        Dim timeWait1stData2 As TimeSpan
        Dim timeWait1stData3 As TimeSpan

        ' クロックアジャスト関連（ClockAdjast Log用）
        Dim ClockAdjSpace As String = ""
        Dim ClockAdjdtSign As String = ""
        Dim udpRemDtSignDx As String = ""
        Dim ClockAdjletsStr As String

        ' デコード時刻
        Dim ClockAdjCurrentdtTime As System.DateTime
        ' Code page of Shift_JIS, the same 932 used when the log file is read back on the first
        ' call.
        Dim ClockAdjencoding As System.Text.Encoding = System.Text.Encoding.GetEncoding("shift_jis")

        ' ストップウォッチ
        Dim fSw As Stopwatch = Stopwatch.StartNew()
        ' Restarts the stopwatch so that its value at the Stop further down is the time spent on
        ' this line since entry. That value is logged as msgTmp.
        fSw.Stop()
        fSw.Reset()
        fSw.Start()

        ' ファイル取得
        k = buffSize
        sk = " "

        ' Elements buffSize-1 and buffSize-2 of the result are used as the last and second-to-last
        ' lines of filePathJTDXAll.
        ftlAdjacqStr = GetFileData(filePathJTDXAll, k)

        k = buffSize

        ' SPACEが複数連続している場合それを一つのSPACEに変換する。
        Dim lineExceptLastR As Regex
        ' Runs of two or more whitespace characters collapse to one space, so a single-space Split
        ' gives one field per column. Field 1 separates receive lines from Transmitting lines, and
        ' field 2 is the DT value.
        lineExceptLastR = New Regex("\s{2,}")
        lineExceptLast = lineExceptLastR.Replace(ftlAdjacqStr(k - 2), " ")

        ' space(' ')１つずつ区切る
        ftlAdjacqStr2nd2 = lineExceptLast.Split(CChar(sk))

        lastLine = lineExceptLastR.Replace(ftlAdjacqStr(k - 1), " ")

        ' space(' ')１つずつ区切る
        ftlAdjacqStr2nd = lastLine.Split(CChar(sk))

        ' データがない時の検知と排除

        Try
            ' A line with no second field makes the index throw; that is read as an empty line,
            ' not as an error.
            udpRemstr2 = ftlAdjacqStr2nd(1)
        Catch ex As Exception
            udpRemstr2 = ""
        End Try

        Try
            udpRemstr2_old = ftlAdjacqStr2nd2(1)
        Catch ex As Exception
            udpRemstr2_old = ""
        End Try


        ' The last line is preferred. If it is empty or a Transmitting line, the one before it is
        ' used; with neither usable, the method returns without touching the average.
        If udpRemstr2 <> "" And udpRemstr2 <> "Transmitting" Then      ' 最後の行が受信データの場合
            udpRemstr = lastLine
            ' Keeps the line as it was before whitespace collapsing, for the end of the log line.
            ftlAdjcutLogData = ftlAdjacqStr(k - 1)

        ElseIf udpRemstr2_old <> "" And udpRemstr2_old <> "Transmitting" Then      ' 最後の一つ前の行が受信データの場合
            udpRemstr = lineExceptLast
            ftlAdjcutLogData = ftlAdjacqStr(k - 2)
        Else
            ' データがない場合
            Exit Sub
        End If

        Try

            If udpRemstr <> String.Empty Then
                ' The first call after the flag is set only records the line and loads the log
                ' history. Its DT is not averaged, so a line already present at start is never
                ' counted.
                If jtdxClockAdj1stFlg = True Then
                    ' 初回

                    ' 二回目（以降起動しない）
                    jtdxClockAdj1stFlg = False

                    jtdxOlds = udpRemstr     ' 同じ場合を検知するためにある。

                    ' Log File があればLogを読み込む
                    If File.Exists(ClockAdjLogfilePath) = True Then
                        ' Each line read is put in front of the box text, so the file's last line
                        ' ends at the top. This matches the newest-first order of lines added
                        ' later.
                        Using sr As New StreamReader(ClockAdjLogfilePath, System.Text.Encoding.GetEncoding(932))
                            Do While sr.Peek() > -1
                                SetupForm.TextBox1.Text = sr.ReadLine() & vbCrLf & SetupForm.TextBox1.Text
                            Loop
                        End Using
                    End If

                    SetupForm.clearLog()
                Else

                    ' 二回目以降
                    If udpRemstr <> jtdxOlds Then       ' 新しいデータなら

                        ' The window size is reread from ComboBox6 on every new line, and dtdata
                        ' must hold at least sumSize elements for the shift below.
                        sumSize = Convert.ToInt32(SetupForm.ComboBox6.Text)     ' DT平均計算のサンプル数

                        ' jtdxOlds is updated before parsing, so a line that throws below is not
                        ' processed again on the next call.
                        jtdxOlds = udpRemstr   ' jtdxOldsを更新

                        ftlAdjacqStr2nd3 = udpRemstr.Split(CChar(sk))  'space(' ')１つずつ区切る

                        udpRemDtzenhan = ftlAdjacqStr2nd3(2)         ' DT

                        ClockAdjCurrentdtTime = Date.Now ' デコード時刻
                        ' Ncounter wraps from 999 to 0, so it stays within the three digits of its
                        ' D3 field.
                        Ncounter = Ncounter + 1
                        If Ncounter > 999 Then
                            Ncounter = 0
                        End If

                        ' A DT of "-" skips averaging and any time change; it is logged with mark
                        ' T and *.* for the DT.
                        If udpRemDtzenhan = "-" Then           ' DT値が-になっていればスキップする。
                            timeWait1stData1 = DateTime.Now.Subtract(ftlAdjDt)
                            fjtadjMark = "T"                        ' デコードできなくて送られてくるケース
                            msgTmp = "0.00"
                        Else
                            ' The DT text is compared with the ComboBox3 and ComboBox4 limits
                            ' through implicit numeric conversion, both ends inclusive. A
                            ' non-numeric DT throws into the Catch, which resets divs.
                            If udpRemDtzenhan >= Convert.ToSingle(SetupForm.ComboBox3.Text) And udpRemDtzenhan <= Convert.ToSingle(SetupForm.ComboBox4.Text) Then

                                ' Moves each value one place toward the end, dropping the one at
                                ' index sumSize-1, and then stores the newest DT at index 0.
                                For i = 0 To (sumSize - 2)
                                    dtdata(sumSize - 1 - i) = dtdata(sumSize - 2 - i)      ' 位置をずらす
                                Next
                                dtdata(0) = Convert.ToSingle(udpRemDtzenhan)
                                ' divs counts samples held in the window, capped at sumSize.
                                divs = divs + 1
                                If divs > sumSize Then
                                    divs = sumSize
                                End If

                                ' Dt平均処理
                                dtsum = 0
                                ' Averages the newest divs values: with divs 3 and values 0.2, 0.4
                                ' and 0.6, dtsum is 1.2 and dtave 0.4.
                                For i = 0 To (divs - 1)
                                    dtsum = dtsum + dtdata(i)
                                Next

                                dtave = dtsum / divs
                                timeWait1stData3 = ftlAdjMinDT.Subtract(ftlAdjDt)

                                ' No adjustment until divs exceeds ComboBox5, so the first samples
                                ' only fill the window (mark @).
                                If divs > Convert.ToInt32(SetupForm.ComboBox5.Text) Then
                                    ' The in-band test excludes both ends, so an average equal to
                                    ' ComboBox1 or ComboBox2 counts as out of band and is
                                    ' adjusted.
                                    If dtave > Convert.ToSingle(SetupForm.ComboBox1.Text) And dtave < Convert.ToSingle(SetupForm.ComboBox2.Text) Then
                                        ' DT平均が範囲内なら調整しない
                                        timeWait1stData1 = DateTime.Now.Subtract(ftlAdjDt)
                                        timeWait1stData1 = timeWait1stData1.Add(timeWait1stData3)
                                        fjtadjMark = "O"

                                    Else
                                        ' DT平均が範囲外なら時刻を調整する

                                        If dtave > 0 Then                      ' DTの符号を切り離す
                                            ' A positive average gives mark - and is subtracted
                                            ' from the time of day. A negative one gives mark +
                                            ' and its size is added.
                                            fdt = dtave
                                            fjtadjMark = "-"
                                        Else
                                            fdt = -dtave
                                            fjtadjMark = "+"
                                        End If

                                        If fjtadjMark = "-" Then
                                            ftlAdjTextShow = Convert.ToString(fdt)
                                            ' Worked case at 12:00:00.00 with ComboBox7 0.5: dtave
                                            ' 0.8 gives 12:00:00.00 - 0.8 s + 0.5 s = 11:59:59.70.
                                            ' Under the same conditions, dtave -0.8 gives
                                            ' 12:00:01.30.
                                            ftlAdjPstm = DateTime.Parse("0:0:" + ftlAdjTextShow)
                                            timeWait1stData1 = DateTime.Now.Subtract(ftlAdjPstm)
                                        Else
                                            ftlAdjTextShow = Convert.ToString(fdt)
                                            ftlAdjPstm = DateTime.Parse("0:0:" + ftlAdjTextShow)
                                            timeWait1stData2 = ftlAdjPstm.Subtract(ftlAdjDt)
                                            timeWait1stData1 = DateTime.Now.Subtract(ftlAdjDt)
                                            timeWait1stData1 = timeWait1stData1.Add(timeWait1stData2)
                                        End If
                                        timeWait1stData1 = timeWait1stData1.Add(timeWait1stData3)

                                        ' Receives the corrected time of day in TimeSpan text
                                        ' form, such as 11:59:59.7000000. Only the + and -
                                        ' branches reach this assignment.
                                        TimeString = timeWait1stData1.ToString

                                        If ClockAdjReset = "True" Then
                                            ' With ClockAdjReset set to the string True, the
                                            ' sample count restarts at 0. The next adjustment then
                                            ' waits for more than ComboBox5 new samples, and older
                                            ' dtdata values are simply overwritten.
                                            divs = 0  ' DT平均の計算をやり直す
                                        End If
                                    End If
                                Else
                                    timeWait1stData1 = DateTime.Now.Subtract(ftlAdjDt)
                                    fjtadjMark = "@"
                                End If

                            Else
                                ' An out-of-range DT is logged as X and never enters the window.
                                timeWait1stData1 = DateTime.Now.Subtract(ftlAdjDt)
                                fjtadjMark = "X"                    ' DTが範囲外
                            End If

                            ' Milliseconds since entry, converted to text implicitly; the log line
                            ' keeps its first four characters.
                            fSw.Stop()
                            msgTmp = fSw.Elapsed.TotalMilliseconds
                        End If

                        ' A non-negative average gets a leading +, and one that formats as 0.0
                        ' gets a space instead. A negative one keeps the minus from ToString.
                        If dtave >= 0 Then
                            ClockAdjSpace = "+"
                        End If
                        If dtave.ToString("F1") = "0.0" Then
                            ClockAdjSpace = " "
                        End If
                        If dtsum >= 0 Then
                            ClockAdjdtSign = "+"
                        End If
                        If dtsum.ToString("F1") = "0.0" Then
                            ClockAdjdtSign = " "
                        End If

                        ' A DT of "-" is shown as *.* after a space. A positive DT gets a +, and a
                        ' negative one keeps its own minus.
                        If udpRemDtzenhan = "-" Then           ' DT値が「-」になっていたら
                            udpRemDtSignDx = " "
                            udpRemDtzenhan = "*.*"
                        Else
                            If udpRemDtzenhan.Substring(0, 1) = "-" Then    ' データに「-」が含まれている？
                            Else
                                udpRemDtSignDx = "+"
                            End If

                        End If

                        ' Only + and - lines carry the corrected time; the others show --:--:--.--
                        ' in its place. Padding with "000" before Substring keeps the time at 11
                        ' characters (12:00:00 becomes 12:00:00000) and msgTmp at four (3.1416
                        ' becomes 3.14).
                        If fjtadjMark = "+" Or _
                            fjtadjMark = "-" Then
                            ClockAdjletsStr = Ncounter.ToString("D3") + " " + Convert.ToInt32(divs).ToString("D3") + " " +
                            fjtadjMark + " " + ClockAdjCurrentdtTime.ToString("HH:mm:ss.ff") + " " + (timeWait1stData1.ToString + "000").Substring(0, 11) + " " +
                            ClockAdjSpace + dtave.ToString("F1") + " " + "jt-x" + " " + udpRemDtSignDx +
                            udpRemDtzenhan + " " + (msgTmp + "000").Substring(0, 4) + " " + ftlAdjcutLogData + vbCrLf

                        Else
                            ClockAdjletsStr = Ncounter.ToString("D3") + " " + Convert.ToInt32(divs).ToString("D3") + " " +
                           fjtadjMark + " " + ClockAdjCurrentdtTime.ToString("HH:mm:ss.ff") + " " + "--:--:--.--" + " " +
                           ClockAdjSpace + dtave.ToString("F1") + " " + "jt-x" + " " + udpRemDtSignDx +
                           udpRemDtzenhan + " " + (msgTmp + "000").Substring(0, 4) + " " + ftlAdjcutLogData + vbCrLf
                        End If


                        ' Written to the file only when ClockAdjCreateLog is the string True; the
                        ' setup box receives every line, newest first.
                        If ClockAdjCreateLog = "True" Then
                            File.AppendAllText(ClockAdjLogfilePath, ClockAdjletsStr, ClockAdjencoding)
                        End If

                        SetupForm.TextBox1.Text = ClockAdjletsStr & SetupForm.TextBox1.Text


                        fSw.Reset()
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any failure while parsing, averaging or setting the time lands here. divs is reset
            ' so averaging starts again from new samples.
            System.Media.SystemSounds.Exclamation.Play()
            MsgBox("Clock Adjust を使うには管理者権限で起動し直してください。" & vbCrLf & _
                   "OKをクリックするとDT平均値をクリアして復帰します。" & vbCrLf & vbCrLf & _
                   "エラーの詳細は以下の通りです。" & vbCrLf & _
                   "処理： JTDXDTProcess" & vbCrLf & _
                   "発生： " & ex.Source & vbCrLf & _
                   "トレース： " & ex.StackTrace & vbCrLf & _
                   "説明： " & ex.Message, _
                   MsgBoxStyle.Critical, "例外 No." & Err.Number.ToString)

            divs = 0
        Finally
            ' Runs on every path that reaches the Try, leaving the stopwatch cleared.
            fSw.Reset()
        End Try

    End Sub

    ''' <summary>
    ''' Same ADIF extraction as JTAlertprocess, but on filePathJTDXLogAdi. It passes the last full
    ''' record to logANAjtdx and uses the 5-suffixed fields.
    ''' </summary>
    Private Sub JTDXprocess()
        '==============================================================
        Dim txt_body As String = ""       '全文テキスト
        Dim rplc_tag As String = ""
        Dim allDatas() As String = {"", ""}
        Dim uBound_data As Integer = 0    '全文テキストの最大インデックス番号
        Dim getBody As String = ""        '一番下の空行以前の文字列
        Dim getCuts() As String
        Dim uBound_cuts As Integer = 0    '最終ログの最大インデックス番号
        '==============================================================

        '------------------------------------------------------------------------
        ' 一番下の空行以前を取り出す処理
        '------------------------------------------------------------------------
        Try

            ' 2019/07/13 文字コードはデフォルトSJIS(Shift-JIS)ということで修正
            txt_body = GetFileAllData(filePathJTDXLogAdi, 1024)
            ' もし、英語版だと末尾が大文字になっていることがあるので、<EOH>の大文字小文字をどちらも分割できるように
            ' 置換する
            rplc_tag = txt_body.Replace("<EOH>", "<eoh>")
            ' <eoh>で分割
            allDatas = Split(rplc_tag, "<eoh>")
            '分割した配列の最大インデックス番号を格納（配列の要素数は最大インデックス番号 + 1）
            uBound_data = UBound(allDatas)
            ' 末尾の<eoh>以降を取り出す（allData(0) はログのヘッダー,allData(1) は本体）
            getBody = allDatas(uBound_data)
            ' <eoh>で分割して、配列の末尾の改行を取り出したデータに対して<eor>で分割
            getCuts = Split(getBody.Replace("<EOR>", "<eor>"), "<eor>")
            ' いらないデータがどこにあるかでインデックス番号を指定する
            ' 最大インデックス番号を格納（配列の要素数は最大インデックス番号 + 1）
            uBound_cuts = UBound(getCuts)

            '------------------------------------------------------------------------
            ' DBに投入処理のためのカットした最後の<eor>で分割された最後のログを取り出し
            '------------------------------------------------------------------------
            logANAjtdx(getCuts(uBound_cuts - 1))

            ' fkthwFlg is set False just above the guard, so the exit depends only on the date,
            ' time and call comparison.
            Dim fkthwFlg As Boolean
            fkthwFlg = False

            If NewQSO_DATE5 = OldQSO_DATE5 And NewTIME_ON5 = OldTIME_ON5 And NewCALL5 = OldCALL5 _
                                                  And fkthwFlg = False Then
                Exit Sub
            End If

            TopMost = True          '  2019/7/3追加
            TopMost = False         '  2019/7/3追加

            ' 2019/7/12 追加 (OldLogを格納って今入るようにした)
            OldQSO_DATE5 = NewQSO_DATE5
            ' Stored before the boxes are filled, as in the other two log methods, so a later
            ' failure does not cause a retry of this record.
            OldTIME_ON5 = NewTIME_ON5
            OldCALL5 = NewCALL5

            TextBox1.Text() = NewCALL5                                                 'コール
            TextBox2.Text() = Mid(NewQSO_DATE5, 3, 2) + "/" + Mid(NewQSO_DATE5, 5, 2) + "/" + Mid(NewQSO_DATE5, 7, 2)                       'QSO_DATE
            TextBox3.Text() = Mid(NewTIME_ON5, 1, 2) + ":" + Mid(NewTIME_ON5, 3, 2) + "U"                    'TIME_ON

            JaStation()     '日本局をJSTに切り替え

            If JSTflag = True Then
                ' Same UTC-to-local conversion as JTAlertprocess, always parsing the first five
                ' characters of the time box.
                Dim dt As DateTime = DateTime.Parse("20" + TextBox2.Text + " " + Mid(TextBox3.Text, 1, 5)).ToLocalTime()
                TextBox2.Text = Mid(dt.ToString("yyyy/MM/dd"), 3, 8)               'QSO_DATE
                If (Mid(dt.ToString("HH:mm:ss"), 3, 1)) = ":" Then
                    TextBox3.Text = Mid(dt.ToString("HH:mm:ss"), 1, 5) & "J" 'JST_TIME_ON
                Else
                    TextBox3.Text = "0" & Mid(dt.ToString("HH:mm:ss"), 1, 4) & "J" 'JST_TIME_ON
                End If
            End If

            TextBox4.Text() = NewRST_SENT                                             'RST_SENT
            TextBox5.Text() = NewRST_RCVD                                             'RST_RCVD

            If TextBox6.BackColor = Color.Yellow Then
                If checkkHz = True Then NewFREQ = zeroSupFreq(NewFREQ)
                TextBox6.Text() = NewFREQ                                               'FREQ
            End If

            ' Same submode choice as JTAlertprocess, applied only while the mode box is yellow.
            If TextBox7.BackColor = Color.Yellow Then
                If checkSubM = True Then
                    If NewSUBMODE = "" Then
                        TextBox7.Text() = NewMODE                                           'MODE
                    Else
                        TextBox7.Text() = NewSUBMODE                                        'SUBMODE
                    End If
                Else
                    TextBox7.Text() = NewMODE                                           'MODE
                End If
            End If

            TextBox8.Text() = NewGRID                                                 'GRID

            TextBox11.Text() = NewNAME                                                'NAME

            TextBox12.Text() = NewQTH                                                 'QTH

            ' Decoder5 and the JTDX caption mark this log as the source of the shown record.
            Decoder = Decoder5                                      'Decoderが報告するJOINED_CALL情報を取得
            GBtytle = "JTDX"
            GroupBox1.Text() = GBtytle & " (HF: " & LinkJT65HF & " , JT: " & LinkWSJT & " , HQX: " & LinkHQX & " , JT-X: " & LinkWSJTX & " , DX: " & LinkJTDX & " , MSHV: " & LinkMSHV & " " & LinkMSHV2 & " , Al: " & LinkJTAlert & " , JS: " & LinkJS8Call & " , Udp: " & LinkUdp & ")"

            AdifQsoDate = NewQSO_DATE5
            AdifTimeOn = NewTIME_ON5

            AdifTimeOff = NewTIME_OFF
            AdifBand = NewBAND

            ' 2019/7/1修正
            setRemarks()                       'ログファイルへの書き込み
            sendLog()                            'ログ送信

            If useCounter Then counter = counter + 1   'カウンター
            ' Second setRemarks run after the counter step, matching the order in the other two
            ' log methods.
            setRemarks()                       'ログファイルへの書き込み

        Catch ex As Exception
            ' Setup画面に導く
            SystemSounds.Exclamation.Play()
            ' Same error handling as the other log readers; the details name JTDXprocess, and
            ' StartSetup follows either answer.
            Dim selEr As DialogResult
            selEr = MessageBox.Show("JTDXのログファイルが以下のいずれかの状況です。" & vbCrLf & _
                                  "　　- ログが一つも作成されていない。" & vbCrLf & _
                                  "　　- ログに異常な文字が含まれている。" & vbCrLf & _
                                  "　　- ログが壊れている。" & vbCrLf & vbCrLf & _
                                  "エラーの詳細を表示しますか？" & vbCrLf & vbCrLf & _
                                  "「はい」をクリックするとエラーの詳細を表示します。" & vbCrLf & vbCrLf & _
                                  "「いいえ」をクリックするとSetup画面を表示します。" & vbCrLf,
                                  "エラー", MessageBoxButtons.YesNo, MessageBoxIcon.Error,
                                  MessageBoxDefaultButton.Button2)
            If selEr = DialogResult.Yes Then
                MsgBox("エラーの詳細は以下の通りです。" & vbCrLf & _
                    "「OK」をクリックするとSetup画面を表示します。" & vbCrLf & vbCrLf & _
                    "処理： JTDXprocess" & vbCrLf & _
                    "発生： " & ex.Source & vbCrLf & _
                    "トレース： " & ex.StackTrace & vbCrLf & _
                    "説明： " & ex.Message, _
                    MsgBoxStyle.Critical, "例外 No." & Err.Number.ToString)
            ElseIf selEr = DialogResult.No Then
                ' 何もしない
                ' Setup画面に行くが下で行う
            End If
            StartSetup()
        End Try

    End Sub

    ''' <summary>
    ''' Switches the mode box between yellow and white. The log methods write NewMODE or NewSUBMODE
    ''' into it only while it is yellow, so a white box keeps its current text.
    ''' </summary>
    Private Sub Label7_Click(sender As Object, e As EventArgs) Handles Label7.Click

        '    ← Mode（Label7）をクリックしてMODE（TextBox7)が黄色なら白に、白なら黄色にする
        If TextBox7.BackColor = Color.Yellow Then
            TextBox7.BackColor = Color.White
        Else
            TextBox7.BackColor = Color.Yellow
        End If

    End Sub

End Class
