' Loads saved settings from a key=value text file into Form1's fields and controls, and rewrites
' that file when it cannot be read. ReadIniFile reads the file line by line, skips bracketed
' section headers, and splits each other line at its first "=". It passes the key to a Select Case
' that assigns the value, converting to Integer or Boolean where a field needs it. Some keys also
' derive further values, such as monthly log paths, a data-source string, decrypted lists and
' combo-box items, so some results depend on which keys appear earlier in the file. Any exception
' stops the reading, shows a message and ends with WtIniFile writing the current values back.
Imports System.IO
Imports System.Text

Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Settings are applied in file order, so when a key, or two keys that feed the same field,
    ''' occurs more than once, the last line read wins. Nothing is reset beforehand: a field whose
    ''' key is absent keeps whatever value it had before the call. The file is opened from
    ''' filePathInidata, while the error messages name IniFile, so the two are expected to refer to
    ''' the same file. Check boxes, labels, text boxes and combo boxes are set directly, so the
    ''' form's controls must already exist when this runs.
    ''' </summary>
    Private Sub ReadIniFile(filePathInidata As String)

        ' Starts as Nothing so that the Catch and Finally blocks can tell whether the StreamReader
        ' was ever created; when the constructor throws, sr stays Nothing.
        Dim sr As StreamReader = Nothing
        Dim buf As String
        ' The declared size plays no part, because each Split below replaces the array with one
        ' sized to the line being parsed.
        Dim arTextLine(16) As String
        ' Separator between key and value; CChar turns it into the single Char that String.Split
        ' takes here.
        Dim spText As String = "="
        Dim i As Integer

        ' Taken once per call, so every monthly file name derived below uses the same year and
        ' month, even if reading spans a change of month.
        Dim dtTime As Date = Date.Now
        ' Year is an Integer converted implicitly to text with no padding, while the "MM" format
        ' pads the month to two digits, so March gives "03"; both feed filePathJTDXAll,
        ' filePathMSHVAllTxt and filePathMSHV2AllTxt.
        Dim sYear As String = dtTime.Year
        Dim sMonth As String = dtTime.ToString("MM")

        ' The whole read sits in one Try, so the first exception stops processing of the remaining
        ' lines, and assignments already made stay in effect.
        Try
            ' StreamReader decodes as UTF-8 unless the file starts with a byte-order mark. A
            ' missing file makes this constructor throw, and the Catch recognises that case by
            ' Err.Number 53.
            sr = New StreamReader(filePathInidata)

            ' Peek returns -1 once no characters remain, so the loop ends at end of file and
            ' ReadLine inside it always has a line to return.
            While sr.Peek() > -1
                buf = sr.ReadLine()

                ' Lines starting with "[" are section headers and are skipped, so sections carry
                ' no meaning and a key is recognised in whatever section it sits. An empty line
                ' yields an empty key that matches no Case.
                If Mid(buf, 1, 1) <> "[" Then

                    ' Split cuts at every "=", so a value that contains "=" arrives in several
                    ' pieces: "k=a=,b=" gives "k", "a", ",b" and an empty string.
                    arTextLine = buf.Split(CChar(spText))
                    ' Pieces 2 onward are joined back onto piece 1 with "=", so only the first "="
                    ' separates key from value. Continuing "k=a=,b=": piece 1 becomes "a" & "=" &
                    ' ",b" = "a=,b", then "a=,b" & "=" & "" = "a=,b=", the original value. With
                    ' one "=" or none, the loop does not run.
                    For i = 2 To arTextLine.Length - 1
                        arTextLine(1) = arTextLine(1) & spText & arTextLine(i)
                    Next

                    ' Keys must match a Case label exactly, spaces included, because nothing is
                    ' trimmed: "Left = 5" has the key "Left " and is ignored. Unmatched keys pass
                    ' silently. A recognised key on a line with no "=" has no element 1, so
                    ' reading arTextLine(1) throws and control goes to the Catch.
                    Select Case arTextLine(0)
                        Case "Version"
                            ' Shown as read in Label1, with no conversion.
                            Label1.Text = arTextLine(1)

                        Case "buffSize"
                            ' Convert.ToInt32 throws on text that is not a whole number within
                            ' Int32 range, which sends control to the Catch's damaged-file branch.
                            buffSize = Convert.ToInt32(arTextLine(1))

                        Case "Left"
                            ' These four set the main window's bounds at once, as each line is
                            ' read.
                            Me.Left = Convert.ToInt32(arTextLine(1))
                        Case "Top"
                            Me.Top = Convert.ToInt32(arTextLine(1))
                        Case "Width"
                            Me.Width = Convert.ToInt32(arTextLine(1))
                        Case "Height"
                            Me.Height = Convert.ToInt32(arTextLine(1))

                        ' From here through DefaultQslLettersHeight, the geometry of other windows
                        ' is kept as raw text. Nothing is converted here, so a malformed number in
                        ' these keys raises no error during loading.
                        Case "SetupLeft"
                            SetupLeft = arTextLine(1)

                        Case "SetupTop"
                            SetupTop = arTextLine(1)

                        Case "SetupWidth"
                            SetupWidth = arTextLine(1)

                        Case "SetupHeight"
                            SetupHeight = arTextLine(1)

                        Case "ClockAdjLeft"
                            ClockAdjLeft = arTextLine(1)

                        Case "ClockAdjTop"
                            ClockAdjTop = arTextLine(1)

                        Case "ClockAdjWidth"
                            ClockAdjWidth = arTextLine(1)

                        Case "ClockAdjHeight"
                            ClockAdjHeight = arTextLine(1)

                        Case "JTposLeft"
                            JTposLeft = arTextLine(1)

                        Case "JTposTop"
                            JTposTop = arTextLine(1)

                        Case "JTposWidth"
                            JTposWidth = arTextLine(1)

                        Case "JTposHeight"
                            JTposHeight = arTextLine(1)

                        Case "SetMyCallMyGlLeft"
                            SetMyCallMyGlLeft = arTextLine(1)

                        Case "SetMyCallMyGlTop"
                            SetMyCallMyGlTop = arTextLine(1)

                        Case "SetMyCallMyGlWidth"
                            SetMyCallMyGlWidth = arTextLine(1)

                        Case "SetMyCallMyGlHeight"
                            SetMyCallMyGlHeight = arTextLine(1)

                        Case "responseDisplayLeft"
                            responseDisplayLeft = arTextLine(1)

                        Case "responseDisplayTop"
                            responseDisplayTop = arTextLine(1)

                        Case "responseDisplayWidth"
                            responseDisplayWidth = arTextLine(1)

                        Case "responseDisplayHeight"
                            responseDisplayHeight = arTextLine(1)

                        ' The four NetConnectionTimeDisplay keys fill fields whose names lack
                        ' "Display"; a rename on either side must keep this pairing.
                        Case "NetConnectionTimeDisplayLeft"
                            NetConnectionTimeLeft = arTextLine(1)

                        Case "NetConnectionTimeDisplayTop"
                            NetConnectionTimeTop = arTextLine(1)

                        Case "NetConnectionTimeDisplayWidth"
                            NetConnectionTimeWidth = arTextLine(1)

                        Case "NetConnectionTimeDisplayHeight"
                            NetConnectionTimeHeight = arTextLine(1)
                            NetConnectionTimeHeight = "120"

                        Case "DefaultQslLettersLeft"
                            DefaultQslLettersLeft = arTextLine(1)

                        Case "DefaultQslLettersTop"
                            DefaultQslLettersTop = arTextLine(1)

                        Case "DefaultQslLettersWidth"
                            DefaultQslLettersWidth = arTextLine(1)

                        Case "DefaultQslLettersHeight"
                            DefaultQslLettersHeight = arTextLine(1)


                        ' Log file paths are stored as read; no check is made here that they
                        ' exist.
                        Case "filePathJT65HFLog"
                            filePathJT65HFLog = arTextLine(1)

                        Case "filePathJT65HFLogCsv"
                            filePathJT65HFLogCsv = arTextLine(1)

                        Case "filePathWSJTLog"
                            filePathWSJTLog = arTextLine(1)

                        Case "filePathWSJTAll"
                            filePathWSJTAll = arTextLine(1)

                        Case "filePathWSJTXLogAdi"
                            filePathWSJTXLogAdi = arTextLine(1)

                        Case "filePathWSJTXAll"
                            filePathWSJTXAll = arTextLine(1)

                        ' Besides storing the path, this sets gDataBaseFilePath and builds
                        ' gDataSource, so a value P becomes "Data Source=P". Both derived fields
                        ' follow whichever filePathHqxLog line is read last.
                        Case "filePathHqxLog"
                            filePathHqxLog = arTextLine(1)
                            gDataBaseFilePath = filePathHqxLog
                            gDataSource = "Data Source=" & filePathHqxLog

                        Case "filePathHqxDt"
                            filePathHqxDt = arTextLine(1)

                        Case "filePathJTDXLogAdi"
                            filePathJTDXLogAdi = arTextLine(1)

                        Case "filePathJTDXAll"
                            ' Contains and Replace are ordinal and case-sensitive, so only an
                            ' upper-case "\ALL.TXT" is turned into a monthly name. With month
                            ' "03", "...\ALL.TXT" becomes "...\" plus the year plus "03_ALL.TXT".
                            ' Any other path is kept as given.
                            If arTextLine(1).Contains("\ALL.TXT") Then
                                filePathJTDXAll = arTextLine(1).Replace("\ALL.TXT", "\" & sYear & sMonth & "_ALL.TXT")

                            Else
                                filePathJTDXAll = arTextLine(1)
                            End If

                        ' The monthly ALL path is derived from the log path by swapping
                        ' "\log\mshvlog.edim" for "\AllTxtMonthly\ALL_" plus year, "_", month and
                        ' ".TXT", so month "03" ends the name in "_03.TXT". When the log path
                        ' lacks that exact text, Replace changes nothing and the ALL path equals
                        ' the log path.
                        Case "filePathMSHVLogEdim"
                            filePathMSHVLogEdim = arTextLine(1)
                            filePathMSHVAllTxt = arTextLine(1).Replace("\log\mshvlog.edim",
                                                                       "\AllTxtMonthly\ALL_" & sYear & "_" & sMonth & ".TXT")

                        ' This key is matched but its value is ignored, so the path derived from
                        ' filePathMSHVLogEdim stands whatever the line order.
                        Case "filePathMSHVAllTxt"

                        ' Same derivation as for filePathMSHVLogEdim, into the second pair of
                        ' fields.
                        Case "filePathMSHV2LogEdim"
                            filePathMSHV2LogEdim = arTextLine(1)
                            filePathMSHV2AllTxt = arTextLine(1).Replace("\log\mshvlog.edim",
                                                                       "\AllTxtMonthly\ALL_" & sYear & "_" & sMonth & ".TXT")

                        ' Ignored for the same reason as filePathMSHVAllTxt.
                        Case "filePathMSHV2AllTxt"

                        Case "filePathJTAlertLogAdi"
                            filePathJTAlertLogAdi = arTextLine(1)

                        Case "filePathJS8CallLogAdi"
                            filePathJS8CallLogAdi = arTextLine(1)

                        ' Kept as text, with no numeric check at this point.
                        Case "UdpPort"
                            UdpPort = arTextLine(1)

                        Case "ClockAdjLogfilePath"
                            ClockAdjLogfilePath = arTextLine(1)

                        Case "filePathLogout"
                            filePathLogout = arTextLine(1)

                        ' Convert.ToBoolean accepts "True" or "False" in any letter case, with
                        ' surrounding spaces; any other text throws and ends reading through the
                        ' Catch.
                        Case "allowInternetAccess"
                            allowInternetAccess = Convert.ToBoolean(arTextLine(1))

                        ' The old and new key names both write WeblogResponseDisplayTime, so a
                        ' file holding both ends up with the value of the later line.
                        Case "eqslResponseDisplay"      '2018/4/7 以降無効
                            WeblogResponseDisplayTime = arTextLine(1)

                        Case "WeblogResponseDisplayTime"
                            WeblogResponseDisplayTime = arTextLine(1)

                        ' VB's Split with a limit of 8 returns at most eight elements, and the
                        ' last one takes the rest of the text, commas included:
                        ' "a,b,c,d,e,f,g,h,i" gives eight items ending with "h,i". Fewer commas
                        ' give fewer items. Both spellings of this key feed the same array.
                        Case "DefaultQslLettersList"
                            defaultQslLettersList = Split(arTextLine(1), ",", 8)

                        Case "defaultQslLettersList"
                            defaultQslLettersList = Split(arTextLine(1), ",", 8)

                        Case "defaultQslLetters"
                            ' Three spaces are appended before the text is shown in TextBox10.
                            ' textOFQSL below makes the same assignment, so the later of the two
                            ' lines decides the value.
                            defaultQslLetters = arTextLine(1) & "   "
                            TextBox10.Text = defaultQslLetters

                        Case "DefaultQslLettersListIndex"
                            ' Both spellings of this key convert to Int32; non-numeric text throws
                            ' into the Catch.
                            defaultQslLettersListIndex = Convert.ToInt32(arTextLine(1))

                        Case "defaultQslLettersListIndex"
                            defaultQslLettersListIndex = Convert.ToInt32(arTextLine(1))

                        Case "tqslPath"
                            ' tqslPath holds a file path, and GetDirectoryName keeps only its
                            ' folder, so "...\bin\tqsl.exe" gives "...\bin". tqslFolderPath below
                            ' writes the same field directly, and the later line wins.
                            tqslFolderPath = System.IO.Path.GetDirectoryName(arTextLine(1))
                            tqslFolderPath = tqslFolderPath

                        Case "tqslFolderPath"
                            tqslFolderPath = arTextLine(1)
                            tqslFolderPath = tqslFolderPath

                        Case "set2ndLetterNif8J8N"
                            set2ndLetterNif8J8N = Convert.ToBoolean(arTextLine(1))

                        Case "noRecordIfThisSets"
                            noRecordIfThisSets = arTextLine(1)

                        Case "MyCall"
                            MyCall = arTextLine(1)

                        Case "AutoTasktrayIn"
                            AutoTasktrayIn = arTextLine(1)

                        Case "LogSearchInterval"
                            LogSearchInterval = arTextLine(1)

                        Case "KeyStrokeInterval"
                            KeyStrokeInterval = arTextLine(1)

                        Case "QthSearchInterval"
                            QthSearchInterval = arTextLine(1)

                        Case "QthSearchMax"
                            QthSearchMax = arTextLine(1)


                        Case "StartupCount"
                            ' The count is kept both as the text read and as an Int32 in
                            ' StartupCounter. Non-numeric text throws into the Catch before
                            ' StartupCounter changes.
                            StartupCount = arTextLine(1)
                            StartupCounter = Convert.ToInt32(StartupCount)

                        Case "checkOFsend"
                            ' These check box states go straight to the controls rather than into
                            ' fields, with the same Boolean conversion rules as elsewhere.
                            CheckBox1.Checked = Convert.ToBoolean(arTextLine(1))

                        Case "checkOFsave"
                            CheckBox2.Checked = Convert.ToBoolean(arTextLine(1))

                        Case "checkOFsaveMSG"
                            CheckBox3.Checked = Convert.ToBoolean(arTextLine(1))

                        Case "checkOFfreq"
                            CheckBox4.Checked = Convert.ToBoolean(arTextLine(1))

                        Case "colorOFmode"
                            ' Only the exact text "Yellow" gives a yellow background; any other
                            ' value, including an empty one, gives white.
                            If arTextLine(1) = "Yellow" Then
                                TextBox7.BackColor = Color.Yellow
                            Else
                                TextBox7.BackColor = Color.White
                            End If

                        Case "textOFmode"
                            TextBox7.Text = arTextLine(1)

                        Case "UTCJST"
                            ' The label keeps the raw text, and JSTflag is True only when that
                            ' text is exactly "(JST)".
                            Label10.Text = arTextLine(1)
                            If Label10.Text = "(JST)" Then
                                JSTflag = True
                            Else
                                JSTflag = False
                            End If

                        Case "checkOFDX"
                            CheckBox10.Checked = Convert.ToBoolean(arTextLine(1))

                        Case "checkOFCQ"
                            CheckBox11.Checked = Convert.ToBoolean(arTextLine(1))

                        Case "checkOFC1"
                            CheckBox12.Checked = Convert.ToBoolean(arTextLine(1))

                        Case "checkOFC2"
                            CheckBox13.Checked = Convert.ToBoolean(arTextLine(1))

                        Case "checkOFQSL"
                            CheckBox5.Checked = Convert.ToBoolean(arTextLine(1))

                        Case "textOFQSL"
                            ' Same effect as the defaultQslLetters key above, on the same field
                            ' and text box.
                            defaultQslLetters = arTextLine(1) & "   "
                            TextBox10.Text = defaultQslLetters
                        Case "checkOFName"
                            CheckBox6.Checked = Convert.ToBoolean(arTextLine(1))

                        Case "DataFromName"
                            Label15.Text = arTextLine(1)

                        ' This key and textOFQTH are recognised but change nothing, so lines
                        ' carrying them are accepted without effect.
                        Case "textOFName"

                        Case "checkOFQTH"
                            CheckBox7.Checked = Convert.ToBoolean(arTextLine(1))

                        Case "DataFromQTH"
                            Label16.Text = arTextLine(1)

                        Case "textOFQTH"

                        Case "checkOFRemarks1"
                            CheckBox8.Checked = Convert.ToBoolean(arTextLine(1))

                        Case "checkOFRemarks2"
                            CheckBox9.Checked = Convert.ToBoolean(arTextLine(1))

                        Case "useCounter"
                            ' These option flags are Boolean fields set through Convert.ToBoolean,
                            ' so each such line must hold "True" or "False" or reading stops in
                            ' the Catch.
                            useCounter = Convert.ToBoolean(arTextLine(1))

                        Case "checkRemarks1"
                            checkRemarks1 = Convert.ToBoolean(arTextLine(1))

                        Case "checkRemarks2"
                            checkRemarks2 = Convert.ToBoolean(arTextLine(1))

                        Case "checkFcnv"
                            checkFcnv = Convert.ToBoolean(arTextLine(1))

                        Case "checkkHz"
                            checkkHz = Convert.ToBoolean(arTextLine(1))

                        Case "checkEnd"
                            checkEnd = Convert.ToBoolean(arTextLine(1))

                        Case "checkUseS"
                            checkUseS = Convert.ToBoolean(arTextLine(1))

                        Case "checkEntitySearch"
                            checkEntitySearch = Convert.ToBoolean(arTextLine(1))

                        Case "checkUseHamlogDC12"
                            checkUseHamlogDC12 = Convert.ToBoolean(arTextLine(1))

                        Case "checkSubM"
                            checkSubM = Convert.ToBoolean(arTextLine(1))

                        Case "prefix"
                            ' Two spellings of the key feed preFix; the later line wins.
                            preFix = arTextLine(1)

                        Case "preFix"
                            preFix = arTextLine(1)

                        Case "figures"
                            ' Both are Int32 fields; text that does not parse throws into the
                            ' Catch.
                            figures = Convert.ToInt32(arTextLine(1))

                        Case "counter"
                            counter = Convert.ToInt32(arTextLine(1))

                        Case "useAzDistance"
                            useAzDistance = Convert.ToBoolean(arTextLine(1))

                        Case "checkAzDQTH"
                            checkAzDQTH = Convert.ToBoolean(arTextLine(1))

                        Case "checkAzDRemarks1"
                            checkAzDRemarks1 = Convert.ToBoolean(arTextLine(1))

                        Case "checkAzDRemarks2"
                            checkAzDRemarks2 = Convert.ToBoolean(arTextLine(1))

                        Case "eqslUsername"
                            ' eqsl_user and eqsl_pswd are taken as read, with no Decrypt call,
                            ' unlike the keys starting with "encrypt" further down.
                            eqsl_user = arTextLine(1)

                        Case "eqslPassword"
                            eqsl_pswd = arTextLine(1)

                        ' Each older key name here still loads into the same Weblog field as its
                        ' current counterpart. Four different keys write
                        ' WeblogUploadNomemberLetter, and whichever of them comes last in the file
                        ' decides it.
                        Case "eqslLotwMembershipLetter"      '2018/4/7 以降無効
                            WeblogMembershipLetter = arTextLine(1)

                        Case "WeblogMembershipLetter"
                            WeblogMembershipLetter = arTextLine(1)

                        Case "eqslLotwUploadLetter"      '2018/4/7 以降無効
                            WeblogUploadLetter = arTextLine(1)

                        Case "WeblogUploadLetter"
                            WeblogUploadLetter = arTextLine(1)

                        Case "eqslLotwUploadLetterNomember"      '2018/4/7 以降無効
                            WeblogUploadNomemberLetter = arTextLine(1)

                        Case "WeblogUploadLetterNomember"
                            WeblogUploadNomemberLetter = arTextLine(1)

                        Case "eqslLotwUploadNomemberLetter"      '2018/4/7 以降無効
                            WeblogUploadNomemberLetter = arTextLine(1)
                        Case "WeblogUploadNomemberLetter"
                            WeblogUploadNomemberLetter = arTextLine(1)

                        Case "eqslCheckVerifyMembership"
                            eqslCheckVerifyMembership = Convert.ToBoolean(arTextLine(1))

                        Case "eqslVerifyLetter"
                            eqslVerifyLetter = arTextLine(1)

                        Case "eqslCheckVerifyAgMembership"
                            eqslCheckVerifyAgMembership = Convert.ToBoolean(arTextLine(1))

                        Case "eqslVerifyAgLetter"
                            eqslVerifyAgLetter = arTextLine(1)

                        Case "eqslLastUploaded"
                            eqslLastUploaded = arTextLine(1)

                        Case "eqslCheckUploadAsRequested"
                            eqslCheckUploadAsRequested = Convert.ToBoolean(arTextLine(1))

                        Case "eqslUploadLetter"
                            eqslUploadLetter = arTextLine(1)

                        ' Two spellings, one field; the same pattern repeats for
                        ' lotwUploadNomemberLetter below.
                        Case "eqslUploadLetterNomember"
                            eqslUploadNomemberLetter = arTextLine(1)

                        Case "eqslUploadNomemberLetter"
                            eqslUploadNomemberLetter = arTextLine(1)

                        Case "lotwCheckVerifyMembership"
                            lotwCheckVerifyMembership = Convert.ToBoolean(arTextLine(1))

                        Case "lotwVerifyLetter"
                            lotwVerifyLetter = arTextLine(1)

                        Case "lotwLastUploaded"
                            lotwLastUploaded = arTextLine(1)

                        Case "lotwCheckSameAsEqslLastUploaded"
                            ' Unlike the neighbouring check flags, this key and
                            ' clublogCheckSameAsEqslLastUploaded are stored as read, without
                            ' Boolean conversion, so odd text raises no error here.
                            lotwCheckSameAsEqslLastUploaded = arTextLine(1)

                        Case "lotwCheckUploadAsRequested"
                            lotwCheckUploadAsRequested = Convert.ToBoolean(arTextLine(1))

                        Case "lotwUploadLetter"
                            lotwUploadLetter = arTextLine(1)

                        Case "lotwUploadLetterNomember"
                            lotwUploadNomemberLetter = arTextLine(1)

                        Case "lotwUploadNomemberLetter"
                            lotwUploadNomemberLetter = arTextLine(1)

                        Case "clublogCheckLogSearch"
                            clublogCheckLogSearch = Convert.ToBoolean(arTextLine(1))

                        Case "clublogLogSearchLetter"
                            clublogLogSearchLetter = arTextLine(1)

                        Case "clublogLastUploaded"
                            clublogLastUploaded = arTextLine(1)

                        Case "clublogCheckSameAsEqslLastUploaded"
                            clublogCheckSameAsEqslLastUploaded = arTextLine(1)

                        Case "clublogCheckUploadAsRequested"
                            clublogCheckUploadAsRequested = Convert.ToBoolean(arTextLine(1))

                        Case "clublogUploadLetter"
                            clublogUploadLetter = arTextLine(1)

                        Case "clublogUploadNomemberLetter"
                            clublogUploadNomemberLetter = arTextLine(1)

                        Case "hrdlogCheckLogSearch"
                            hrdlogCheckLogSearch = Convert.ToBoolean(arTextLine(1))

                        Case "hrdlogLogSearchLetter"
                            hrdlogLogSearchLetter = arTextLine(1)

                        Case "hrdlogLastUploaded"
                            hrdlogLastUploaded = arTextLine(1)

                        Case "hrdlogCheckUploadAsRequested"
                            hrdlogCheckUploadAsRequested = Convert.ToBoolean(arTextLine(1))

                        Case "hrdlogUploadLetter"
                            hrdlogUploadLetter = arTextLine(1)

                        Case "hrdlogUploadNomemberLetter"
                            hrdlogUploadNomemberLetter = arTextLine(1)

                        ' Int32 conversion; DMFconfirmationMessage just below is Boolean.
                        Case "DownloadMembershipFiles"
                            DownloadMembershipFiles = Convert.ToInt32(arTextLine(1))

                        Case "DMFconfirmationMessage"
                            DMFconfirmationMessage = Convert.ToBoolean(arTextLine(1))

                        Case "MyGL"
                            MyGL = arTextLine(1)

                        ' eqslPswd and encryptEqslPswd fill the same field, the first as read and
                        ' the second passed through Decrypt, so the later line in the file wins.
                        Case "eqslPswd"
                            eqslPswd = arTextLine(1)

                        Case "encryptEqslPswd"
                            eqslPswd = Decrypt(arTextLine(1))

                        Case "clublogEmail"
                            clublogEmail = arTextLine(1)

                        Case "encryptClublogPswd"
                            ' These two values are kept only in the form Decrypt returns; an
                            ' exception thrown from Decrypt would end reading through the Catch.
                            clublogPswd = Decrypt(arTextLine(1))

                        Case "encryptHRDlogCode"
                            hrdlogCode = Decrypt(arTextLine(1))

                        Case "lotwLocation"
                            lotwLocation = arTextLine(1)

                        Case "useDecoderRecord"
                            useDecoderRecord = Convert.ToBoolean(arTextLine(1))

                        Case "checkDRRemarks1"
                            checkDRRemarks1 = Convert.ToBoolean(arTextLine(1))

                        Case "checkDRRemarks2"
                            checkDRRemarks2 = Convert.ToBoolean(arTextLine(1))

                        Case "Decoder1Enable"
                            ' Ten separate Boolean enable flags, one per decoder slot, all
                            ' converted the same way.
                            Decoder1Enable = Convert.ToBoolean(arTextLine(1))

                        Case "Decoder2Enable"
                            Decoder2Enable = Convert.ToBoolean(arTextLine(1))

                        Case "Decoder3Enable"
                            Decoder3Enable = Convert.ToBoolean(arTextLine(1))

                        Case "Decoder4Enable"
                            Decoder4Enable = Convert.ToBoolean(arTextLine(1))

                        Case "Decoder5Enable"
                            Decoder5Enable = Convert.ToBoolean(arTextLine(1))

                        Case "Decoder6Enable"
                            Decoder6Enable = Convert.ToBoolean(arTextLine(1))

                        Case "Decoder7Enable"
                            Decoder7Enable = Convert.ToBoolean(arTextLine(1))

                        Case "Decoder8Enable"
                            Decoder8Enable = Convert.ToBoolean(arTextLine(1))

                        Case "Decoder9Enable"
                            Decoder9Enable = Convert.ToBoolean(arTextLine(1))

                        Case "Decoder10Enable"
                            Decoder10Enable = Convert.ToBoolean(arTextLine(1))

                        Case "Decoder1Name"
                            Decoder1 = arTextLine(1)

                        Case "Decoder2Name"
                            Decoder2 = arTextLine(1)

                        ' The names for slots 3 and 4 cross over. Decoder3Name fills Decoder4old3
                        ' and Decoder4Name fills Decoder3old4, while the keys Decoder4old3Name and
                        ' Decoder3old4Name fill the fields of the same name. Keep this pairing
                        ' when adding or renaming keys.
                        Case "Decoder4old3Name"
                            Decoder4old3 = arTextLine(1)

                        Case "Decoder4Name"
                            Decoder3old4 = arTextLine(1)

                        Case "Decoder3old4Name"
                            Decoder3old4 = arTextLine(1)

                        Case "Decoder3Name"
                            Decoder4old3 = arTextLine(1)

                        Case "Decoder5Name"
                            Decoder5 = arTextLine(1)

                        Case "Decoder6Name"
                            Decoder6 = arTextLine(1)

                        Case "Decoder7Name"
                            Decoder7 = arTextLine(1)

                        Case "Decoder8Name"
                            Decoder8 = arTextLine(1)

                        Case "Decoder9Name"
                            Decoder9 = arTextLine(1)

                        Case "Decoder10Name"
                            Decoder10 = arTextLine(1)

                        ' Holds up to eight call signs. Its length sizes the three decrypted lists
                        ' below, so this line must come before their encrypt...List lines in the
                        ' file; otherwise they are sized by whatever MyCallList held before.
                        Case "MyCallList"
                            MyCallList = Split(arTextLine(1), ",", 8)

                        Case "MyGlList"
                            MyGlList = Split(arTextLine(1), ",", 8)

                        Case "encryptEqslPswdList"
                            ' The decrypted array first takes the length of the encrypted list,
                            ' then indexes 0 to MyCallList.Length - 1 are decrypted, then it is
                            ' cut to MyCallList.Length. With three call signs and "x,y,z", three
                            ' entries are decrypted and kept. With three call signs but only two
                            ' encrypted fields, index 2 is out of range and control goes to the
                            ' Catch. Encrypted fields beyond the call-sign count are dropped by
                            ' the final resize.
                            encryptEqslPswdList = Split(arTextLine(1), ",", 8)
                            Array.Resize(eqslPswdList, encryptEqslPswdList.Length)
                            For i = 0 To (MyCallList.Length - 1)
                                eqslPswdList(i) = Decrypt(encryptEqslPswdList(i))
                            Next
                            Array.Resize(eqslPswdList, MyCallList.Length)

                        Case "eqslPswdListAsterisk"
                            ' The Asterisk lists are stored as split text, with no decryption.
                            eqslPswdListAsterisk = Split(arTextLine(1), ",", 8)

                        Case "clublogEmailList"
                            clublogEmailList = Split(arTextLine(1), ",", 8)

                        Case "encryptClublogPswdList"
                            ' Same sizing and Decrypt steps as the eqsl list, applied to
                            ' clublogPswdList.
                            encryptClublogPswdList = Split(arTextLine(1), ",", 8)
                            Array.Resize(clublogPswdList, encryptClublogPswdList.Length)
                            For i = 0 To (MyCallList.Length - 1)
                                clublogPswdList(i) = Decrypt(encryptClublogPswdList(i))
                            Next
                            Array.Resize(clublogPswdList, MyCallList.Length)

                        Case "clublogPswdListAsterisk"
                            clublogPswdListAsterisk = Split(arTextLine(1), ",", 8)

                        Case "encryptHRDlogCodeList"
                            ' Same steps again for hrdlogCodeList, also bounded by MyCallList.
                            encryptHRDlogCodeList = Split(arTextLine(1), ",", 8)
                            Array.Resize(hrdlogCodeList, encryptHRDlogCodeList.Length)
                            For i = 0 To (MyCallList.Length - 1)
                                hrdlogCodeList(i) = Decrypt(encryptHRDlogCodeList(i))
                            Next
                            Array.Resize(hrdlogCodeList, MyCallList.Length)

                        Case "hrdlogCodeListAsterisk"
                            hrdlogCodeListAsterisk = Split(arTextLine(1), ",", 8)

                        Case "lotwLocationList"
                            lotwLocationList = Split(arTextLine(1), ",", 8)

                        ' Loading this list blanks all ten extension slots, so a Remarks1ExtList
                        ' or Base64Remarks1ExtList line must come later in the file for its
                        ' entries to survive. The blanking loop assumes Remarks1ExtList already
                        ' has at least ten elements.
                        Case "Remarks1List"
                            Remarks1List = Split(arTextLine(1), ",", 8)
                            For i = 0 To 9
                                Remarks1ExtList(i) = ""
                            Next

                            ' The combo box is cleared and refilled with the eight main items,
                            ' then the ten extension items, 18 in all, and blank extension slots
                            ' still become empty entries. The fill reads indexes 0 to 7, so a
                            ' value with fewer than eight comma-separated fields throws into the
                            ' Catch.
                            ComboBox1.Items.Clear()
                            With ComboBox1
                                ' DropDownList style lets the user choose only among these items,
                                ' not type free text.
                                .DropDownStyle = ComboBoxStyle.DropDownList
                                .Items.Add(Remarks1List(0))
                                .Items.Add(Remarks1List(1))
                                .Items.Add(Remarks1List(2))
                                .Items.Add(Remarks1List(3))
                                .Items.Add(Remarks1List(4))
                                .Items.Add(Remarks1List(5))
                                .Items.Add(Remarks1List(6))
                                .Items.Add(Remarks1List(7))
                                .Items.Add(Remarks1ExtList(0))
                                .Items.Add(Remarks1ExtList(1))
                                .Items.Add(Remarks1ExtList(2))
                                .Items.Add(Remarks1ExtList(3))
                                .Items.Add(Remarks1ExtList(4))
                                .Items.Add(Remarks1ExtList(5))
                                .Items.Add(Remarks1ExtList(6))
                                .Items.Add(Remarks1ExtList(7))
                                .Items.Add(Remarks1ExtList(8))
                                .Items.Add(Remarks1ExtList(9))
                            End With

                        Case "Remarks1ExtList"
                            ' Takes up to ten fields and rebuilds the combo box from them plus
                            ' whatever Remarks1List holds at this point, which supplies the first
                            ' eight items. Fewer than ten fields makes the fill throw into the
                            ' Catch.
                            Remarks1ExtList = Split(arTextLine(1), ",", 10)

                            ComboBox1.Items.Clear()
                            With ComboBox1
                                .DropDownStyle = ComboBoxStyle.DropDownList
                                .Items.Add(Remarks1List(0))
                                .Items.Add(Remarks1List(1))
                                .Items.Add(Remarks1List(2))
                                .Items.Add(Remarks1List(3))
                                .Items.Add(Remarks1List(4))
                                .Items.Add(Remarks1List(5))
                                .Items.Add(Remarks1List(6))
                                .Items.Add(Remarks1List(7))
                                .Items.Add(Remarks1ExtList(0))
                                .Items.Add(Remarks1ExtList(1))
                                .Items.Add(Remarks1ExtList(2))
                                .Items.Add(Remarks1ExtList(3))
                                .Items.Add(Remarks1ExtList(4))
                                .Items.Add(Remarks1ExtList(5))
                                .Items.Add(Remarks1ExtList(6))
                                .Items.Add(Remarks1ExtList(7))
                                .Items.Add(Remarks1ExtList(8))
                                .Items.Add(Remarks1ExtList(9))
                            End With

                        ' Base64 form of the main list: each of the eight fields is decoded to
                        ' bytes and read as text, so items may contain commas that the plain form
                        ' would split on. Base64 padding "=" survives thanks to the rejoin step
                        ' above. A field that is not valid Base64, or fewer than eight fields,
                        ' throws into the Catch.
                        Case "Base64Remarks1List"
                            Dim base64Items() As String
                            Dim itemBytes() As Byte

                            base64Items = Split(arTextLine(1), ",", 8)
                            For i = 0 To 7
                                ' Decode it.
                                itemBytes = Convert.FromBase64String(base64Items(i))
                                ' Encoding.Unicode is UTF-16 little-endian, so the bytes read back
                                ' correctly only if they were produced with that same encoding.
                                Remarks1List(i) = Encoding.Unicode.GetString(itemBytes)
                            Next

                            ' As with the plain list, the extension slots are blanked here, so the
                            ' extension key must follow this one.
                            For i = 0 To 9
                                Remarks1ExtList(i) = ""
                            Next

                            ComboBox1.Items.Clear()
                            With ComboBox1
                                .DropDownStyle = ComboBoxStyle.DropDownList
                                .Items.Add(Remarks1List(0))
                                .Items.Add(Remarks1List(1))
                                .Items.Add(Remarks1List(2))
                                .Items.Add(Remarks1List(3))
                                .Items.Add(Remarks1List(4))
                                .Items.Add(Remarks1List(5))
                                .Items.Add(Remarks1List(6))
                                .Items.Add(Remarks1List(7))
                                .Items.Add(Remarks1ExtList(0))
                                .Items.Add(Remarks1ExtList(1))
                                .Items.Add(Remarks1ExtList(2))
                                .Items.Add(Remarks1ExtList(3))
                                .Items.Add(Remarks1ExtList(4))
                                .Items.Add(Remarks1ExtList(5))
                                .Items.Add(Remarks1ExtList(6))
                                .Items.Add(Remarks1ExtList(7))
                                .Items.Add(Remarks1ExtList(8))
                                .Items.Add(Remarks1ExtList(9))
                            End With

                        ' Base64 form of the extension list, decoded the same way for all ten
                        ' slots. The first eight combo entries come from whatever Remarks1List
                        ' holds when this line is reached.
                        Case "Base64Remarks1ExtList"
                            Dim base64Items() As String
                            Dim itemBytes() As Byte

                            base64Items = Split(arTextLine(1), ",", 10)
                            For i = 0 To 9
                                ' Decode it.
                                itemBytes = Convert.FromBase64String(base64Items(i))
                                Remarks1ExtList(i) = Encoding.Unicode.GetString(itemBytes)
                            Next

                            ComboBox1.Items.Clear()
                            With ComboBox1
                                .DropDownStyle = ComboBoxStyle.DropDownList
                                .Items.Add(Remarks1List(0))
                                .Items.Add(Remarks1List(1))
                                .Items.Add(Remarks1List(2))
                                .Items.Add(Remarks1List(3))
                                .Items.Add(Remarks1List(4))
                                .Items.Add(Remarks1List(5))
                                .Items.Add(Remarks1List(6))
                                .Items.Add(Remarks1List(7))
                                .Items.Add(Remarks1ExtList(0))
                                .Items.Add(Remarks1ExtList(1))
                                .Items.Add(Remarks1ExtList(2))
                                .Items.Add(Remarks1ExtList(3))
                                .Items.Add(Remarks1ExtList(4))
                                .Items.Add(Remarks1ExtList(5))
                                .Items.Add(Remarks1ExtList(6))
                                .Items.Add(Remarks1ExtList(7))
                                .Items.Add(Remarks1ExtList(8))
                                .Items.Add(Remarks1ExtList(9))
                            End With

                        Case "Remarks1Default"
                            ' In DropDownList style the text can only show an existing item, so
                            ' this line depends on the Remarks1 list lines having been read before
                            ' it.
                            ComboBox1.Text = arTextLine(1)


                        Case "Remarks2List"
                            ' Remarks2List and the cases after it repeat the Remarks1 handling for
                            ' ComboBox2, with the same ordering rule: a main-list line blanks the
                            ' extension slots, so extension lines must come after it.
                            Remarks2List = Split(arTextLine(1), ",", 8)
                            For i = 0 To 9
                                Remarks2ExtList(i) = ""
                            Next

                            ComboBox2.Items.Clear()
                            With ComboBox2
                                .DropDownStyle = ComboBoxStyle.DropDownList
                                .Items.Add(Remarks2List(0))
                                .Items.Add(Remarks2List(1))
                                .Items.Add(Remarks2List(2))
                                .Items.Add(Remarks2List(3))
                                .Items.Add(Remarks2List(4))
                                .Items.Add(Remarks2List(5))
                                .Items.Add(Remarks2List(6))
                                .Items.Add(Remarks2List(7))
                                .Items.Add(Remarks2ExtList(0))
                                .Items.Add(Remarks2ExtList(1))
                                .Items.Add(Remarks2ExtList(2))
                                .Items.Add(Remarks2ExtList(3))
                                .Items.Add(Remarks2ExtList(4))
                                .Items.Add(Remarks2ExtList(5))
                                .Items.Add(Remarks2ExtList(6))
                                .Items.Add(Remarks2ExtList(7))
                                .Items.Add(Remarks2ExtList(8))
                                .Items.Add(Remarks2ExtList(9))
                            End With

                        Case "Remarks2ExtList"
                            Remarks2ExtList = Split(arTextLine(1), ",", 10)

                            ComboBox2.Items.Clear()
                            With ComboBox2
                                .DropDownStyle = ComboBoxStyle.DropDownList
                                .Items.Add(Remarks2List(0))
                                .Items.Add(Remarks2List(1))
                                .Items.Add(Remarks2List(2))
                                .Items.Add(Remarks2List(3))
                                .Items.Add(Remarks2List(4))
                                .Items.Add(Remarks2List(5))
                                .Items.Add(Remarks2List(6))
                                .Items.Add(Remarks2List(7))
                                .Items.Add(Remarks2ExtList(0))
                                .Items.Add(Remarks2ExtList(1))
                                .Items.Add(Remarks2ExtList(2))
                                .Items.Add(Remarks2ExtList(3))
                                .Items.Add(Remarks2ExtList(4))
                                .Items.Add(Remarks2ExtList(5))
                                .Items.Add(Remarks2ExtList(6))
                                .Items.Add(Remarks2ExtList(7))
                                .Items.Add(Remarks2ExtList(8))
                                .Items.Add(Remarks2ExtList(9))
                            End With

                        Case "Base64Remarks2List"
                            Dim base64Items() As String
                            Dim itemBytes() As Byte

                            ' Same Base64 and UTF-16 decoding as Base64Remarks1List, into
                            ' Remarks2List, with the same eight-field requirement.
                            base64Items = Split(arTextLine(1), ",", 8)
                            For i = 0 To 7
                                ' Decode it.
                                itemBytes = Convert.FromBase64String(base64Items(i))
                                Remarks2List(i) = Encoding.Unicode.GetString(itemBytes)
                            Next

                            For i = 0 To 9
                                Remarks2ExtList(i) = ""
                            Next

                            ComboBox2.Items.Clear()
                            With ComboBox2
                                .DropDownStyle = ComboBoxStyle.DropDownList
                                .Items.Add(Remarks2List(0))
                                .Items.Add(Remarks2List(1))
                                .Items.Add(Remarks2List(2))
                                .Items.Add(Remarks2List(3))
                                .Items.Add(Remarks2List(4))
                                .Items.Add(Remarks2List(5))
                                .Items.Add(Remarks2List(6))
                                .Items.Add(Remarks2List(7))
                                .Items.Add(Remarks2ExtList(0))
                                .Items.Add(Remarks2ExtList(1))
                                .Items.Add(Remarks2ExtList(2))
                                .Items.Add(Remarks2ExtList(3))
                                .Items.Add(Remarks2ExtList(4))
                                .Items.Add(Remarks2ExtList(5))
                                .Items.Add(Remarks2ExtList(6))
                                .Items.Add(Remarks2ExtList(7))
                                .Items.Add(Remarks2ExtList(8))
                                .Items.Add(Remarks2ExtList(9))
                            End With

                        Case "Base64Remarks2ExtList"
                            Dim base64Items() As String
                            Dim itemBytes() As Byte

                            ' Ten-slot Base64 decoding into Remarks2ExtList, mirroring
                            ' Base64Remarks1ExtList.
                            base64Items = Split(arTextLine(1), ",", 10)
                            For i = 0 To 9
                                ' Decode it.
                                itemBytes = Convert.FromBase64String(base64Items(i))
                                Remarks2ExtList(i) = Encoding.Unicode.GetString(itemBytes)
                            Next

                            ComboBox2.Items.Clear()
                            With ComboBox2
                                .DropDownStyle = ComboBoxStyle.DropDownList
                                .Items.Add(Remarks2List(0))
                                .Items.Add(Remarks2List(1))
                                .Items.Add(Remarks2List(2))
                                .Items.Add(Remarks2List(3))
                                .Items.Add(Remarks2List(4))
                                .Items.Add(Remarks2List(5))
                                .Items.Add(Remarks2List(6))
                                .Items.Add(Remarks2List(7))
                                .Items.Add(Remarks2ExtList(0))
                                .Items.Add(Remarks2ExtList(1))
                                .Items.Add(Remarks2ExtList(2))
                                .Items.Add(Remarks2ExtList(3))
                                .Items.Add(Remarks2ExtList(4))
                                .Items.Add(Remarks2ExtList(5))
                                .Items.Add(Remarks2ExtList(6))
                                .Items.Add(Remarks2ExtList(7))
                                .Items.Add(Remarks2ExtList(8))
                                .Items.Add(Remarks2ExtList(9))
                            End With

                        Case "Remarks2Default"
                            ' Depends on the Remarks2 list lines read earlier, as Remarks1Default
                            ' does for ComboBox1.
                            ComboBox2.Text = arTextLine(1)

                        Case "RigAndAntList"
                            ' Split limits: at most 20 fields for RigAndAntList and at most 6 for
                            ' each number list, the last field taking any extra commas.
                            RigAndAntList = Split(arTextLine(1), ",", 20)

                        Case "RigNoList"
                            RigNoList = Split(arTextLine(1), ",", 6)

                        Case "AntNoList"
                            AntNoList = Split(arTextLine(1), ",", 6)

                        Case "ClockAdjEnable"
                            ' Clock adjustment parameters are kept as raw text; none is converted
                            ' or range-checked here.
                            ClockAdjEnable = arTextLine(1)

                        Case "ClockAdjReset"
                            ClockAdjReset = arTextLine(1)

                        Case "ClockAdjThMin"
                            ClockAdjThMin = arTextLine(1)

                        Case "ClockAdjThMax"
                            ClockAdjThMax = arTextLine(1)

                        Case "ClockAdjUseMin"
                            ClockAdjUseMin = arTextLine(1)

                        Case "ClockAdjUseMax"
                            ClockAdjUseMax = arTextLine(1)

                        Case "ClockAdjSampleMin"
                            ClockAdjSampleMin = arTextLine(1)

                        Case "ClockAdjSampleMax"
                            ClockAdjSampleMax = arTextLine(1)

                        Case "ClockAdjDToffset"
                            ClockAdjDToffset = arTextLine(1)

                        Case "ClockAdjCreateLog"
                            ClockAdjCreateLog = arTextLine(1)

                        Case "ClockAdjVisible"
                            ' The key name differs from the field: ClockAdjVisible sets
                            ' f3VisibleFlag, converted to Boolean.
                            f3VisibleFlag = Convert.ToBoolean(arTextLine(1))

                    End Select

                End If
            End While

            ' Closes the file when the whole file has been read; Finally closes it again, which a
            ' StreamReader tolerates.
            sr.Close()

        Catch ex As Exception
            ' VB maps a FileNotFoundException to Err.Number 53, and the string "53" is converted
            ' for the comparison, so this branch handles a missing file. Other exceptions, such as
            ' a bad number, Boolean or Base64 field or a short list, take the damaged-file branch.
            ' Either way, fields set by lines read before the failure keep their new values, and
            ' all others keep their previous ones.
            If Err.Number = "53" Then
                Media.SystemSounds.Exclamation.Play()
                ' The dialog reports the settings file as missing, as on a first start, and asks
                ' whether to show details. The default button is No, so pressing Enter skips them,
                ' and neither answer changes what happens next.
                Dim result As DialogResult = MessageBox.Show(
                IniFile & " が見つかりません。" & vbCrLf & "初めての起動時は" & IniFile & "が作成されていません。" & vbCrLf & vbCrLf & "エラーの詳細を表示しますか？" & vbCrLf & vbCrLf &
                "「はい」をクリックするとエラーの詳細を表示します。" & vbCrLf & vbCrLf &
                "「いいえ」をクリックすると初期値で" & IniFile & "を作成します。" & vbCrLf,
                "エラー", MessageBoxButtons.YesNo, MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button2)

                ' Yes shows a second, critical box with the exception's source, stack trace and
                ' message, titled with the error number.
                If result = DialogResult.Yes Then
                    MsgBox(IniFile & " が見つかりません。" & vbCrLf &
                                "初めての起動時は" & IniFile & "が作成されていません。" & vbCrLf & vbCrLf &
                                "OKをクリックすると初期値で" & IniFile & "を作成します。" & vbCrLf & vbCrLf &
                                "エラーの詳細は以下の通りです。" & vbCrLf &
                                "処理： RdIniFile" & vbCrLf &
                                "発生： " & ex.Source & vbCrLf &
                                "トレース： " & ex.StackTrace & vbCrLf &
                                "説明： " & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "例外 No." & Err.Number.ToString)


                ElseIf result = DialogResult.No Then
                End If
            Else
                Media.SystemSounds.Exclamation.Play()
                ' Same choice for a damaged file: Yes shows details, while No or Enter skips them.
                Dim result As DialogResult = MessageBox.Show(
                IniFile & " が壊れています。" & vbCrLf & vbCrLf &
                "エラーの詳細を表示しますか？" & vbCrLf & vbCrLf &
                "「はい」をクリックするとエラーの詳細を表示します。" & vbCrLf & vbCrLf &
                "「いいえ」をクリックすると初期値で" & IniFile & "を作成します。" & vbCrLf,
                "エラー", MessageBoxButtons.YesNo, MessageBoxIcon.Error,
                MessageBoxDefaultButton.Button2)

                If result = DialogResult.Yes Then
                    ' Detail box for the damaged case, built the same way as the missing-file one.
                    MsgBox(IniFile & " が壊れています。" & vbCrLf &
                                "OKをクリックすると初期値で作成します。" & vbCrLf & vbCrLf &
                                "エラーの詳細は以下の通りです。" & vbCrLf &
                                "処理： RdIniFile" & vbCrLf &
                                "発生： " & ex.Source & vbCrLf &
                                "トレース： " & ex.StackTrace & vbCrLf &
                                "説明： " & ex.Message,
                                MsgBoxStyle.Critical + MsgBoxStyle.OkOnly,
                                "例外 No." & Err.Number.ToString)


                ElseIf result = DialogResult.No Then
                End If

                ' setIni is called only in this branch, for a damaged file, and before WtIniFile
                ' writes the file; the missing-file branch goes straight to writing.
                setIni()
            End If

            ' This runs after both branches, so the Yes/No answer only decides whether details are
            ' shown. Either way the settings file is written with the values the fields hold at
            ' this point, once the reader has let go of it.
            If sr IsNot Nothing Then sr.Close()
            WtIniFile()

        Finally
            ' Runs on every path. The Nothing check covers a file that could not be opened, and a
            ' further Close on an already closed reader has no effect.
            If sr IsNot Nothing Then
                sr.Close()
            End If
        End Try

    End Sub

End Class
