' Receives QSO records as UDP datagrams, shows the newest one on the form, uploads it to web
' logbooks and checks the station against member lists. ReceiveCallback runs on a background
' thread and only stores the latest datagram in UdpMsg and raises UdpRcvFlg. Udpprocess writes
' controls, so it must run on the form's thread; it picks that message up, takes the last ADIF
' record, fills the New* fields through logANAUdp, and updates the boxes only when the date, start
' time or callsign differs from the previous record. The upload and verify methods each add an
' HTML block to resText or searchText, grow BrowserHeight, and set a "1"/"0" flag on QslLetters1
' or AddQslLetters1. When debugSwWeblog is True, they skip the network or external step and use a
' canned reply.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '------------------
    'UDP 受信用　'Ver0.6.6
    '----------------
    Public Sub UdpOpen()
        ' Binds to the port in UdpPort on every local address. Int32.Parse throws if UdpPort is
        ' not a decimal number, and the UdpClient constructor throws if the port is already bound,
        ' so in either case no receive loop starts.
        Dim myEp As New IPEndPoint(IPAddress.Any, Int32.Parse(UdpPort))
        udpClient = New UdpClient(myEp)
        'Udpポートを受信するコールバックメソッドを設定する
        udpClient.BeginReceive(AddressOf ReceiveCallback, udpClient)

    End Sub

    ''' <summary>
    ''' Runs on a background thread each time a datagram arrives, and touches no controls. A second
    ''' datagram that arrives before Udpprocess polls overwrites UdpMsg, so only the newest one is
    ''' ever processed.
    ''' </summary>
    Private Sub ReceiveCallback(ByVal ar As IAsyncResult)
        'UdpClientを取得する
        Dim udp As UdpClient = ar.AsyncState
        '受信したデータを受け取る
        Dim remoteEP As IPEndPoint = Nothing
        Dim receiveBytes As Byte()
        ' Both catch branches return without calling BeginReceive again. After a socket error or
        ' after UdpClose, nothing more is received until UdpOpen runs again.
        Try
            receiveBytes = udp.EndReceive(ar, remoteEP)
        Catch ex As System.Net.Sockets.SocketException
            MsgBox("受信エラー" & ex.Message & ex.ErrorCode)
            'ソケットが破棄されている場合
            Return
        Catch ex As System.ObjectDisposedException
            'Closeメソッドが呼び出されている場合
            Return

        End Try

        'データを文字列に変換する
        Dim receiveMessage As String = System.Text.Encoding.UTF8.GetString(receiveBytes)

        'Loggerのテスト
        UdpMsg = receiveMessage
        ' UdpMsg is assigned before the flag is raised, so a poll that sees the flag reads the new
        ' text.
        UdpRcvFlg = True
        '再びコールバックメソッドを設定
        udp.BeginReceive(AddressOf ReceiveCallback, udp)
    End Sub

    ''' <summary>
    ''' Closing the client makes the pending EndReceive in ReceiveCallback throw, which ends the
    ''' receive loop. The check keeps a call made before UdpOpen from failing.
    ''' </summary>
    Public Sub UdpClose()
        If udpClient IsNot Nothing Then
            udpClient.Close()
        End If
    End Sub

    'Loggerのデータを取得
    Private Sub logANAUdp(ByVal s As String)
        ' Copies the fields that Adif1 holds after logANA(s) into the New* variables that
        ' Udpprocess compares and displays. The trailing numbers on these lines are existing
        ' notes, kept as written.
        logANA(s)
        NewCALL10 = Adif1.HisCall '78
        NewQSO_DATE10 = Adif1.qso_date '8
        NewQSO_DATE_OFF10 = Adif1.qso_date_off '8
        NewTIME_ON10 = Adif1.time_on '4
        NewTIME_OFF10 = Adif1.time_off '4
        NewRST_SENT = Adif1.rst_sent '4
        NewRST_RCVD = Adif1.rst_rcvd '4
        NewBAND = Adif1.band '6
        NewFREQ = Adif1.freq '12
        NewMODE = Adif1.mode '10'externalAppsFlg-ver0.7.60　MODEのmaxは10
        NewSUBMODE = Adif1.submode '10'externalAppsFlg-ver0.7.60　SUBMODEのmaxは30
        NewGRID = Adif1.gridsqure '12
        NewQSL = Adif1.qsl_via '24
        NewNAME = Adif1.name
        NewQTH = Adif1.adif_qth
        NewNOTES = Adif1.notes
        NewQSLMSG = Adif1.qslmsg
        NewTXPWR = Adif1.tx_pwr
        NewCOMMENT = Adif1.comment
        NewOPERATOR = Adif1.adif_operator
        NewPROPMODE = Adif1.prop_mode
        ' Name and QTH go both into the plain variables and the QrzCom-named ones, so both sets
        ' hold this record's values.
        NewNAMEQrzCom = Adif1.name
        NewQTHQrzCom = Adif1.adif_qth
        NewADDRESSQrzCom = Adif1.adif_address 'Ver0.6.5
        NewMYCALL = Adif1.station_callsign


        NewMYGRID = Adif1.my_gridsqure 'Ver0.7.77
        NewEQSL_QSL_SENT = Adif1.eqsl_qsl_sent
        NewLOTW_QSL_SENT = Adif1.lotw_qsl_sent
        NewCLUBLOG_QSO_UPLOAD_STATUS = Adif1.clublog_qso_upload_status

    End Sub

    'UDPを処理する
    Private Sub Udpprocess()
        '入感データ表示

        Dim udpText As String = ""
        Dim aw() As String = {" ", " "}
        Dim s As String = ""
        Dim ss As String = ""
        Dim newaw() As String = {"", ""}
        Dim c As Integer = 0

        Dim s2 As String = ""
        Dim aw2() As String
        Dim c2 As Integer = 0

        Dim tempDateTime As DateTime

        Try
            If UdpRcvFlg = True Then
                ' Cleared as the message is taken, so a message that throws below is not parsed
                ' again on the next poll, and one that arrives meanwhile raises it again.
                UdpRcvFlg = False
                udpText = UdpMsg
                ' A JSON-wrapped message is cut at the value":" marker and only the text after it
                ' is kept. A message without the marker splits into one element and is used whole.
                aw = Split(udpText, "value"":""")
                If aw.Length = 1 Then
                    s = udpText
                Else
                    ' The closing quote and brace become <eor>, so the last record is terminated
                    ' even when the sender leaves it out. A value made of nothing but that closing
                    ' pair is left as it is.
                    If aw(1) <> """}" Then
                        s = aw(1).Replace("""}", "<eor>")
                    Else
                        s = aw(1)
                    End If

                End If

                ' Everything up to the last header end is dropped, so header fields never reach
                ' the record. Only the all-upper and all-lower tag spellings are matched, because
                ' the <eor> split below uses CompareMethod.Binary.
                ss = s.Replace("<EOH>", "<eoh>")
                newaw = Split(ss, "<eoh>")
                c = UBound(newaw)
                s2 = newaw(c).Replace("<EOR>", "<eor>")

                aw2 = Split(s2, "<eor>", -1, CompareMethod.Binary)
                c2 = UBound(aw2)

                ' c2 > 0 means at least one <eor> was found, and the record taken is the one just
                ' before the last <eor>. Example: "A<eor>B<eor>" splits into {A, B, ""}, so c2 = 2
                ' and B is used. Text with no <eor> is ignored.
                If c2 > 0 Then
                    '交信データをセット
                    logANAUdp(aw2(c2 - 1))

                    '交信データの比較
                    If Not (OldQSO_DATE10 = NewQSO_DATE10 And OldTIME_ON10 = NewTIME_ON10 And OldCALL10 = NewCALL10) Then

                        '画面の表示を更新

                        Me.TopMost = True
                        ' Setting TopMost on and then off brings the window in front of other
                        ' applications without leaving it pinned on top.
                        Me.TopMost = False

                        ' The Old* values remember the last QSO shown. A repeated datagram for the
                        ' same date, start time and callsign fails the If above, so it is neither
                        ' redisplayed nor sent to sendLog again.
                        OldQSO_DATE10 = NewQSO_DATE10
                        OldTIME_ON10 = NewTIME_ON10
                        OldCALL10 = NewCALL10

                        TextBox1.Text = NewCALL10
                        ' A QSO_DATE in YYYYMMDD form becomes YY/MM/DD from characters 3–4, 5–6
                        ' and 7–8. A TIME_ON in HHMM form becomes HH:MM followed by U.
                        TextBox2.Text = Mid(NewQSO_DATE10, 3, 2) & "/" & Mid(NewQSO_DATE10, 5, 2) & "/" & Mid(NewQSO_DATE10, 7, 2)
                        'ver0.7.17
                        TextBox3.Text = Mid(NewTIME_ON10, 1, 2) & ":" & Mid(NewTIME_ON10, 3, 2) & "U"

                        'Japanese callsign QTH  'Ver0.7.02
                        Call JaStation()

                        'Setup(JSTにタイプ)
                        If JSTflag Then
                            ' Prepends 20 to rebuild a four-digit year, then parses it together
                            ' with the HH:MM part. The parsed value has unspecified kind, so
                            ' ToLocalTime treats it as UTC and shifts it to the machine's zone.
                            ' The date is shown again as YY/MM/DD and the time as HH:MM followed
                            ' by J.
                            tempDateTime = DateTime.Parse("20" & TextBox2.Text & " " & Mid(TextBox3.Text, 1, 5)).ToLocalTime
                            TextBox2.Text = Mid(tempDateTime.ToString("yyyy/MM/dd"), 3, 8)
                            If Mid(tempDateTime.ToString("HH:mm:ss"), 3, 1) = ":" Then
                                TextBox3.Text = Mid(tempDateTime.ToString("HH:mm:ss"), 1, 5) & "J"
                            Else
                                TextBox3.Text = "0" & Mid(tempDateTime.ToString("HH:mm:ss"), 1, 4) & "J"
                            End If
                        End If

                        TextBox4.Text = NewRST_SENT
                        TextBox5.Text = NewRST_RCVD

                        ' Frequency and mode are overwritten only while their boxes are yellow.
                        ' With any other back colour, the value already in the box stays.
                        If TextBox6.BackColor = Color.Yellow Then
                            If checkkHz Then
                                ' NewFREQ itself is replaced, so any later reader of NewFREQ sees
                                ' the converted text rather than the received one.
                                NewFREQ = zeroSupFreq(NewFREQ)
                            End If
                            TextBox6.Text = NewFREQ
                        End If
                        If TextBox7.BackColor = Color.Yellow Then
                            If checkSubM Then
                                ' With checkSubM set, a non-empty submode is shown in place of the
                                ' mode, and an empty submode falls back to the mode.
                                If NewSUBMODE = "" Then
                                    TextBox7.Text = NewMODE
                                Else
                                    TextBox7.Text = NewSUBMODE
                                End If
                            Else
                                TextBox7.Text = NewMODE
                            End If
                        End If

                        TextBox8.Text = NewGRID

                        TextBox11.Text = NewNAME
                        TextBox12.Text = NewQTH


                        Decoder = Decoder10
                        GBtytle = "UDP"
                        ' The caption is rebuilt from the current Link* values each time a new QSO
                        ' is shown.
                        GroupBox1.Text = GBtytle & " (" & "HF: " & LinkJT65HF & " , " & "JT: " & LinkWSJT & " , " & "HQX: " & LinkHQX & " , " & "JT-X: " & LinkWSJTX & " , " & "DX: " & LinkJTDX & " , " & "MSHV: " & LinkMSHV & " " & LinkMSHV2 & " , " & "Al: " & LinkJTAlert & " , " & "JS: " & LinkJS8Call & " , " & "Udp: " & LinkUdp & ")"

                        ' These are set only inside the duplicate check, so they change once per
                        ' new QSO, before setRemarks and sendLog are called.
                        AdifQsoDate = NewQSO_DATE10
                        AdifTimeOn = NewTIME_ON10
                        AdifTimeOff = NewTIME_OFF10
                        AdifBand = NewBAND

                        '定型 in 返送文字
                        Call setRemarks()

                        'auto save
                        Call sendLog()

                        '定時通信増加
                        If useCounter Then
                            ' counter rises once per new QSO. setRemarks runs both before sendLog
                            ' and again after the increment.
                            counter += 1
                        End If
                        '定型 in 返送文字
                        Call setRemarks()
                    End If

                End If
            End If
        Catch ex As Exception
            ' Any exception while parsing or displaying lands here. Whichever button is chosen,
            ' StartSetup runs after the dialogs close.
            Media.SystemSounds.Exclamation.Play()
            Dim result As DialogResult = MessageBox.Show("UDPのログファイルが以下のいずれかの状況です。" & vbCrLf &
                            "　　- ログが一つも作成されていない。" & vbCrLf &
                            "　　- ログに異常な文字が含まれている。" & vbCrLf &
                            "　　- ログが壊れている。" & vbCrLf & vbCrLf &
                            "エラーの詳細を表示しますか？" & vbCrLf & vbCrLf &
                            "「はい」をクリックするとエラーの詳細を表示します。" & vbCrLf & vbCrLf &
                            "「いいえ」をクリックするとSetup画面を表示します。" & vbCrLf,
                            "エラー",
                            MessageBoxButtons.YesNo,
                            MessageBoxIcon.Error,
                            MessageBoxDefaultButton.Button2)

            '何がクリックされたか調べる 
            If result = DialogResult.Yes Then
                '"はい"が選択された時
                MsgBox("エラーの詳細は以下の通りです。" & vbCrLf & "「OK」をクリックするとSetup画面を表示します。" & vbCrLf & vbCrLf & "処理： Udpprocess" & vbCrLf & "発生： " &
                    ex.Source & vbCrLf & "トレース： " & ex.StackTrace & vbCrLf & "説明： " & ex.Message,
                    MsgBoxStyle.Critical + MsgBoxStyle.OkOnly,
                    "例外 No." & Err.Number.ToString)
            ElseIf result = DialogResult.No Then
                '"いいえ"が選択された時
            End If

            Call StartSetup()
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Posts the current QSO as ADIF from clublogMakeAdif as a form, together with the account
    ''' email, password and callsign. Only a reply body exactly equal to OK counts as success. Any
    ''' other text, or an exception that leaves result empty, records failure.
    ''' </summary>
    Private Sub uploadClublog()

        '2022.2.15 ClubLog upload Use HttpPost                        start
        Dim uri As String = "https://clublog.org/realtime.php"

        Dim email As String = clublogEmail
        Dim password As String = clublogPswd
        Dim callsign As String = MyCall
        Dim apiKey As String = "YOUR_CLUBLOG_API_KEY"

        Dim result As String = ""

        Dim wc As New WebClient()

        Dim prm As New System.Collections.Specialized.NameValueCollection()

        Dim resultBytes As Byte()

        '送信するデータを格納するオブジェクトのインスタンスを作成
        prm.Clear()
        'パラメータを追加する
        prm.Add("email", email)
        prm.Add("password", password)
        prm.Add("callsign", callsign)
        prm.Add("adif", clublogMakeAdif())
        prm.Add("api", apiKey)

        'Weblogデバッグ用
        If debugSwWeblog = False Then
            Try
                'POST送信する 戻り値で結果を確認
                resultBytes = wc.UploadValues(uri, prm)

                result = System.Text.Encoding.UTF8.GetString(resultBytes)

            Catch ex As Exception
                MessageBox.Show("ClubLogアップロードエラー：" & result)
            End Try
        Else
            ' In debug mode the request is never sent and success is assumed.
            result = "OK"
        End If

        '後処理
        wc.Dispose()


        Dim toutatsuOK As String = "<html><body><center><h2><font color=green>Success to upload to Clublog.</font></h2></center><br /><br /></body></html>"
        Dim toutatsuNG As String = "<html><body><center><h2><font color=red>Error to upload to Clublog.</font></h2></center><br /><br /></body></html>"
        ' Both outcomes add 150 to BrowserHeight and append a block to resText.
        ' QslLetters1.clublogUpload is set to 1 on success or 0 on failure.
        If result = "OK" Then
            BrowserHeight += 150
            resText = resText & toutatsuOK
            QslLetters1.clublogUpload = "1"
        Else
            BrowserHeight += 150
            resText = resText & toutatsuNG
            QslLetters1.clublogUpload = "0"
        End If
        '2022.2.15 ClubLog upload Use HttpPost                         end
    End Sub

    ''' <summary>
    ''' Sends only the ADIF text as the ADIFData field. eqslMakeAdif is called before the debug
    ''' switch is checked, so it runs even when nothing is posted.
    ''' </summary>
    Private Sub uploadEqsl()
        '2021.4.22 eQSL upload Use HttpPost                        start
        Dim uri As String = "http://www.eqsl.cc/qslcard/importADIF.cfm"

        '送信するデータを格納するオブジェクトのインスタンスを作成
        Dim wc As New WebClient()
        Dim prm As New System.Collections.Specialized.NameValueCollection()
        Dim temp As String = eqslMakeAdif()

        Dim result As String = ""

        Dim resultBytes As Byte()

        'Weblogデバッグ用
        If debugSwWeblog = False Then
            prm.Clear()
            'パラメータを追加する
            prm.Add("ADIFData", temp)
            Try
                'POST送信する 戻り値で結果を確認
                resultBytes = wc.UploadValues(uri, prm)

                result = System.Text.Encoding.UTF8.GetString(resultBytes)

            Catch ex As Exception
                MessageBox.Show("eQSLアップロードエラー：" & result)
            End Try
        Else
            'デバッグ用
            result = "<!-- Reply form eQSL.cc ADIF Real-time Interface --><HTML><HEAD></HEAD><BODY>Result: 1 out of 1 records added<BR>" &
                    "Information: From : " & MyCall & " To: " & Adif1.HisCall & " Date:   " & Adif1.qso_date & " Time: " & Adif1.time_on & " Band: " & Adif1.band & " Mode: " & Adif1.mode & " RST:  " & Adif1.rst_sent & "<BR></CENTER></BODY></HTML>"
        End If

        '後処理
        wc.Dispose()
        ' The height grows by 250 whatever the outcome, more than the other uploads add.
        BrowserHeight += 250
        '2021.4.22 eQSL upload Use HttpPost                        end

        Dim toutatsuOK As String = "<html><body><center><h2><font color=green>Success to upload to eQSL.</font></h2></center><br /><br /></body></html>"
        Dim toutatsuNG As String = "<html><body><center><h2><font color=red>Error to upload to eQSL.</font></h2></center><br /><br /></body></html>"
        Dim toutatsu As String
        If eqslRegistered Or eqslActiveUser = True Then
            toutatsu = eqslUploadLetter
        Else
            toutatsu = eqslUploadNomemberLetter
        End If
        ' Success requires the reply to contain "1 out of 1 records added", which the canned debug
        ' reply also contains. The failure block is put in front of resText, while the success
        ' block is appended.
        If result.Contains("1 out of 1 records added") Then
            resText = resText & toutatsuOK
            QslLetters1.eqslUpload = "1"
        Else
            resText = toutatsuNG & resText
            QslLetters1.eqslUpload = "0"
        End If
    End Sub

    ''' <summary>
    ''' Posts the callsign, the code in hrdlogCode, a fixed application name and the ADIF record.
    ''' Success is read from an &lt;insert&gt;1&lt;/insert&gt; element anywhere in the reply, which
    ''' the debug reply also contains. Unlike the other uploads, the flag is written to
    ''' AddQslLetters1.
    ''' </summary>
    Private Sub uploadHRDlog()
        '2021.5.20 hrdlog upload Use HttpPost                      start
        Dim uri As String = "http://robot.hrdlog.net/NewEntry.aspx"
        Dim callsign As String = MyCall
        Dim streamId As String = hrdlogCode
        Dim applName As String = "JT_Linker"
        Dim result As String = ""

        Dim wc As New WebClient()

        Dim prm As New System.Collections.Specialized.NameValueCollection()
        prm.Clear()

        prm.Add("Callsign", callsign)
        prm.Add("Code", streamId)
        prm.Add("App", applName)
        prm.Add("ADIFData", hrdlogMakeAdif())

        Dim resultBytes As Byte()

        'Weblogデバッグ用
        If debugSwWeblog = False Then
            Try

                'POST送信する 戻り値で結果を確認
                resultBytes = wc.UploadValues(uri, prm)

                result = System.Text.Encoding.UTF8.GetString(resultBytes)

            Catch ex As Exception
                MessageBox.Show("hrdlogアップロードエラー：" & result)
            End Try
        Else
            'デバッグ用
            result = "<?xml version=""1.0"" ?>" &
                     "& <HrdLog xmlns=""http://xml.hrdlog.com"">" &
                     "&<NewEntry>" &
                     "&<insert>1</insert>" &
                     "&<id>123456789</id></NewEntry>" &
                     "&</HrdLog>"
        End If

        '後処理
        wc.Dispose()
        '2021.5.20 hrdlog upload Use HttpPost                        end

        Dim toutatsuOK As String = "<html><body><center><h2><font color=green>Success to upload to HRDLog.</font></h2></center><br /><br /></body></html>"
        Dim toutatsuNG As String = "<html><body><center><h2><font color=red>Error to upload to HRDLog.</font></h2></center><br /><br /></body></html>"
        If result.IndexOf("<insert>1</insert>") >= 0 Then
            BrowserHeight += 150
            resText = resText & toutatsuOK
            AddQslLetters1.hrdlogUpload = "1"
        Else
            BrowserHeight += 150
            resText = resText & toutatsuNG
            AddQslLetters1.hrdlogUpload = "0"
        End If

    End Sub

    ''' <summary>
    ''' Writes the QSO to an ADIF file, runs tqsl.exe from tqslFolderPath through the command shell,
    ''' and judges the upload from the shell's captured error output. The command reads AdiFile
    ''' relative to fOlderPathAdidata, so the file written below reaches it only if filePathAdidata
    ''' points at that same file.
    ''' </summary>
    Private Sub uploadLotw()
        fOlderPathAppdata = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData)
        fOlderPathAdidata = fOlderPathAppdata & "\" & AdiFOlderName
        AdiFile = AdiFileName & AdiFileExt

        Dim fileName As String = "Results.txt"
        Dim resultFilename As String = "ResultsErr.txt"

        ' StreamWriter with only a path overwrites the file, so each upload sends just the current
        ' QSO.
        Dim objFSO As New StreamWriter(filePathAdidata) 'StreamWriter オブジェクトを生成する
        objFSO.WriteLine(lotwMakeAdif())   'テキストを書き込む
        objFSO.Close()             'StreamWriter を閉じる

        Dim p As New Process()
        ' The uploader is started through the command interpreter named by ComSpec, so that the
        ' shell performs the 1> and 2> redirections into the two result files.
        p.StartInfo.FileName = System.Environment.GetEnvironmentVariable("ComSpec")
        p.StartInfo.UseShellExecute = False        ' シェル機能を使用しないように指定
        p.StartInfo.RedirectStandardOutput = True
        p.StartInfo.RedirectStandardInput = False
        p.StartInfo.CreateNoWindow = True          ' ウィンドウを表示しないように指定
        Dim lotwUploadFilePath As String = tqslFolderPath & "\" & "tqsl.exe"

        'lotwUpload用パラメータ
        Dim strLotwLocation As String
        ' The location name is quoted so that a name containing spaces stays a single argument.
        If lotwLocation <> "" Then
            strLotwLocation = " -d -l """ & lotwLocation & """ -u -a all -x "
        Else
            strLotwLocation = " -d -u -a all -x "
        End If

        ' Example: /c "<tqslFolderPath>\tqsl.exe" -d -u -a all -x <AdiFile> 1>Results.txt
        ' 2>ResultsErr.txt. The -l part, with the location name quoted, is added only when
        ' lotwLocation is set.
        p.StartInfo.Arguments = "/c """ & lotwUploadFilePath & """" & strLotwLocation & AdiFile & " 1>" & fileName & " 2>" & resultFilename  '絶対パス指定を "" でくくる

        Dim resultText As String = ""
        Dim resultSub2 As String = ""
        Dim resultText2 As String = ""

        If debugSwWeblog = False Then
            Try
                '作業ディレクトリを変更する
                Environment.CurrentDirectory = fOlderPathAdidata

                'Processの開始
                resultText = CStr(p.Start())

                ' WaitForExit blocks the calling thread, here the form's thread, until the
                ' uploader and the shell have finished.
                p.WaitForExit()
                ' Reads the last 10 lines of ResultsErr.txt as Shift-JIS. The upload counts as
                ' successful only if that text contains "(0)".
                resultText2 = Tail(resultFilename, 10, "Shift-JIS")
                resultSub2 = resultText2
                If resultSub2.Contains("(0)") Then
                    resultText = "True"
                Else
                    resultText = "False"
                End If

            Catch
                ' Any exception, such as a missing folder or executable, counts as a failed
                ' upload.
                resultText = "False"

            End Try
        Else
            resultText = "True"
            resultSub2 = ""
        End If
        p.Close()

        Dim toutatsuOK As String = "<html><body><center><h2><font color=green>Success to upload to LoTW.</font></h2></center><br /><br /></body></html>"
        Dim toutatsuNG As String = "<html><body><center><h2><font color=red>Error to upload to LoTW.</font></h2></center><br /><br /></body></html>"
        Dim toutatsu As String
        Dim weblogToutatsu As String
        If lotwActiveUser Or eqslActiveUser = True Then
            weblogToutatsu = WeblogUploadLetter
            toutatsu = lotwUploadLetter
        Else
            weblogToutatsu = WeblogUploadNomemberLetter
            toutatsu = lotwUploadNomemberLetter
        End If
        ' Both outcomes add 150 to BrowserHeight, and QslLetters1.lotwUpload is set to 1 or 0.
        If resultText = "True" Then
            BrowserHeight += 150
            resText = resText & toutatsuOK
            QslLetters1.lotwUpload = "1"
        Else
            BrowserHeight += 150
            resText = resText & toutatsuNG
            QslLetters1.lotwUpload = "0"
        End If

    End Sub

    ''' <summary>
    ''' Scans the file at filePathAGmemberDated for lines whose first comma field equals the
    ''' callsign in TextBox1, compared case-sensitively. For each match, the date in the second
    ''' field is compared with a cutoff derived from eqslLastUploaded. Every matching line adds its
    ''' own HTML block and height, and the last match decides eqslActiveUser.
    ''' </summary>
    Private Sub verifyAgMember()
        Dim LastYyyyMm10 As String
        Dim callsign As String = TextBox1.Text
        Dim agMember As String

        eqslFindCallsign = False
        eqslActiveUser = False

        ' ReadLines streams the file a line at a time. A missing file throws out of this method.
        Dim lines As IEnumerable(Of String) = File.ReadLines(filePathAGmemberDated)
        For Each line As String In lines
            Dim cells() As String = line.Split(",") ' 1行読み込む
            If cells(0) = callsign Then
                eqslFindCallsign = True
                ' Keeps characters 2–5 and 7–8 of the second field as a six-digit YYYYMM. For
                ' example, "_2000-07-15" gives "200007".
                agMember = cells(1).Substring(1, 4) & cells(1).Substring(6, 2)
                Dim dt As Date = DateTime.Now
                Dim m As String
                If dt.Month > 9 Then
                    m = dt.Month.ToString
                Else
                    m = "0" & dt.Month.ToString
                End If

                ' The cutoff is a six-digit YYYYMM the chosen span before the current month, and
                ' an unknown setting falls back to five years. Example for 6 Months: in month 3 of
                ' year Y the cutoff is (Y-1)09, and in month 9 it is Y03.
                Select Case eqslLastUploaded
                    Case "6 Months"
                        If dt.Month >= "7" Then
                            LastYyyyMm10 = dt.Year & ("0" & (Int(dt.Month) - 6).ToString)
                        Else
                            If dt.Month >= "4" Then
                                LastYyyyMm10 = (Int(dt.Year) - 1).ToString & (Int(dt.Month) + 6).ToString
                            Else
                                LastYyyyMm10 = (Int(dt.Year) - 1).ToString & "0" & (Int(dt.Month) + 6).ToString
                            End If
                        End If
                    Case "1 Year"
                        LastYyyyMm10 = (Int(dt.Year) - 1).ToString & m
                    Case "2 Years"
                        LastYyyyMm10 = (Int(dt.Year) - 2).ToString & m
                    Case "3 Years"
                        LastYyyyMm10 = (Int(dt.Year) - 3).ToString & m
                    Case "4 Years"
                        LastYyyyMm10 = (Int(dt.Year) - 4).ToString & m
                    Case "5 Years"
                        LastYyyyMm10 = (Int(dt.Year) - 5).ToString & m
                    Case Else
                        LastYyyyMm10 = (Int(dt.Year) - 5).ToString & m
                End Select
                ' Both sides are six-digit strings, so the ordinal string comparison orders them
                ' the same way as the dates they stand for.
                If agMember >= LastYyyyMm10 Then
                    BrowserHeight += 170
                    eqslActiveUser = True
                    QslLetters1.eqslAgMember = "1"
                    searchText = searchText & "<html><body><center><h2><font color=green>" & TextBox1.Text & " : Find callsign on AGMemberListDated.txt.</font></h2>" &
                        "<pre><font color=green>Uploaded within this " & eqslLastUploaded & ".</font></pre><pre><font color=green>Logbook update:  " & cells(1) & "</font></pre></center><br /><br /></body></html>"
                Else
                    BrowserHeight += 170
                    eqslActiveUser = False
                    QslLetters1.eqslAgMember = "0"
                    searchText = searchText & "<html><body><center><h2><font color=green>" & TextBox1.Text & " : Find callsign on AGMemberListDated.txt.</font></h2>" &
                        "<pre><font color=red>No uploaded within this " & eqslLastUploaded & ".</font></pre><pre><font color=green>Logbook update:  " & cells(1) & "</font><font color=red>  Not active user!</font></pre></center><br /><br /></body></html>"
                End If
            End If
        Next

        ' Runs only when no line matched, and marks the station as not active.
        If Not eqslFindCallsign Then
            BrowserHeight += 100
            eqslActiveUser = False
            QslLetters1.eqslAgMember = "0"
            searchText = searchText & "<html><body><center><h2><font color=red>" & TextBox1.Text & " : Not Find Callsign on AGMemberListDated.txt.</font></h2></center><br /><br /></body></html>"
        End If
    End Sub

    ''' <summary>
    ''' Works like verifyAgMember, but reads filePathLotwUserActivity and uses the
    ''' clublogLastUploaded span. It sets clublogFindCallsign, clublogActiveUser and
    ''' QslLetters1.clublogActiveUser.
    ''' </summary>
    Private Sub verifyClublogLogSearch()
        '2022.2.11 Clublog会員検索 USE TXT

        Dim LastYyyyMm10 As String
        Dim callsign As String = TextBox1.Text
        Dim clublogMember As String

        clublogFindCallsign = False
        clublogActiveUser = False

        Dim lines As IEnumerable(Of String) = File.ReadLines(filePathLotwUserActivity)
        For Each line As String In lines
            Dim cells() As String = line.Split(",") ' 1行読み込む
            If cells(0) = callsign Then
                clublogFindCallsign = True

                ' Here the second field starts with the year, so characters 1–4 and 6–7 form the
                ' YYYYMM. For example, "2000-07-15" gives "200007".
                clublogMember = cells(1).Substring(0, 4) & cells(1).Substring(5, 2)
                Dim dt As Date = DateTime.Now
                Dim m As String
                If dt.Month > 9 Then
                    m = dt.Month.ToString
                Else
                    m = "0" & dt.Month.ToString
                End If

                Select Case clublogLastUploaded
                    Case "6 Months"
                        If dt.Month >= "7" Then
                            LastYyyyMm10 = dt.Year & ("0" & (Int(dt.Month) - 6).ToString)
                        Else
                            If dt.Month >= "4" Then
                                LastYyyyMm10 = (Int(dt.Year) - 1).ToString & (Int(dt.Month) + 6).ToString
                            Else
                                LastYyyyMm10 = (Int(dt.Year) - 1).ToString & "0" & (Int(dt.Month) + 6).ToString
                            End If
                        End If
                    Case "1 Year"
                        LastYyyyMm10 = (Int(dt.Year) - 1).ToString & m
                    Case "2 Years"
                        LastYyyyMm10 = (Int(dt.Year) - 2).ToString & m
                    Case "3 Years"
                        LastYyyyMm10 = (Int(dt.Year) - 3).ToString & m
                    Case "4 Years"
                        LastYyyyMm10 = (Int(dt.Year) - 4).ToString & m
                    Case "5 Years"
                        LastYyyyMm10 = (Int(dt.Year) - 5).ToString & m
                    Case Else
                        LastYyyyMm10 = (Int(dt.Year) - 5).ToString & m
                End Select
                If clublogMember >= LastYyyyMm10 Then
                    BrowserHeight += 170
                    clublogActiveUser = True
                    QslLetters1.clublogActiveUser = "1"
                    ' Both branches also print the third field, so a matching line needs at least
                    ' three comma-separated fields.
                    searchText = searchText & "<html><body><center><h2><font color=green>" & TextBox1.Text & " : Find callsign on ClubLog.</font></h2>" &
                        "<pre><font color=green>Uploaded within this " & clublogLastUploaded & ".</font></pre><pre><font color=green>Logbook update:  " & cells(1) & "  " & cells(2) & "</font></pre></center><br /><br /></body></html>"
                Else
                    BrowserHeight += 170
                    clublogActiveUser = False
                    QslLetters1.clublogActiveUser = "0"
                    searchText = searchText & "<html><body><center><h2><font color=green>" & TextBox1.Text & " : Find callsign on ClubLog.</font></h2>" &
                    "<pre><font color=red>No uploaded within this " & clublogLastUploaded & ".</font></pre><pre><font color=green>" & cells(0) & "  " & cells(1) & "  " & cells(2) & "</font><font color=red>  Not active user!</font></pre></center><br /><br /></body></html>"
                End If
            End If
        Next

        If Not clublogFindCallsign Then
            BrowserHeight += 100
            clublogActiveUser = False
            QslLetters1.clublogActiveUser = "0"
            searchText = searchText & "<html><body><center><h2><font color=red>" & TextBox1.Text & " : Not find callsign on ClubLog.</font></h2></center><br /><br /></body></html>"
        End If
    End Sub

    ''' <summary>
    ''' Asks the server whether the callsign in TextBox1 is registered and keeps the raw reply as
    ''' searchText.
    ''' </summary>
    Private Sub verifyEqsl()
        '2021.4.22 eQSL メンバー検索 Use HttpPost                　Start
        Dim uri As String = "http://www.eqsl.cc/qslcard/SearchUser.cfm"

        '送信するデータを格納するオブジェクトのインスタンスを作成
        Dim wc As New WebClient()
        Dim prm As New System.Collections.Specialized.NameValueCollection()
        prm.Clear()

        'パラメータを追加する
        prm.Add("Callsign", TextBox1.Text)

        '  POST送信する 戻り値で結果を確認
        Dim resultBytes As Byte()
        Try
            resultBytes = wc.UploadValues(uri, prm)
        Finally
            wc.Dispose()
        End Try
        ' Replaces searchText instead of appending to it, so any text built earlier by the other
        ' verifiers is lost if they ran first. Network errors propagate.
        searchText = System.Text.Encoding.UTF8.GetString(resultBytes)
        '2021.4.22 eQSL メンバー検索 Use HttpPost                　End

        If searchText.Contains("is not registered yet") Then
            ' Only a reply containing "is not registered yet" counts as unregistered. Any other
            ' reply, an error page included, marks the station as registered and reserves 500 of
            ' height for showing the reply.
            BrowserHeight += 150
            eqslRegistered = False
            QslLetters1.eqslMember = "0"
        Else
            BrowserHeight += 500
            eqslRegistered = True
            QslLetters1.eqslMember = "1"
        End If
    End Sub

End Class
