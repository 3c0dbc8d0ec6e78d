Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Text

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '   HAMLOG インターフェース (THW_NAME, THW_DUP, THW_Get_CALL は Form1.WSJT.vb, THW_QSL, THW_QTH, THW_Get_REMARKS2 は Form1.Readers.vb)
    Public Const THW_REMARKS1 As Integer = 13
    ''' <summary>
    ''' THW_REMARKS1, THW_REMARKS2 and THW_ALL are 13 to 15, and each matching THW_Get_ value is
    ''' exactly 100 higher.
    ''' </summary>
    Public Const THW_REMARKS2 As Integer = 14
    Public Const THW_ALL As Integer = 15
    Public Const THW_SAVE As Integer = 18
    Public Const THW_Get_MODE As Integer = 107
    Public Const THW_Get_DX As Integer = 108
    Public Const THW_Get_QTH As Integer = 112
    Public Const THW_Get_REMARKS1 As Integer = 113
    Public Const THW_Get_ALL As Integer = 115
    ''' <summary>
    ''' Each flag from here down is one distinct bit, and all of them sit above the command numbers
    ''' declared above.
    ''' </summary>
    Public Const THW_ENTER As Integer = &H10000
    Public Const THW_FOCUS As Integer = &H20000
    Public Const THW_SAVEBOX_ON As Integer = &H40000
    Public Const THW_SAVEBOX_OFF As Integer = &H80000
    Public Const THW_DX_ENTITY As Integer = &H1000000

    ''' <summary>
    ''' The A aliases are the ANSI entry points, so both strings are marshalled as LPStr to match.
    ''' </summary>
    Private Declare Function FindWindow32 Lib "user32" Alias "FindWindowA" (<MarshalAs(UnmanagedType.LPStr)> ByVal lpClassName As String, <MarshalAs(UnmanagedType.LPStr)> ByVal lpWindowName As String) As Integer
    ''' <summary>
    ''' lParam is ByRef, so the address of the COPYDATASTRUCT is passed, which is how WM_COPYDATA
    ''' expects its data.
    ''' </summary>
    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As IntPtr, ByRef lParam As COPYDATASTRUCT) As Integer
    Private Declare Function SetForegroundWindow Lib "user32" (ByVal hWnd As Integer) As Integer

    '   起動・画面
    Private InitFlag As Boolean
    Private AtodeFlag As Boolean
    Private StartupCounter As Integer
    Public f3VisibleFlag As Boolean
    Private FulLPath_QuickGuide As String
    Public AutoTasktrayIn As String
    Public KeyStrokeInterval As String
    Public QthSearchInterval As String
    Public QthSearchMax As String
    Public checkEntitySearch As Boolean
    Public checkUseHamlogDC12 As Boolean
    Public gDataBaseFilePath As String
    Public filePathMSHV2AllTxt As String
    Public Decoder10 As String
    Public multiThreadwsjtx As Integer
    Public mshvClockAdj1stFlg As Boolean

    '   Remarks
    Public Remarks1Default As String
    Public Remarks2Default As String
    Private ExtRemarks1 As String
    Private ExtRemarks2 As String
    Public checkRemarks1 As Boolean
    Public checkRemarks2 As Boolean
    Public preFix As String
    Public figures As Integer
    Public useAzDistance As Boolean
    Public checkAzDQTH As Boolean
    Public checkAzDRemarks1 As Boolean
    Public checkAzDRemarks2 As Boolean
    Public AzDist As String = ""
    Public useDecoderRecord As Boolean
    Public checkDRRemarks1 As Boolean
    Public checkDRRemarks2 As Boolean

    '   Clock Adjust
    Public ClockAdjEnable As String
    Public ClockAdjThMin As String
    Public ClockAdjThMax As String
    Public ClockAdjUseMin As String
    Public ClockAdjUseMax As String
    Public ClockAdjSampleMin As String
    Public ClockAdjSampleMax As String
    Public ClockAdjDToffset As String

    '   Weblog
    Public allowInternetAccess As Boolean
    Public WeblogResponseDisplayTime As String
    Public defaultQslLetters As String
    Public tqslFolderPath As String
    Public set2ndLetterNif8J8N As Boolean
    Public noRecordIfThisSets As String
    Public WeblogMembershipLetter As String
    Public WeblogUploadLetter As String
    Public WeblogUploadNomemberLetter As String
    Public eqslPswd As String
    Private eqsl_user As String
    Private eqsl_pswd As String
    Private eqslActiveUser As Boolean
    Private eqslFindCallsign As Boolean
    Public eqslCheckVerifyMembership As Boolean
    Public eqslVerifyLetter As String
    Public eqslCheckVerifyAgMembership As Boolean
    Public eqslVerifyAgLetter As String
    Public eqslLastUploaded As String
    Public eqslCheckUploadAsRequested As Boolean
    Public eqslUploadLetter As String
    Public eqslUploadNomemberLetter As String
    Public lotwLocation As String
    Public lotwCheckVerifyMembership As Boolean
    Public lotwVerifyLetter As String
    Public lotwCheckSameAsEqslLastUploaded As Boolean
    Public lotwCheckUploadAsRequested As Boolean
    Public lotwUploadLetter As String
    Public lotwUploadNomemberLetter As String
    Public clublogEmail As String
    Public clublogPswd As String
    Private clublogActiveUser As Boolean
    Private clublogFindCallsign As Boolean
    Public clublogCheckLogSearch As Boolean
    Public clublogLogSearchLetter As String
    Public clublogLastUploaded As String
    Public clublogCheckSameAsEqslLastUploaded As Boolean
    Public clublogCheckUploadAsRequested As Boolean
    Public clublogUploadLetter As String
    Public clublogUploadNomemberLetter As String
    Public hrdlogCode As String
    Private hrdlogFindCallsign As Boolean
    Public hrdlogCheckLogSearch As Boolean
    Public hrdlogLogSearchLetter As String
    Public hrdlogCheckUploadAsRequested As Boolean
    Public hrdlogUploadLetter As String
    Public hrdlogUploadNomemberLetter As String

    '   デコーダごとの New/Old 値
    Dim NewQSO_DATE_OFF3 As String
    Dim NewTIME_OFF3 As String
    Dim NewQSO_DATE_OFF5 As String
    Dim NewTIME_OFF5 As String
    Dim NewQSO_DATE_OFF6 As String
    Dim NewTIME_OFF6 As String
    Dim NewQSO_DATE_OFF7 As String
    Dim NewTIME_OFF7 As String
    Dim NewQSO_DATE_OFF8 As String
    Dim NewTIME_OFF8 As String
    Dim NewQSO_DATE_OFF9 As String
    Dim NewTIME_OFF9 As String
    Dim NewHRDLOG_QSL_SENT As String
    ''' <summary>
    ''' HQXprocess and JS8Callprocess compare an Old and a New triple of call, date and start time
    ''' for their own decoders to tell a new contact from one already logged.
    ''' </summary>
    Dim OldCALL10 As String
    Dim OldQSO_DATE10 As String
    Dim OldTIME_ON10 As String
    Dim NewCALL10 As String
    Dim NewQSO_DATE10 As String
    Dim NewTIME_ON10 As String
    Dim NewQSO_DATE_OFF10 As String
    Dim NewTIME_OFF10 As String

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' startAsInitial finishes before Timer2 starts, so no tick runs ahead of it.
        startAsInitial()
        Timer2.Start()
    End Sub

    Private Sub Form1_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' FormClosing never sets e.Cancel, so both steps run on every close, whatever the reason,
        ' and WtIniFile always runs before UdpClose.
        WtIniFile()
        UdpClose()
    End Sub

    'Setup
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        StartSetup()
    End Sub

    'Test
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        setINbox()
    End Sub

    'Clear
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        clearINbox()
    End Sub

    'Send
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        setCheckBox()
    End Sub

    ' Save と Save(Msg) はどちらか一方
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        ' Unchecking the other box raises its CheckedChanged as well, but that handler acts only
        ' on a checked box, so the two handlers do not loop.
        If CheckBox2.Checked Then CheckBox3.Checked = False
    End Sub

    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked Then CheckBox2.Checked = False
    End Sub

    ''' <summary>
    ''' Empties the entry boxes and the remark labels. The QSL letters in TextBox10 stay.
    ''' </summary>
    Private Sub clearINbox()
        For Each t As TextBox In New TextBox() {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6, TextBox7, TextBox8, TextBox11, TextBox12}
            t.Text = ""
        Next
        Label9.Text = ""
        Label11.Text = ""
        Label12.Text = ""
        Label14.Text = ""
        QTH = ""
    End Sub

    Private Sub clearAdif1()
        ' All 27 positional fields become "" rather than Nothing. adif_address is not a setAdif
        ' parameter, so it is cleared on its own.
        Adif1.setAdif("", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "")
        Adif1.adif_address = ""
    End Sub

    ''' <summary>
    ''' Sets AzDist to the azimuth and distance from MyGL to the grid in TextBox8, followed by a space.
    ''' It is "" when either locator is not a 4- or 6-character grid.
    ''' </summary>
    Public Sub calcGL()
        AzDist = ""
        ' An empty grid box returns at once and leaves AzDist as "".
        If MyGL Is Nothing Or TextBox8.Text = "" Then Return
        Dim myCode() As Char = GLcheck(MyGL.ToCharArray)
        Dim hisCode() As Char = GLcheck(TextBox8.Text.ToCharArray)
        ' GLcheck marks a locator it rejects with "0" in its first character, and either mark
        ' stops the calculation.
        If myCode(0) = "0" Or hisCode(0) = "0" Then Return
        Dim a() As Double = AzDistCalc(GLcalc(myCode), GLcalc(hisCode))
        ' a(0) is in degrees and a(1) is divided by 1000 for km. Convert.ToInt32 rounds to the
        ' nearest value, so 45.6 and 1234567 give "46deg 1235km ".
        AzDist = Convert.ToInt32(a(0)).ToString & "deg " & Convert.ToInt32(a(1) / 1000).ToString & "km "
    End Sub

    Private Function cntFormat(ByVal counter As Integer, ByVal figure As Integer) As String
        ' Both forms share Form2's counter formatting, so the padding is the same everywhere.
        Return Form2.cntFormat(counter, figure)
    End Function

    ''' <summary>
    ''' True when the callsign in TextBox1 has a Japanese prefix: JA to JS, 7J to 7N or 8J to 8N.
    ''' </summary>
    Private Function ChkJaStation() As Boolean
        Dim cs As String = TextBox1.Text.ToUpper
        If cs.Length < 2 Then Return False
        Dim c1 As Char = cs(0)
        Dim c2 As Char = cs(1)
        ' The text is upper-cased first. For example, "ja1" is accepted through J plus A, "JT" is
        ' rejected because T is past S, and "7K" and "8M" are accepted.
        If c1 = "J"c Then Return c2 >= "A"c And c2 <= "S"c
        If c1 = "7"c Or c1 = "8"c Then Return c2 >= "J"c And c2 <= "N"c
        Return False
    End Function

    ''' <summary>
    ''' Replaces the %macro% words of the chosen remarks and of the QTH with the decoder's record and
    ''' the Rig Info lists: ExtRemarks1 from ComboBox1, ExtRemarks2 from ComboBox2.
    ''' </summary>
    Private Sub ExtMacro()
        ExtRemarks1 = replaceMacro(ComboBox1.Text)
        ExtRemarks2 = replaceMacro(ComboBox2.Text)
        QTH = replaceMacro(QTH)
    End Sub

    Private Function replaceMacro(ByVal s As String) As String
        If s Is Nothing Then Return ""
        ' Text with no % cannot hold a macro, so it is returned without any replacing.
        If s.IndexOf("%") < 0 Then Return s
        ' String.Replace is case-sensitive, so only the exact lower-case spellings are replaced. A
        ' Nothing replacement value removes the macro word.
        s = s.Replace("%tx_pwr%", NewTXPWR).Replace("%comment%", NewCOMMENT).Replace("%operator%", NewOPERATOR)
        s = s.Replace("%prop_mode%", NewPROPMODE).Replace("%name_qrz_com%", NewNAMEQrzCom)
        s = s.Replace("%qth_qrz_com%", NewQTHQrzCom).Replace("%address_qrz_com%", NewADDRESSQrzCom)
        ' RigAndAntList の並び: 135k 475k 1.9M 3.5M 3.8M 7M 10M 14M 18M 21M 24M 28M 50M 144M 430M 1.2G 2.4G 5.6G 10.1G 10.4G
        Dim bandTop() As Double = {0.2, 1, 2.5, 3.65, 5, 8, 11, 15, 19, 22, 26, 40, 100, 300, 1000, 2000, 3500, 8000, 10250, Double.MaxValue}
        ' Val reads only the leading number, so an empty or non-numeric box gives 0 and selects
        ' the first band.
        Dim mhz As Double = Val(TextBox6.Text)
        Dim n As Integer = 0
        ' n ends at the first band whose top is above mhz, and it is capped at the last index. For
        ' example, 7.074 passes 0.2, 1, 2.5, 3.65 and 5 and stops at 8, so n is 5, the 7M entry;
        ' 14.074 gives n 7, the 14M entry.
        While n < bandTop.Length - 1 AndAlso mhz >= bandTop(n)
            n += 1
        End While
        s = s.Replace("%Rig_Info%", RigAndAntList(n))
        ' %Rig1% to %Rig6% and %Ant1% to %Ant6% map to list indexes 0 to 5, so each list needs at
        ' least six entries.
        For i As Integer = 1 To 6
            s = s.Replace("%Rig" & i & "%", RigNoList(i - 1)).Replace("%Ant" & i & "%", AntNoList(i - 1))
        Next
        Return s
    End Function

    ''' <summary>
    ''' eQSL の ADIF: ヘッダにアカウント (EQSL_USER, EQSL_PSWD) を入れる。
    ''' </summary>
    Private Function eqslMakeAdif() As String
        ' Each tag's length is the value's character count from Len, which is 0 for Nothing. A
        ' six-character call, for example, gives <EQSL_USER:6> followed by the call.
        Return "<adif_ver:" & Len(adif_ver).ToString & ">" & adif_ver &
            "<EQSL_USER:" & Len(MyCall).ToString & ">" & MyCall &
            "<EQSL_PSWD:" & Len(eqslPswd).ToString & ">" & eqslPswd & "<eoh>" & UploadAdifData
    End Function

    ''' <summary>
    ''' Returns the stored ADIF record unchanged: ClubLog takes one record without a header.
    ''' </summary>
    Private Function clublogMakeAdif() As String
        Return UploadAdifData
    End Function

    ''' <summary>
    ''' The password encoding of the settings file: AES with a fixed key, as Base64 text. "" stays "".
    ''' </summary>
    Private Shared Function cryptKey() As SymmetricAlgorithm
        Dim aes As Aes = Aes.Create()
        Using sha As SHA256 = SHA256.Create()
            ' The 32-byte SHA-256 hash is the AES key, and its first 16 bytes are the IV. Encrypt
            ' and Decrypt therefore rebuild the same pair on every call, and equal passwords
            ' always encrypt to equal text.
            Dim k() As Byte = sha.ComputeHash(Encoding.UTF8.GetBytes("JT_Linker settings"))
            aes.Key = k
            aes.IV = k.Take(16).ToArray()
        End Using
        Return aes
    End Function

    Public Shared Function Encrypt(ByVal plainText As String) As String
        ' In VB, Nothing compares equal to "", so Nothing also returns "".
        If plainText = "" Then Return ""
        Using aes As SymmetricAlgorithm = cryptKey()
            Dim b() As Byte = Encoding.UTF8.GetBytes(plainText)
            ' Aes.Create defaults to CBC with PKCS7 padding, so the cipher bytes are always a
            ' multiple of 16 long before the Base64 step.
            Return Convert.ToBase64String(aes.CreateEncryptor().TransformFinalBlock(b, 0, b.Length))
        End Using
    End Function

    Public Shared Function Decrypt(ByVal cipherText As String) As String
        If cipherText = "" Then Return ""
        Using aes As SymmetricAlgorithm = cryptKey()
            ' Text that is not valid Base64, or that was not made by Encrypt, throws here. Nothing
            ' in this method catches it, so the exception reaches the caller.
            Dim b() As Byte = Convert.FromBase64String(cipherText)
            Return Encoding.UTF8.GetString(aes.CreateDecryptor().TransformFinalBlock(b, 0, b.Length))
        End Using
    End Function

End Class
