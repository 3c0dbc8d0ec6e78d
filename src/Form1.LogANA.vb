' Parses one ADIF log record into the shared Adif1 holder and handles clicks on three labels that
' cycle display modes. logANA splits the record on "<", reads each tag's name and declared length,
' and stores the recognised fields in Adif1. logANAjt65hf runs logANA and then copies each field
' logANA sets into the form's New* fields, so those fields reflect the most recent parse. Each
' label handler stops Timer1, moves the label text to its next mode and restarts the timer with
' LogSearchInterval. The time-zone label also converts the date and time boxes between UTC and
' local time.
Imports System.Text
Imports System.Media

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Values from the most recent record parsed by logANAjt65hf. Each is overwritten on every
    ''' call, including after a failed parse.
    ''' </summary>
    Dim NewQSO_DATE_OFF As String
    Dim NewQSL As String
    Dim NewNOTES As String
    Dim NewQSLMSG As String
    Dim NewTXPWR As String
    Dim NewCOMMENT As String
    Dim NewOPERATOR As String
    Dim NewPROPMODE As String
    Dim NewNAMEQrzCom As String
    Dim NewQTHQrzCom As String
    Dim NewADDRESSQrzCom As String
    Dim NewMYCALL As String
    Dim NewMYGRID As String
    Dim NewEQSL_QSL_SENT As String
    Dim NewLOTW_QSL_SENT As String
    Dim NewCLUBLOG_QSO_UPLOAD_STATUS As String

    Dim QTH As String
    ''' <summary>
    ''' When True, logANA replaces the start date and time with the end date and time, provided the
    ''' record carries both.
    ''' </summary>
    Public checkEnd As Boolean
    ''' <summary>
    ''' When False, logANA trims both times to their first four characters (HHMM).
    ''' </summary>
    Public checkUseS As Boolean

    ''' <summary>
    ''' Timer1's restart interval in milliseconds, held as text. Each label handler converts it with
    ''' Convert.ToInt32, which throws if the text is not a whole number.
    ''' </summary>
    Public LogSearchInterval As String


    ''' <summary>
    ''' Receives the fields of the last record parsed by logANA and is read by logANAjt65hf.
    ''' </summary>
    Private Adif1 As Adif

    ''' <summary>
    ''' Cycles the label through (UTC), (JST) and (EXT). The label text itself holds the current
    ''' state. Moving from (JST) to (EXT) changes only the label. The "J" suffix stays on the time,
    ''' so switching back to (UTC) still converts the time.
    ''' </summary>
    Private Sub Label10_Click(sender As Object, e As EventArgs) Handles Label10.Click
        ' The timer is paused so it cannot run while the boxes are being rewritten.
        Timer1.Stop()
        If Label10.Text = "(UTC)" Then
            Label10.Text = "(JST)"
            JSTflag = True
            Dim UTCA As DateTime
            ' An empty time box, or a date box that holds no date, is left alone, because
            ' DateTime.Parse would throw.
            If Not TextBox3.Text = "" And IsDate("20" & TextBox2.Text) Then
                If Mid(TextBox3.Text, 3, 1) = ":" Then
                    ' DateTime.Parse returns an Unspecified kind, which ToLocalTime treats as UTC.
                    ' For example, "24/01/02" at "23:30" on a UTC+9 machine becomes "24/01/03" and
                    ' "08:30J".
                    UTCA = DateTime.Parse("20" & TextBox2.Text & " " & Mid(TextBox3.Text, 1, 5)).ToLocalTime()
                Else
                    UTCA = DateTime.Parse("20" & TextBox2.Text & " " & Mid(TextBox3.Text, 1, 4)).ToLocalTime()
                End If
                ' Taking eight characters from the third position reduces "2024/01/03" to the
                ' two-digit-year form "24/01/03" used by the date box.
                TextBox2.Text = Mid(UTCA.ToString("yyyy/MM/dd"), 3, 8)
                If Mid(UTCA.ToString("HH:mm:ss"), 3, 1) = ":" Then
                    ' The "J" suffix marks the time as already converted to local time. The (UTC)
                    ' branch checks for it before converting back.
                    TextBox3.Text = Mid(UTCA.ToString("HH:mm:ss"), 1, 5) & "J"
                Else
                    TextBox3.Text = "0" & Mid(UTCA.ToString("HH:mm:ss"), 1, 4) & "J"
                End If
            End If
        ElseIf Label10.Text = "(JST)" Then
            Label10.Text = "(EXT)"
        Else
            Label10.Text = "(UTC)"
            JSTflag = False
            ' Only a time that carries the local-time marker is converted back, so a time already
            ' in UTC is not shifted a second time.
            If Mid(TextBox3.Text, 6, 1) = "J" Then
                Dim UTCA As DateTime
                If Not TextBox3.Text = "" And IsDate("20" & TextBox2.Text) Then
                    If Mid(TextBox3.Text, 3, 1) = ":" Then
                        ' Here ToUniversalTime treats the Unspecified value as local time, which
                        ' reverses the earlier conversion. For example, "08:30J" on a UTC+9
                        ' machine becomes "23:30U" on the previous day.
                        UTCA = DateTime.Parse("20" & TextBox2.Text & " " & Mid(TextBox3.Text, 1, 5)).ToUniversalTime()
                    Else
                        UTCA = DateTime.Parse("20" & TextBox2.Text & " " & Mid(TextBox3.Text, 1, 4)).ToUniversalTime()
                    End If
                    TextBox2.Text = Mid(UTCA.ToString("yyyy/MM/dd"), 3, 8)
                    If Mid(UTCA.ToString("HH:mm:ss"), 3, 1) = ":" Then
                        TextBox3.Text = Mid(UTCA.ToString("HH:mm:ss"), 1, 5) & "U"
                    Else
                        TextBox3.Text = "0" & Mid(UTCA.ToString("HH:mm:ss"), 1, 4) & "U"
                    End If
                End If
            End If
        End If
        Me.Refresh()
        ' Restarts the timer after any label change, so the interval restarts with each click.
        Timer1.Interval = Convert.ToInt32(LogSearchInterval)
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Rotates through three modes. Any text other than the first two, including an unexpected
    ''' value, falls back to "(Hamlog)".
    ''' </summary>
    Private Sub Label15_Click(sender As Object, e As EventArgs) Handles Label15.Click
        Timer1.Stop()
        If Label15.Text = "(Hamlog)" Then
            Label15.Text = "(WebData)"
        ElseIf Label15.Text = "(WebData)" Then
            Label15.Text = "(Auto)"
        Else
            Label15.Text = "(Hamlog)"
        End If
        Me.Refresh()
        Timer1.Interval = Convert.ToInt32(LogSearchInterval)
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Rotates through four modes and returns to "(Hamlog)" from the last mode or from any
    ''' unrecognised text.
    ''' </summary>
    Private Sub Label16_Click(sender As Object, e As EventArgs) Handles Label16.Click
        Timer1.Stop()
        If Label16.Text = "(Hamlog)" Then
            Label16.Text = "(WebData)"
        ElseIf Label16.Text = "(WebData)" Then
            Label16.Text = "(Auto, Ctry 1st)"
        ElseIf Label16.Text = "(Auto, Ctry 1st)" Then
            Label16.Text = "(Auto, Addr 1st)"
        Else
            Label16.Text = "(Hamlog)"
        End If
        Me.Refresh()
        Timer1.Interval = Convert.ToInt32(LogSearchInterval)
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Counts bytes in code page 932 (Shift_JIS). ASCII characters count as one byte and full-width
    ''' Japanese characters as two, so "AB" gives 2 and two kanji give 4.
    ''' </summary>
    Private Shared Function LenB(str As String) As Integer
        Return Encoding.GetEncoding(932).GetByteCount(str)
    End Function

    ''' <summary>
    ''' Any exception during parsing is caught here and reported in a dialog. Fields stored before
    ''' the failure stay in Adif1, so a malformed record can leave a partly filled result.
    ''' </summary>
    Private Sub logANA(s As String)
        Dim str(256) As String
        Dim sp As String = "<"
        clearAdif1()
        For i As Integer = 0 To 255
            str(i) = " "
        Next
        Try
            ' The text before the first "<" lands in str(0) and is skipped, because parsing starts
            ' at index 1. Input with no "<" gives a one-element array, so str(1) throws and the
            ' error dialog appears.
            str = s.Split(sp)
            clearAdif1()

            Dim Arr1(16) As String
            Dim Arr2(16) As String
            Dim valueLength As Integer
            Dim li, tmp1, tmp3, tmp4 As String
            Dim sp2 As String = ">"
            Dim sp3 As String = ":"
            Arr1(0) = " "
            Dim i As Integer = 1
            Dim UB As Integer = str.Length
            tmp1 = str(i)
            ' The loop runs only if the first segment looks like a tag. It also primes Arr1(0) so
            ' the loop condition has a value on its first check.
            If tmp1.Contains(sp2) = True Or tmp1.Contains(sp3) = True Then
                Arr1 = tmp1.Split(sp2)
                ' The condition tests the tag name left from the previous segment. An empty tag
                ' such as "<>" ends the loop before the next segment, and so does reaching the end
                ' of the array.
                While Not (Arr1(0) = "" Or i > UB - 1)
                    tmp3 = str(i)
                    ' Segments with neither ">" nor ":" are passed over without changing Arr1.
                    If tmp3.Contains(sp2) = True Or tmp3.Contains(sp3) = True Then
                        Arr1 = tmp3.Split(sp2)
                        ' The header and record-end markers carry no value and are skipped.
                        If Arr1(0) = "eoh" Or Arr1(0) = "EOH" Or Arr1(0) = "eor" Or Arr1(0) = "EOR" Then
                        Else
                            tmp4 = Arr1(0)
                            Arr2 = tmp4.Split(sp3)
                            ' The declared length decides how much of the value is kept. For
                            ' example, "MODE:3>FT8 " gives valueLength = 3 and li = "FT8". A type
                            ' suffix as in "MODE:3:S" still leaves the length in Arr2(1). A tag
                            ' without ":" throws here.
                            valueLength = Convert.ToInt32(Arr2(1))
                            ' Mid stops at the end of the string, so a declared length longer than
                            ' the value keeps only what is there. A negative length throws. A
                            ' segment with ":" but no ">" has no Arr1(1) and also throws.
                            li = Mid(Arr1(1), 1, valueLength)
                            ' Matching is case-sensitive and covers only all-upper and all-lower
                            ' tag names. A mixed-case name such as "Call" falls to Case Else and
                            ' is ignored, as are unlisted tags.
                            Select Case Arr2(0)
                                Case "CALL"
                                    Adif1.HisCall = li
                                Case "call"
                                    Adif1.HisCall = li
                                Case "MODE"
                                    Adif1.mode = li
                                Case "mode"
                                    Adif1.mode = li
                                Case "SUBMODE"
                                    Adif1.submode = li
                                Case "submode"
                                    Adif1.submode = li
                                Case "FREQ"
                                    Adif1.freq = li
                                Case "freq"
                                    Adif1.freq = li
                                Case "BAND"
                                    Adif1.band = li
                                Case "band"
                                    Adif1.band = li
                                Case "GRIDSQUARE"
                                    Adif1.gridsqure = li
                                Case "gridsquare"
                                    Adif1.gridsqure = li
                                Case "QSO_DATE"
                                    Adif1.qso_date = li
                                Case "qso_date"
                                    Adif1.qso_date = li
                                Case "QSO_DATE_OFF"
                                    Adif1.qso_date_off = li
                                Case "qso_date_off"
                                    Adif1.qso_date_off = li
                                Case "TIME_ON"
                                    Adif1.time_on = li
                                Case "time_on"
                                    Adif1.time_on = li
                                Case "TIME_OFF"
                                    Adif1.time_off = li
                                Case "time_off"
                                    Adif1.time_off = li
                                Case "RST_SENT"
                                    Adif1.rst_sent = li
                                Case "rst_sent"
                                    Adif1.rst_sent = li
                                Case "RST_RCVD"
                                    Adif1.rst_rcvd = li
                                Case "rst_rcvd"
                                    Adif1.rst_rcvd = li
                                Case "QSL_VIA"
                                    Adif1.qsl_via = li
                                Case "qsl_via"
                                    Adif1.qsl_via = li
                                Case "NAME"
                                    Adif1.name = li
                                Case "name"
                                    Adif1.name = li
                                Case "QTH"
                                    Adif1.adif_qth = li
                                Case "qth"
                                    Adif1.adif_qth = li
                                Case "ADDRESS"
                                    Adif1.adif_address = li
                                Case "address"
                                    Adif1.adif_address = li
                                Case "COMMENT"
                                    Adif1.comment = li
                                Case "comment"
                                    Adif1.comment = li
                                Case "NOTES"
                                    Adif1.notes = li
                                Case "notes"
                                    Adif1.notes = li
                                Case "QSLMSG"
                                    Adif1.qslmsg = li
                                Case "qslmsg"
                                    Adif1.qslmsg = li
                                Case "PROP_MODE"
                                    Adif1.prop_mode = li
                                Case "prop_mode"
                                    Adif1.prop_mode = li
                                Case "TX_PWR"
                                    Adif1.tx_pwr = li
                                Case "tx_pwr"
                                    Adif1.tx_pwr = li
                                Case "OPERATOR"
                                    Adif1.adif_operator = li
                                Case "operator"
                                    Adif1.adif_operator = li
                                Case "STATION_CALLSIGN"
                                    Adif1.station_callsign = li
                                Case "station_callsign"
                                    Adif1.station_callsign = li
                                Case "MY_GRIDSQUARE"
                                    Adif1.my_gridsqure = li
                                Case "my_gridsquare"
                                    Adif1.my_gridsqure = li
                                Case "EQSL_QSL_SENT"
                                    Adif1.eqsl_qsl_sent = li
                                Case "eqsl_qsl_sent"
                                    Adif1.eqsl_qsl_sent = li
                                Case "LOTW_QSL_SENT"
                                    Adif1.lotw_qsl_sent = li
                                Case "lotw_qsl_sent"
                                    Adif1.lotw_qsl_sent = li
                                Case "CLUBLOG_QSO_UPLOAD_STATUS"
                                    Adif1.clublog_qso_upload_status = li
                                Case "clublog_qso_upload_status"
                                    Adif1.clublog_qso_upload_status = li
                                Case Else
                                    li = li
                            End Select
                        End If
                    End If
                    i += 1
                End While
            End If
            'QSO_DATE_OFF, TIME_OFF
            If checkEnd = True And Not Adif1.qso_date_off = "" And Not Adif1.time_off = "" Then
                Adif1.qso_date = Adif1.qso_date_off
                Adif1.time_on = Adif1.time_off
            End If
            ' Both times must be at least four characters long before trimming, so "123045"
            ' becomes "1230". A shorter time leaves both times unchanged.
            If checkUseS = False And Adif1.time_on.Length >= 4 And Adif1.time_off.Length >= 4 Then
                Adif1.time_on = Adif1.time_on.Substring(0, 4)
                Adif1.time_off = Adif1.time_off.Substring(0, 4)
            End If
        Catch ex As Exception
            ' The dialog shows the offending record and defaults to No. Choosing Yes opens a
            ' second box with the exception's source, stack trace and message. With either answer
            ' the method then returns normally.
            SystemSounds.Exclamation.Play()
            Dim result As DialogResult =
            MessageBox.Show("ログファイル読み込みエラー" & vbCrLf & vbCrLf &
                            "読み込みエラーを起こしたログファイルの行" & vbCrLf & vbCrLf &
                            s & vbCrLf & vbCrLf &
                            "エラーの詳細を表示しますか？" & vbCrLf & vbCrLf &
                            "「はい」をクリックするとエラーの詳細を表示します。" & vbCrLf & vbCrLf &
                            "「いいえ」をクリックすると終了します。" & vbCrLf,
                            "エラー",
                            MessageBoxButtons.YesNo,
                            MessageBoxIcon.Error,
                            MessageBoxDefaultButton.Button2)
            If result = DialogResult.Yes Then
                MsgBox("ログファイル形式が異常。" & vbCrLf & "OKをクリックすると終了します。" & vbCrLf & vbCrLf &
                       "エラーの詳細は以下の通りです。" & vbCrLf &
                       "処理： " & "RdIniFile" & vbCrLf &
                       "発生： " & ex.Source & vbCrLf &
                       "トレース： " & ex.StackTrace & vbCrLf &
                       "説明： " + ex.Message,
                       MsgBoxStyle.Critical, "例外 No." & Err.Number.ToString)
            ElseIf result = DialogResult.No Then
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Runs logANA and then publishes Adif1 into the form fields. logANA handles its own errors, so
    ''' these copies run even after a failed parse and then hold whatever was stored before the
    ''' failure.
    ''' </summary>
    Private Sub logANAjt65hf(s As String)
        logANA(s)
        NewCALL = Adif1.HisCall
        NewQSO_DATE = Adif1.qso_date
        NewQSO_DATE_OFF = Adif1.qso_date_off
        NewTIME_ON = Adif1.time_on
        NewTIME_OFF = Adif1.time_off
        NewRST_SENT = Adif1.rst_sent
        NewRST_RCVD = Adif1.rst_rcvd
        NewBAND = Adif1.band
        NewFREQ = Adif1.freq
        NewMODE = Adif1.mode
        NewSUBMODE = Adif1.submode
        NewGRID = Adif1.gridsqure
        NewQSL = Adif1.qsl_via
        NewNAME = Adif1.name
        NewQTH = Adif1.adif_qth
        NewNOTES = Adif1.notes
        NewQSLMSG = Adif1.qslmsg
        NewTXPWR = Adif1.tx_pwr
        NewCOMMENT = Adif1.comment
        NewOPERATOR = Adif1.adif_operator
        NewPROPMODE = Adif1.prop_mode
        ' The name and QTH values are copied twice: once into NewNAME and NewQTH, and again into
        ' the QrzCom fields.
        NewNAMEQrzCom = Adif1.name
        NewQTHQrzCom = Adif1.adif_qth
        NewADDRESSQrzCom = Adif1.adif_address
        NewMYCALL = Adif1.station_callsign
        NewMYGRID = Adif1.my_gridsqure
        NewEQSL_QSL_SENT = Adif1.eqsl_qsl_sent
        NewLOTW_QSL_SENT = Adif1.lotw_qsl_sent
        NewCLUBLOG_QSO_UPLOAD_STATUS = Adif1.clublog_qso_upload_status
    End Sub

End Class
