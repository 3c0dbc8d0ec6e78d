' Sets up and checks the links to the log files of several digital-mode programs, then records
' each log's newest entry as the starting point. setPath asks about eight sources in a fixed
' order: JT65-HF, WSJT, WSJT-X, HQX, JTDX, MSHV, MSHV2 and JTAlert. For each source the user
' accepts, it picks the path, checks that the file exists, marks the source as linked, reads the
' file and copies that source's New date, time and call into its Old fields. setParam runs the
' same pattern without prompts, plus JS8Call and a UDP port check, and each source is gated by its
' Decoder flag. It marks disabled or missing sources with "X" and ends by writing every link state
' into the group box caption. Both methods share the per-source Link strings, the Old and New
' fields, and buffSize as the read limit.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '<設定］
    Public filePathWSJTLog As String                           'WSJTのパス
    ''' <summary>
    ''' Checked by File.Exists in both setPath and setParam. Any path that does not point to an
    ''' existing file leaves WSJT-X unlinked.
    ''' </summary>
    Public filePathWSJTXLogAdi As String                       'WSJTXのパス

    ''' <summary>
    ''' The three WSJT Old fields are filled straight from the comma-split fields of the log line,
    ''' not copied from New fields as the other sources are.
    ''' </summary>
    Private OldCALL2 As String                                'テーブルの最新データートレース用（WSJT）
    Private OldQSO_DATE2 As String                            'テーブルの最新データートレース用（WSJT）
    Private OldTIME_ON2 As String                             'テーブルの最新データートレース用（WSJT）
    ''' <summary>
    ''' The WSJT-X Old triple is copied from NewCALL3, NewQSO_DATE3 and NewTIME_ON3 right after
    ''' logANAwsjtx has run on the text just read.
    ''' </summary>
    Private OldCALL3 As String                                'テーブルの最新データートレース用（WSJT-X）
    Private OldQSO_DATE3 As String                            'テーブルの最新データートレース用（WSJT-X）
    Private OldTIME_ON3 As String                             'テーブルの最新データートレース用（WSJT-X）

    ''' <summary>
    ''' Assigned only outside this file. Here it is only read, as the value copied into OldCALL3.
    ''' </summary>
    Private NewCALL3 As String                                '最近アップデートされたデータ用（WSJTX）

    Private NewQSO_DATE3 As String                            '最近アップデートされたデータ用（WSJTX）

    Private NewTIME_ON3 As String                             '最近アップデートされた時間用（WSJTX）

    '<JT Link 表示>

    '<JTDecoder>
    Public Decoder1Enable As Boolean
    ''' <summary>
    ''' Decoder1Enable through Decoder10Enable each gate one source in setParam, in this order:
    ''' JT65-HF, WSJT, HQX, WSJT-X, JTDX, MSHV, MSHV2, JTAlert, JS8Call and UDP. This flag gates
    ''' WSJT. A False flag gives "X" even when the file exists.
    ''' </summary>
    Public Decoder2Enable As Boolean
    Public Decoder3Enable As Boolean
    Public Decoder4Enable As Boolean
    Public Decoder5Enable As Boolean
    Public Decoder6Enable As Boolean
    Public Decoder7Enable As Boolean
    Public Decoder8Enable As Boolean
    Public Decoder9Enable As Boolean
    Public Decoder10Enable As Boolean

    ''' <summary>
    ''' Each prompt only decides whether its path picker runs now. Choosing Cancel leaves that
    ''' source's path, Link string and Old values as they were, so the same source can be set up
    ''' later.
    ''' </summary>
    Private Sub setPath()

        '<ここでWSJT-LogLinkのパス　をセットする。）

        'F11. JT65-HF のファイルのセット
        Dim responce As Integer
        ' MsgBox with vbOKCancel returns vbOK or vbCancel. Only vbOK goes on to choose a file for
        ' this source.
        responce = MsgBox("'11: JT65-HF:jt65hf_log.adi へのリンクを設定してください。" & vbCrLf &
                        "「ＯＫ」：　　　今すぐリンクを設定する時" & vbCrLf &
                        "「キャンセル」：　あとでリンクを設定する時", vbOKCancel)

        If responce = vbOK Then
            '「ＯＫ」が押された場合の処理
            setFilePathJT65HFLog()

            ' Runs after setFilePathJT65HFLog. If the chosen path does not exist, LinkJT65HF keeps
            ' its earlier value.
            If IO.File.Exists(filePathJT65HFLog) Then                            'JT-HF LOGファイルの存在をチェックする 
                LinkJT65HF = "O"

                ' buffSize is passed as the line limit for the reader. Every source in both
                ' methods uses the same limit.
                Dim maxline As Integer = buffSize
                Dim outString As String = GetJT65HF(filePathJT65HFLog,
                                                    maxline)
                ' Parsing comes before the copy below, so Old takes whatever New holds once
                ' logANAjt65hf has run on this text.
                Call logANAjt65hf(outString)

                ' Copying New into Old makes the Old triple match the newest JT65-HF entry read
                ' here.
                OldQSO_DATE = NewQSO_DATE                               'OLDに記録
                OldTIME_ON = NewTIME_ON
                OldCALL = NewCALL
            Else
                'ファイルが存在しなかった時の処理（何もない）
            End If
        Else
            '「キャンセル」が押された場合の処理（何もない）
        End If

        '12. WSJT6/7/9/10のファイルのセット

        responce = MsgBox("'12: WSJT6/7/9/10:WSJT.LOG へのリンクを設定してください。" & vbCrLf &
                        "「ＯＫ」：　　　今すぐリンクを設定する時" & vbCrLf &
                        "「キャンセル」：　あとでリンクを設定する時", vbOKCancel)

        If responce = vbOK Then
            '「ＯＫ」が押された場合の処理
            setFilePathWSJTLog()

            ' Only an existing file sets LinkWSJT to "O". No parse routine runs for WSJT; its
            ' fields are split out here instead.
            If IO.File.Exists(filePathWSJTLog) Then                            'WSJT LOGファイルの存在をチェックする 
                LinkWSJT = "O"

                Dim maxline As Integer = buffSize
                Dim delimiter As String = ","
                Dim outString As String = GetWSJT(filePathWSJTLog,
                                                  maxline)

                ' Split returns a new array, so the seven-slot buffer is replaced and its size
                ' places no limit on the field count. For example, "a,b,c,d" gives four fields,
                ' and fields 0 to 2 become the date, time and call.
                Dim outStringWords() As String = New String(6) {}                   'データ用バッファを定義する
                outStringWords = Split(outString, delimiter)                        'カンマ単位でデータを分割する
                ' Field 0 is the date, 1 the time and 2 the call. An empty log or a last line with
                ' fewer than three comma-separated fields leaves the Old values as they are.
                If outStringWords.Length > 2 Then
                    OldQSO_DATE2 = outStringWords(0)                                    'OLDに記録
                    OldTIME_ON2 = outStringWords(1)
                    OldCALL2 = outStringWords(2)
                End If
            Else
                'ファイルが存在しなかった時の処理（何もない）
            End If
        Else
            '「キャンセル」が押された場合の処理（何もない）
        End If

        'F13. WSJT-Xのファイルのセット
        responce = MsgBox("'13: WSJT-X: wsjt_log.adi へのリンクを設定してください。" & vbCrLf &
                        "「ＯＫ」：　　　今すぐリンクを設定する時" & vbCrLf &
                        "「キャンセル」：　あとでリンクを設定する時", vbOKCancel)

        If responce = vbOK Then
            '「ＯＫ」が押された場合の処理
            setFilePathWSJTXLog()

            ' The WSJT-X path comes from setFilePathWSJTXLog. Its steps follow the JT65-HF
            ' pattern: read, parse, then copy New into Old.
            If IO.File.Exists(filePathWSJTXLogAdi) Then                            'WSJT-X LOGファイルの存在をチェックする 
                LinkWSJTX = "O"

                Dim maxline As Integer = buffSize
                Dim delimiter As String = ","
                Dim outString As String = GetWSJTX(filePathWSJTXLogAdi,
                                                   maxline)

                ' logANAwsjtx runs on the raw text before the New-to-Old copy, the same order as
                ' for JT65-HF.
                Call logANAwsjtx(outString)
                OldQSO_DATE3 = NewQSO_DATE3                                        'old data Record
                OldTIME_ON3 = NewTIME_ON3
                OldCALL3 = NewCALL3
            Else
                'ファイルが存在しなかった時の処理（何もない）
            End If
        Else
            '「キャンセル」が押された場合の処理（何もない）
        End If


        'F14. HQX のファイルのセット
        responce = MsgBox("'14: JT65-HF HB9HQX-Edition: JT65-Log.sqlite へのリンクを設定してください。" & vbCrLf &
                        "「ＯＫ」：　　　今すぐリンクを設定する時" & vbCrLf &
                        "「キャンセル」：　あとでリンクを設定する時", vbOKCancel)

        If responce = vbOK Then
            '「ＯＫ」が押された場合の処理
            setFilePathHqxLog()

            ' GetHQX reads the SQLite log. No parse routine is called for HQX; the copy below uses
            ' the current New values.
            If IO.File.Exists(filePathHqxLog) Then                            'HQX LOGファイルの存在をチェックする 
                LinkHQX = "O"

                'Form 10件ファイルの更新用のコード（最新の１０件のレコードを抽出する）
                Dim maxline As Integer = buffSize
                Dim outString As String = GetHQX(filePathHqxLog,
                                                 maxline)

                ' The HQX Old triple takes NewQSO_DATE4, NewTIME_ON4 and NewCALL4 as they stand
                ' after GetHQX.
                OldQSO_DATE4 = NewQSO_DATE4
                OldTIME_ON4 = NewTIME_ON4
                OldCALL4 = NewCALL4
            Else
                'ファイルが存在しなかった時の処理（何もない）
            End If
        Else
            '「キャンセル」が押された場合の処理（何もない）
        End If

        'F15.  wsjt_log.adi のファイルのセット
        responce = MsgBox("'15: JTDX: wsjt_log.adi へのリンクを設定してください。" & vbCrLf & "「ＯＫ」：　　　今すぐリンクを設定する時" & vbCrLf &
                        "「キャンセル」：　あとでリンクを設定する時", vbOKCancel)

        If responce = vbOK Then
            '「ＯＫ」が押された場合の処理
            setFilePathJTDXLog()

            ' JTDX is also an ADIF log. Its Old triple uses index 5.
            If IO.File.Exists(filePathJTDXLogAdi) Then                            'JTDX LOGファイルの存在をチェックする 
                LinkJTDX = "O"

                'Form 10件ファイルの更新用のコード（最新の１０件のレコードを抽出する）
                Dim maxline As Integer = buffSize
                Dim delimiter As String = ","
                Dim outString As String = GetJTDX(filePathJTDXLogAdi,
                                                  maxline)

                ' Parse first, then copy New into Old, as for the other ADIF sources.
                Call logANAjtdx(outString)

                OldQSO_DATE5 = NewQSO_DATE5
                OldTIME_ON5 = NewTIME_ON5
                OldCALL5 = NewCALL5
            Else
                'ファイルが存在しなかった時の処理（何もない）
            End If
        Else
            '「キャンセル」が押された場合の処理（何もない）
        End If


        'F16.  MSHV mshvlog.edim のファイルのセット
        responce = MsgBox("'16: MSHV: mshvlog.edim へのリンクを設定してください。" & vbCrLf & "「ＯＫ」：　　　今すぐリンクを設定する時" & vbCrLf &
                        "「キャンセル」：　あとでリンクを設定する時", vbOKCancel)

        If responce = vbOK Then
            '「ＯＫ」が押された場合の処理
            setFilePathMSHVLog()

            If IO.File.Exists(filePathMSHVLogEdim) Then                            'MSHV LOGファイルの存在をチェックする 
                ' MSHV marks a link with "1" rather than "O", so the caption can tell it apart
                ' from the second instance, which uses "2".
                LinkMSHV = "1"

                'Form 10件ファイルの更新用のコード（最新の１０件のレコードを抽出する）
                Dim maxline As Integer = buffSize
                Dim delimiter As String = ","
                ' GetMSHV takes a third argument. multiThreadMshv is passed here and
                ' multiThreadMshv2 for the second instance.
                Dim outString As String = GetMSHV(filePathMSHVLogEdim,
                                                  maxline,
                                                  multiThreadMshv)

                Call logANAmshv(outString)

                OldQSO_DATE6 = NewQSO_DATE6
                OldTIME_ON6 = NewTIME_ON6
                OldCALL6 = NewCALL6
            Else
                'ファイルが存在しなかった時の処理（何もない）
            End If
        Else
            '「キャンセル」が押された場合の処理（何もない）
        End If


        'F17.  MSHV2 mshvlog.edim のファイルのセット
        responce = MsgBox("'17: MSHV2: mshvlog.edim へのリンクを設定してください。" & vbCrLf & "「ＯＫ」：　　　今すぐリンクを設定する時" & vbCrLf &
                        "「キャンセル」：　あとでリンクを設定する時", vbOKCancel)

        If responce = vbOK Then
            '「ＯＫ」が押された場合の処理
            setFilePathMSHV2Log()

            If IO.File.Exists(filePathMSHV2LogEdim) Then                            'MSHV2 LOGファイルの存在をチェックする 
                ' The second MSHV instance uses "2" as its link mark and index 7 for its Old and
                ' New fields.
                LinkMSHV2 = "2"

                'Form 10件ファイルの更新用のコード（最新の１０件のレコードを抽出する）
                Dim maxline As Integer = buffSize
                Dim delimiter As String = ","
                Dim outString As String = GetMSHV(filePathMSHV2LogEdim,
                                                  maxline,
                                                  multiThreadMshv2)

                ' logANAmshv2 parses the second instance, separately from logANAmshv, so each
                ' keeps its own New fields.
                Call logANAmshv2(outString)

                OldQSO_DATE7 = NewQSO_DATE7
                OldTIME_ON7 = NewTIME_ON7
                OldCALL7 = NewCALL7
            Else
                'ファイルが存在しなかった時の処理（何もない）
            End If
        Else
            '「キャンセル」が押された場合の処理（何もない）
        End If


        '<---- F18 JTAlert log.adi のファイルのセット
        responce = MsgBox("'18: JTAlert: log.adi へのリンクを設定してください。" & vbCrLf & "「ＯＫ」：　　　今すぐリンクを設定する時" & vbCrLf &
                        "「キャンセル」：　あとでリンクを設定する時", vbOKCancel)

        If responce = vbOK Then
            '「ＯＫ」が押された場合の処理
            setFilePathJTAlertLog()

            ' JTAlert's ADIF log follows the same pattern, with index 8.
            If IO.File.Exists(filePathJTAlertLogAdi) Then                            'JTAlert LOGファイルの存在をチェックする 
                LinkJTAlert = "O"

                'Form 10件ファイルの更新用のコード（最新の１０件のレコードを抽出する）
                Dim maxline As Integer = buffSize
                Dim delimiter As String = ","
                Dim outString As String = GetJTAlert(filePathJTAlertLogAdi,
                                                  maxline)

                Call logANAjtalert(outString)

                OldQSO_DATE8 = NewQSO_DATE8
                OldTIME_ON8 = NewTIME_ON8
                OldCALL8 = NewCALL8
            Else
                'ファイルが存在しなかった時の処理（何もない）
            End If
        Else
            '「キャンセル」が押された場合の処理（何もない）
        End If

        ' Runs after all eight prompts, whichever answers were given.
        setFilePathClockAdjLog()                                   'For Weblog

    End Sub

    ''' <summary>
    ''' Unlike setPath, every source here ends with a definite Link value of "O", "1", "2" or "X". A
    ''' source that is disabled or whose file is missing is reset to "X" rather than left as it was.
    ''' </summary>
    Private Sub setParam()

        Dim delimiter As String = ","

        ' Because the operator is And rather than AndAlso, File.Exists runs even when the flag is
        ' False. File.Exists returns False for an empty or Nothing path rather than throwing.
        If IO.File.Exists(filePathJT65HFLog) And Decoder1Enable Then                           'Check existence of JT-HF LOG file
            LinkJT65HF = "O"
            Dim maxline As Integer = buffSize                                   'Form 10件ファイルの更新用のコード（最新の１０件のレコードを抽出する）
            Dim outString As String = GetJT65HF(filePathJT65HFLog,
                                                maxline)

            Call logANAjt65hf(outString)

            OldQSO_DATE = NewQSO_DATE                               'old data Record
            OldTIME_ON = NewTIME_ON
            OldCALL = NewCALL
        Else
            ' "X" is the unlinked mark that the group box caption shows.
            LinkJT65HF = "X"
        End If

        ' The WSJT text is split here rather than parsed by a logANA routine, the same as in
        ' setPath.
        If IO.File.Exists(filePathWSJTLog) And Decoder2Enable Then                           'Check existence of WSJT LOG file
            LinkWSJT = "O"
            Dim maxline As Integer = buffSize
            Dim outString As String = GetWSJT(filePathWSJTLog,
                                              maxline)

            Dim outStringWords() As String

            ' The line is split on commas. An empty log or a line without fields 0 to 2 leaves
            ' the Old values as they are.
            outStringWords = Split(outString, delimiter)                    'カンマ単位でデータを分割する
            ' "d,t,c" has three fields and sets all three Old values. "d,t" has two and is
            ' skipped.
            If outStringWords.Length > 2 Then
                OldQSO_DATE2 = outStringWords(0)                                'old data Record
                OldTIME_ON2 = outStringWords(1)
                OldCALL2 = outStringWords(2)
            End If
        Else
            LinkWSJT = "X"
        End If

        ' Here the HQX check runs before the WSJT-X check, while setPath asks about WSJT-X first.
        ' Both store to separate fields, so the order has no effect on the values.
        If IO.File.Exists(filePathHqxLog) And Decoder3Enable Then                           'Check existence of HQX LOG file with path = filePathHqxLog
            LinkHQX = "O"
            ' GetHQX returns no text for a parse routine here either. The HQX Old triple is copied
            ' from the index-4 New fields.
            Dim maxlinesqlite As Integer = buffSize
            Dim outString As String = GetHQX(filePathHqxLog,
                                             maxlinesqlite)

            OldQSO_DATE4 = NewQSO_DATE4
            OldTIME_ON4 = NewTIME_ON4
            OldCALL4 = NewCALL4
        Else
            LinkHQX = "X"
        End If

        ' WSJT-X uses index 3 for its Old and New fields, as in setPath.
        If IO.File.Exists(filePathWSJTXLogAdi) And Decoder4Enable Then                           'Check existence of WSJT-X LOG file
            LinkWSJTX = "O"
            Dim maxline As Integer = buffSize
            Dim outString As String = GetWSJTX(filePathWSJTXLogAdi,
                                               maxline)

            Call logANAwsjtx(outString)
            OldQSO_DATE3 = NewQSO_DATE3                                 'old data Record
            OldTIME_ON3 = NewTIME_ON3
            OldCALL3 = NewCALL3
        Else
            LinkWSJTX = "X"
        End If


        '<ここでJTDX（WSJT-X Decode) wsjtx_log.adi　をセットする。）
        If IO.File.Exists(filePathJTDXLogAdi) And Decoder5Enable Then                           'Check existence of JTDX LOG file
            LinkJTDX = "O"
            Dim maxline As Integer = buffSize
            Dim outString As String = GetJTDX(filePathJTDXLogAdi,
                                              maxline)

            Call logANAjtdx(outString)

            OldQSO_DATE5 = NewQSO_DATE5                                'old data Record
            OldTIME_ON5 = NewTIME_ON5
            OldCALL5 = NewCALL5
        Else
            LinkJTDX = "X"
        End If

        '<ここでMSHV　のログファイル　MSHVLOG.edim　をセットする。）
        If IO.File.Exists(filePathMSHVLogEdim) And Decoder6Enable Then                           'Check existence of MSHV LOG file
            LinkMSHV = "1"
            Dim maxline As Integer = buffSize
            Dim outString As String = GetMSHV(filePathMSHVLogEdim,
                                              maxline,
                                              multiThreadMshv)

            ' On "-1", logANAmshv is skipped and the MSHV Old triple keeps its earlier values.
            If outString <> "-1" Then
                Call logANAmshv(outString)

                OldQSO_DATE6 = NewQSO_DATE6                                 'old data Record
                OldTIME_ON6 = NewTIME_ON6
                OldCALL6 = NewCALL6
            Else
                LinkMSHV = "X"
            End If
        Else
            LinkMSHV = "X"
        End If


        '<ここでMSHV２　のログファイル　MSHV2LOG.edim　をセットする。）

        If IO.File.Exists(filePathMSHV2LogEdim) And Decoder7Enable Then                           'Check existence of MSHV2 LOG file
            ' MSHV2 follows the MSHV steps with index 7 and the mark "2".
            LinkMSHV2 = "2"
            Dim maxline As Integer = buffSize
            Dim outString As String = GetMSHV(filePathMSHV2LogEdim,
                                              maxline,
                                              multiThreadMshv2)

            ' "-1" marks a failed read, as for MSHV.
            If outString <> "-1" Then
                Call logANAmshv2(outString)
                OldQSO_DATE7 = NewQSO_DATE7                                 'old data Record
                OldTIME_ON7 = NewTIME_ON7
                OldCALL7 = NewCALL7
            Else
                LinkMSHV2 = "X"
            End If
        Else
            LinkMSHV2 = "X"
        End If

        '<ここでJTAlert　のログファイル　JTAlertバージョン2 adi　をセットする。）
        If IO.File.Exists(filePathJTAlertLogAdi) And Decoder8Enable Then                           'Check existence of JT ALERT LOG file

            LinkJTAlert = "O"
            Dim maxline As Integer = buffSize
            Dim outString As String = GetJTAlert(filePathJTAlertLogAdi,
                                              maxline)

            Call logANAjtalert(outString)
            OldQSO_DATE8 = NewQSO_DATE8                                 'old data Record
            OldTIME_ON8 = NewTIME_ON8
            OldCALL8 = NewCALL8
        Else
            LinkJTAlert = "X"
        End If

        '<ここでJS8Call　のログファイル　js8call_log.adi　をセットする。）
        If IO.File.Exists(filePathJS8CallLogAdi) And Decoder9Enable Then                                     'Check existence of JS8Call LOG file
            LinkJS8Call = "O"
            Dim maxline As Integer = buffSize
            Dim outString As String = GetJS8Call(filePathJS8CallLogAdi,
                                              maxline)

            ' logANAjs8call runs before the index-9 New values are copied into Old.
            Call logANAjs8call(outString)
            OldQSO_DATE9 = NewQSO_DATE9                                 'old data Record
            OldTIME_ON9 = NewTIME_ON9
            OldCALL9 = NewCALL9
        Else
            LinkJS8Call = "X"
        End If

        '<ここでUdpリッスン用のポート設定をセットする。）
        If Integer.Parse(UdpPort) >= 0 And Integer.Parse(UdpPort) <= 65535 And Decoder10Enable Then
            LinkUdp = "O"
        Else
            LinkUdp = "X"
        End If

        ' Called on every run of setParam, whatever the link results are.
        setFilePathClockAdjLog()                                   'For Weblog

        ' setTitle runs before the debug check, so the " Debug" suffix is added to the title it
        ' sets.
        setTitle()

        If debugSwWeblog = True Then
            ' The suffix is appended to the current text. A second run of setParam adds it after
            ' whatever setTitle has set again.
            Me.Text = Me.Text & "  Debug"
            Me.Label1.ForeColor = Color.Red
        End If

        'Grupbox表示１０個のアイテムを選択する
        GroupBox1.Text = GBtytle & " (HF: " & LinkJT65HF & " , JT: " & LinkWSJT & " , HQX: " & LinkHQX & " , JT-X: " & LinkWSJTX & " , DX: " & LinkJTDX & " , MSHV: " & LinkMSHV & " " & LinkMSHV2 & " , Al: " & LinkJTAlert & " , JS: " & LinkJS8Call & " , Udp: " & LinkUdp & ")"

        'Get QTH sector
        QTH = Me.TextBox12.Text
    End Sub

End Class
