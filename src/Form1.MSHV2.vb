' Reads recent MSHV2 log entries and shows the ones not yet handled on the form, then passes each
' of them on through sendLog. It also writes ADIF records to files. GetMSHVmultiThread returns an
' array of log lines. Each line is passed to logANAmshv2, and the New*7 fields are read right
' after that call. The Old*7 key stores the date, time and call of the first entry handled in the
' last run. The loop stops when it meets that key again. putAdif appends each record to a running
' log file and also overwrites a one-record ADIF file.
Imports System.IO
Imports System.Windows.Forms
Imports System.Net.WebRequestMethods
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports File = System.IO.File
Imports System.Media
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Data.SQLite

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public filePathMSHV2LogEdim As String
    Dim fOlderPathAdidata As String
    Dim filePathAdidata As String
    ''' <summary>
    ''' The Old*7 fields hold the key of the first entry handled in the previous run. They are
    ''' compared with the New*7 fields to find where already-handled entries begin.
    ''' </summary>
    Dim OldCALL7 As String
    Dim OldQSO_DATE7 As String
    Dim OldTIME_ON7 As String
    Dim NewCALL7 As String
    Dim NewQSO_DATE7 As String
    Dim NewTIME_ON7 As String
    Public multiThreadMshv2 As Integer
    Public Decoder7 As String

    Private Sub MSHV2process()
        '------MSHV2処理
        Dim start As String
        Dim wkQSO_DATE7 As String
        Dim wkTIME_ON7 As String
        Dim wkCALL7 As String
        Dim JST As DateTime
        Dim R_mshv2_FLG As Integer
        ' This is the number of log lines asked for and walked through. The wk*7 placeholders
        ' below are kept only if the loop body never runs.
        R_mshv2_FLG = 8
        wkQSO_DATE7 = "00000000"
        wkTIME_ON7 = "0000"
        wkCALL7 = "JA9XYZ"
        start = "<"
        Try
            Dim fileLog() As String
            fileLog = GetMSHVmultiThread(filePathMSHV2LogEdim, R_mshv2_FLG, multiThreadMshv2)
            For multiThreadMshv2 = 0 To R_mshv2_FLG - 1
                ' The array is read from its last index down to index 0. With 8 lines, the loop
                ' visits fileLog(7) first and fileLog(0) last.
                logANAmshv2(fileLog(R_mshv2_FLG - 1 - multiThreadMshv2))
                ' The first entry read becomes the new stored key. It is saved in the wk*7
                ' variables and committed only after the loop ends.
                If multiThreadMshv2 = 0 Then
                    wkQSO_DATE7 = NewQSO_DATE7
                    wkTIME_ON7 = NewTIME_ON7
                    wkCALL7 = NewCALL7
                End If
                ' Meeting the stored key means this entry and the ones after it were handled in an
                ' earlier run. For example, if fileLog(7) and fileLog(6) are new and fileLog(5)
                ' matches, two entries are posted.
                If (NewQSO_DATE7 = OldQSO_DATE7 And NewTIME_ON7 = OldTIME_ON7 And NewCALL7 = OldCALL7) Then
                    Exit For
                Else
                    ' Setting TopMost to True and then back to False brings the form to the front
                    ' without keeping it pinned above other windows.
                    Me.TopMost = True
                    Me.TopMost = False

                    TextBox1.Text = NewCALL7
                    ' Characters 3-4, 5-6 and 7-8 of the yyyyMMdd string become yy/MM/dd. For
                    ' example, "1234" in the next line becomes "12:34U".
                    TextBox2.Text = Mid(NewQSO_DATE7, 3, 2) & "/" & Mid(NewQSO_DATE7, 5, 2) & "/" & Mid(NewQSO_DATE7, 7, 2)
                    TextBox3.Text = Mid(NewTIME_ON7, 1, 2) & ":" & Mid(NewTIME_ON7, 3, 2) & "U"
                    JaStation()
                    If JSTflag = True Then
                        ' The string is rebuilt as a full date and time. The parsed value has no
                        ' kind, so ToLocalTime treats it as UTC and shifts it to local time.
                        JST = DateTime.Parse("20" & TextBox2.Text & " " & Mid(TextBox3.Text, 1, 5)).ToLocalTime
                        TextBox2.Text = Mid(JST.ToString("yyyy/MM/dd"), 3, 8)
                        ' When the third character is a colon, the first five characters (hh:mm)
                        ' are used with the suffix J. Otherwise the hour is padded with a leading
                        ' zero.
                        If Mid(JST.ToString("HH:mm:ss"), 3, 1) = ":" Then
                            TextBox3.Text = Mid(JST.ToString("HH:mm:ss"), 1, 5) & "J"
                        Else
                            TextBox3.Text = "0" & Mid(JST.ToString("HH:mm:ss"), 1, 4) & "J"
                        End If
                    End If
                    TextBox4.Text = NewRST_SENT
                    TextBox5.Text = NewRST_RCVD
                    ' The frequency and mode are overwritten only while their text boxes have a
                    ' yellow background.
                    If TextBox6.BackColor = Color.Yellow Then
                        If checkkHz = True Then
                        End If
                        TextBox6.Text = NewFREQ
                    End If
                    If TextBox7.BackColor = Color.Yellow Then TextBox7.Text = NewMODE
                    TextBox8.Text = NewGRID
                    TextBox11.Text = NewNAME
                    TextBox12.Text = NewQTH
                    Me.Decoder = Decoder7
                    Me.GBtytle = "MSHV"
                    Me.GroupBox1.Text = Me.GBtytle & " (HF: " & Me.LinkJT65HF & " , JT: " & Me.LinkWSJT & " , HQX: " & Me.LinkHQX & " , JT-X: " & Me.LinkWSJTX & " , DX: " & Me.LinkJTDX & " , MSHV: " & Me.LinkMSHV & " " & Me.LinkMSHV2 & " , Al: " & Me.LinkJTAlert & " , JS: " & Me.LinkJS8Call & " , Udp: " & Me.LinkUdp & ")"
                    AdifQsoDate = NewQSO_DATE7
                    AdifTimeOn = NewTIME_ON7
                    AdifTimeOff = NewTIME_OFF
                    AdifBand = NewBAND
                    ' setRemarks runs again after the counter is incremented, so the second call
                    ' sees the updated count.
                    setRemarks()
                    sendLog()

                    If useCounter = True Then counter += 1
                    setRemarks()
                End If
            Next multiThreadMshv2
            multiThreadMshv2 = 0
            ' The key is committed only after the loop finishes. After an exception it stays
            ' unchanged, so the same entries are read again on the next run.
            OldQSO_DATE7 = wkQSO_DATE7
            OldTIME_ON7 = wkTIME_ON7
            OldCALL7 = wkCALL7
            '----------------ここから上はＯＫ
        Catch ex As Exception
            System.Media.SystemSounds.Exclamation.Play()
            Dim result As DialogResult
            result = MessageBox.Show("MSHV2のログファイルが以下のいずれかの状況です。" & vbCrLf & _
                                     "　　- ログが一つも作成されていない。" & vbCrLf & _
                                     "　　- ログに異常な文字が含まれている。" & vbCrLf & _
                                     "　　- ログが壊れている。" & vbCrLf & vbCrLf & _
                                     "エラーの詳細を表示しますか？" & vbCrLf & vbCrLf & _
                                     "「はい」をクリックするとエラーの詳細を表示します。" & vbCrLf & vbCrLf & _
                                     "「いいえ」をクリックするとSetup画面を表示します。" & vbCrLf, _
                                     "エラー", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button2)
            If result = DialogResult.Yes Then
                MsgBox("エラーの詳細は以下の通りです。" & vbCrLf & "「OK」をクリックするとSetup画面を表示します。" & vbCrLf & vbCrLf &
                       "処理： " & "MSHV2process" & vbCrLf & "発生： " & ex.Source & vbCrLf & "トレース： " & ex.StackTrace & vbCrLf & "説明： " & ex.Message,
                       vbCritical,
                       "例外 No." & Err.Number.ToString)

            ElseIf result = DialogResult.No Then
            End If
            ' Setup opens whichever button was clicked.
            StartSetup()
        Finally
        End Try
    End Sub
    Private Sub putAdif()

        UploadAdifData = makeAdif()
        Dim adifhead As String

        adifhead = "JT_Linker ADIF Export" & vbNewLine _
        & "<adif_ver:" & Len(adif_ver) & ">" & adif_ver & vbNewLine _
        & " <eoh>" & vbNewLine
        ' Both writes use Shift_JIS. The header is written only when the file does not exist yet,
        ' so later records are appended under a single header.
        Dim enc As Encoding = Encoding.GetEncoding("shift_jis")
        If File.Exists(filePathLogout) = False Then
            File.WriteAllText(filePathLogout, adifhead, enc)
        End If
        File.AppendAllText(filePathLogout, UploadAdifData, enc)

        'Form1のフォルダスぺシャル情報を格納
        fOlderPathAppdata = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData)
        'Adifファイルを格納するフォルダをセット
        fOlderPathAdidata = fOlderPathAppdata & "\" & AdiFOlderName

        ' The StreamWriter below overwrites this file, so it holds only the latest record.
        AdiFile = AdiFileName & AdiFileExt
        'Adifファイルのパスをセット
        filePathAdidata = fOlderPathAdidata & "\" & AdiFile
        'Adifファイルを上書き書込みする
        Dim sr As New System.IO.StreamWriter(filePathAdidata)
        sr.WriteLine(UploadAdifData)

        '閉じる
        sr.Close()

    End Sub

End Class
