' Holds the main form's built-in defaults and working settings as fields: window positions and
' sizes, marker letters for each log service, per-call credential lists, timer intervals, file
' names and the UDP port. Most settings come in pairs: an Init value fixed at declaration, and a
' working value that starts as a copy of it, so the default is still there after the working value
' changes. Numbers are kept as strings and converted with Convert.ToInt32 where arithmetic is
' needed, and the Integer results are turned back into text by implicit conversion. Field
' initializers run in declaration order before the constructor calls InitializeComponent, and
' Dispose releases the designer container before the base form.
Imports System.Drawing.Drawing2D
Imports IWshRuntimeLibrary
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Data.SQLite
Imports Microsoft.VisualBasic.FileIO
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 必要なデザイナ変数です。
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Private LatestVer As String = "Ver.2024.09.26b"

    ''' <summary>
    ''' Public and off by default, so code outside the class can switch it on at run time.
    ''' </summary>
    Public debugSwWeblog As Boolean = False

    ''' <summary>
    ''' Both forms are created as field initializers, so they exist before InitializeComponent runs
    ''' in the constructor.
    ''' </summary>
    Dim f2 As New Form2
    Dim SetupForm As New Form3

    ''' <summary>
    ''' Main window defaults; the Init positions of several other windows below are computed from
    ''' these four strings, so they must stay parseable as integers.
    ''' </summary>
    Public InitLeft As String = "0"
    Public InitTop As String = "0"
    Public InitWidth As String = "517"
    Public InitHeight As String = "275"

    ''' <summary>
    ''' Worked example: Convert.ToInt32("0") + 50 gives 50, which is stored back as the string "50";
    ''' the setup window thus opens offset 50 pixels right and down from the main window's default
    ''' origin.
    ''' </summary>
    Public InitSetupLeft As String = Convert.ToInt32(InitLeft) + 50
    Public InitSetupTop As String = Convert.ToInt32(InitTop) + 50
    Public InitSetupWidth As String = "608"
    Public InitSetupHeight As String = "457"

    ''' <summary>
    ''' Working setup-window geometry starts equal to the defaults; it depends on the Init fields
    ''' above having been assigned first, which declaration order guarantees.
    ''' </summary>
    Public SetupLeft As String = InitSetupLeft
    Public SetupTop As String = InitSetupTop
    Public SetupWidth As String = InitSetupWidth
    Public SetupHeight As String = InitSetupHeight

    Public InitClockAdjLeft As String = Convert.ToInt32(InitLeft)
    ''' <summary>
    ''' Places the clock window directly below the main window: top 0 + height 275 gives "275".
    ''' </summary>
    Public InitClockAdjTop As String = Convert.ToInt32(InitTop) + Convert.ToInt32(InitHeight)
    Public InitClockAdjWidth As String = "900"
    Public InitClockAdjHeight As String = "380"

    Public ClockAdjLeft As String = InitClockAdjLeft
    Public ClockAdjTop As String = InitClockAdjTop
    Public ClockAdjWidth As String = InitClockAdjWidth
    Public ClockAdjHeight As String = InitClockAdjHeight

    ''' <summary>
    ''' This position does not follow the main window's origin.
    ''' </summary>
    Public InitJTposLeft As String = "50"
    Public InitJTposTop As String = "50"
    Public InitJTposWidth As String = "320"
    Public InitJTposHeight As String = "250"

    ''' <summary>
    ''' Working values start as copies of the fixed defaults above.
    ''' </summary>
    Public JTposLeft As String = InitJTposLeft
    Public JTposTop As String = InitJTposTop
    Public JTposWidth As String = InitJTposWidth
    Public JTposHeight As String = InitJTposHeight

    ''' <summary>
    ''' Default screen size as text, 1920 by 1080.
    ''' </summary>
    Public DispWidth As String = "1920"
    Public DispHeight As String = "1080"

    Public InitSetMyCallMyGlLeft As String = "28"
    Public InitSetMyCallMyGlTop As String = "130"
    Public InitSetMyCallMyGlWidth As String = "837"
    Public InitSetMyCallMyGlHeight As String = "231"

    Public SetMyCallMyGlLeft As String = InitSetMyCallMyGlLeft
    Public SetMyCallMyGlTop As String = InitSetMyCallMyGlTop
    Public SetMyCallMyGlWidth As String = InitSetMyCallMyGlWidth
    Public SetMyCallMyGlHeight As String = InitSetMyCallMyGlHeight

    ''' <summary>
    ''' Puts the response display just right of the main window: left 0 + width 517 gives "517",
    ''' with the same top "0".
    ''' </summary>
    Public InitResponseDisplayLeft As String = Convert.ToInt32(InitLeft) + Convert.ToInt32(InitWidth)
    Public InitResponseDisplayTop As String = Convert.ToInt32(InitTop)
    Public InitResponseDisplayWidth As String = "800"
    Public InitResponseDisplayHeight As String = "600"

    Public responseDisplayLeft As String = InitResponseDisplayLeft
    Public responseDisplayTop As String = InitResponseDisplayTop
    Public responseDisplayWidth As String = InitResponseDisplayWidth
    Public responseDisplayHeight As String = InitResponseDisplayHeight

    ''' <summary>
    ''' Same +50 offset as the setup window, so both default to "50","50".
    ''' </summary>
    Public InitNetConnectionTimeLeft As String = Convert.ToInt32(InitLeft) + 50
    Public InitNetConnectionTimeTop As String = Convert.ToInt32(InitTop) + 50
    Public InitNetConnectionTimeWidth As String = "400"
    Public InitNetConnectionTimeHeight As String = "120"

    Public NetConnectionTimeLeft As String = InitNetConnectionTimeLeft
    Public NetConnectionTimeTop As String = InitNetConnectionTimeTop
    Public NetConnectionTimeWidth As String = InitNetConnectionTimeWidth
    Public NetConnectionTimeHeight As String = InitNetConnectionTimeHeight

    Public InitDefaultQslLettersLeft As String = "460"
    Public InitDefaultQslLettersTop As String = "120"
    Public InitDefaultQslLettersWidth As String = "140"
    Public InitDefaultQslLettersHeight As String = "230"

    Public DefaultQslLettersLeft As String = InitDefaultQslLettersLeft
    Public DefaultQslLettersTop As String = InitDefaultQslLettersTop
    Public DefaultQslLettersWidth As String = InitDefaultQslLettersWidth
    Public DefaultQslLettersHeight As String = InitDefaultQslLettersHeight

    ''' <summary>
    ''' Internet access is off in the default settings.
    ''' </summary>
    Private InitAllowInternetAccess As Boolean = False
    Private InitWeblogResponseDisplayTime As String = "Display 2 Sec."

    ''' <summary>
    ''' Each entry is three characters, a letter followed by two spaces; InitdefaultQslLetters below
    ''' equals the first entry.
    ''' </summary>
    Private InitdefaultQslLettersList() As String =
        {
            "J  ", "N  "
        }
    Private InitdefaultQslLetters As String = "J  "
    ''' <summary>
    ''' Default folder path, used as text only here.
    ''' </summary>
    Private InitTqslFolderPath As String = "C:\Program Files (x86)\TrustedQSL"
    Private InitSet2ndLetterNif8j8N As Boolean = False
    Private InitNoRecordIfThisSets As String = "*"
    Private InitWeblogMembershipLetter As String = "#"
    Private InitWeblogUploadLetter As String = "#"
    Private InitWeblogUploadNomemberLetter As String = "$"

    ''' <summary>
    ''' Each log service gets its own set of single-character markers; upper and lower case are
    ''' different values, for example "E" and "e".
    ''' </summary>
    Private InitEqslVerifyLetter As String = "E"
    Private InitEqslVerifyAgLetter As String = "A"
    Private InitEqslUploadLetter As String = "E"
    Private InitEqslUploadNomemberLetter As String = "e"
    Private InitEqslLastUploqded As String = "2 Years"
    Private InitLotwVerifyLetter As String = "L"
    Private InitLotwUploadLetter As String = "L"
    Private InitLotwUploadNomemberLetter As String = "l"
    Private InitLotwLastUploqded As String = "2 Years"
    Private InitClublogLogSearchLetter As String = "C"
    Private InitClublogUploadLetter As String = "C"
    Private InitClublogUploadNomemberletter As String = "c"
    Private InitClublogLastUploqded As String = "2 Years"
    Private InitHRDlogLogSearchLetter As String = "H"
    Private InitHRDlogUploadLetter As String = "H"
    Private InitHRDlogUploadNomemberletter As String = "h"
    Private InitHRDlogLastUploqded As String = "1 Year"

    Private InitMyCall As String = "My Call"
    Private InitMyGL As String = "My GL"
    ''' <summary>
    ''' Single-empty-entry defaults for the per-call lists; the working arrays declared with bound
    ''' 16 further down hold 17 entries (indices 0 to 16).
    ''' </summary>
    Private InitMyCallList() As String =
        {
            ""
        }
    Private InitMyGlList() As String =
        {
            ""
        }
    Private IniteqslPswd As String = "eQSL Pswd"
    Private IniteqslPswdList() As String =
        {
            ""
        }
    Private IniteqslPswdListAsterisk() As String =
        {
            ""
        }
    ''' <summary>
    ''' Sixteen empty strings as the default for the encrypted eQSL list; the Clublog and HRDlog
    ''' encrypted defaults below have the same shape.
    ''' </summary>
    Private InitEncryptEqslPswdList() As String =
        {
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""
        }
    Private InitClublogEmail As String = "Clublog@email.adrs"
    Private InitClublogPswd As String = "Clublog Pswd"

    Private InitClublogEmailList() As String =
        {
            ""
        }
    Private InitClublogPswdList() As String =
        {
            ""
        }
    Private InitClublogPswdListAsterisk() As String =
        {
            ""
        }
    Private InitEncryptClublogPswdList() As String =
        {
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""
        }
    Private InitHRDlogCode As String = "HRDlog Code"

    Private InitHRDlogCodeList() As String =
        {
            ""
        }
    Private InitHRDlogCodeListAsterisk() As String =
        {
            ""
        }
    Private InitEncryptHRDlogCodeList() As String =
        {
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""
        }
    Private InitLotwLocation As String = "Location"

    Private InitLotwLocationList() As String =
        {
            ""
        }
    ''' <summary>
    ''' Defaults sized 8, 10, 8, 10 and 20 entries; the matching working arrays are declared with
    ''' those numbers as upper bounds, giving one extra slot each.
    ''' </summary>
    Private InitRemarks1List() As String =
        {
            "", "", "", "", "", "", "", ""
        }
    Private InitRemarks1ExtList() As String =
        {
            "", "", "", "", "", "", "", "", "", ""
        }
    Private InitRemarks2List() As String =
        {
            "", "", "", "", "", "", "", ""
        }
    Private InitRemarks2ExtList() As String =
        {
            "", "", "", "", "", "", "", "", "", ""
        }
    Private InitRigAndAntList() As String =
        {
            "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", "", ""
        }
    Private InitRigNoList() As String =
        {
            "", "", "", "", "", ""
        }
    Private InitAntNoList() As String =
        {
            "", "", "", "", "", ""
        }
    ''' <summary>
    ''' Interval settings are kept as numeric strings and must be converted before any arithmetic is
    ''' done on them.
    ''' </summary>
    Private TimerGetFileMessage As String = "2000"
    Private TimerNouseInternetMessage As String = "1000"
    Private LogSearchTime As String = "1000"
    Private KeyStrokeTime As String = "100"
    Private QthSearchTime As String = "500"
    Private QthSearchMaxTime As String = "10000"
    Private StartupCount As String = "1"
    ''' <summary>
    ''' Public, unlike the other file names here, so code outside the class can read or change it.
    ''' </summary>
    Public DATABASE_NAME As String = "JT65-Log.sqlite"
    Private IniFOlderName As String = "MIDEVO\JT_Linker"
    Private IniFileName As String = "JT_Linker"
    Private IniFileExt As String = ".ini"
    ''' <summary>
    ''' Concatenation gives "JT_Linker.ini"; the old configuration name below gives "JT_Linker.cfg"
    ''' the same way.
    ''' </summary>
    Private IniFile As String = IniFileName & IniFileExt
    Private OldCfgFileName As String = "JT_Linker"
    Private OldCfgFileExt As String = ".cfg"
    Private OldCfgFile As String = OldCfgFileName & OldCfgFileExt
    Private AdiFOlderName As String = "MIDEVO\JT_Linker"
    Private AdiFileName As String = "Upload"
    Private AdiFileExt As String = ".adi"
    ''' <summary>
    ''' Gives "Upload.adi"; its folder name is the same string as the ini folder's.
    ''' </summary>
    Private AdiFile As String = AdiFileName & AdiFileExt
    Private UploadAdifData As String = ""
    ''' <summary>
    ''' ADIF version number, kept as text.
    ''' </summary>
    Private adif_ver As String = "3.1.2"
    Public displayTimer As String = ""
    Public eqslRegistered As Boolean = False
    Public resText As String = ""
    Public searchText As String = ""
    Public DownloadMembershipFiles As Integer = 0
    Public DMFconfirmationMessage As Boolean = False

    ''' <summary>
    ''' VB upper bounds, so these arrays hold 257 and 33 strings.
    ''' </summary>
    Private str(256) As String
    Private Sbuf(32) As String

    Private UdpRcvFlg As Boolean = False

    Private UdpMsg As String = ""

    ''' <summary>
    ''' Working port, starting equal to InitUdpPort, so the default is kept when the port is
    ''' changed.
    ''' </summary>
    Public UdpPort As String = "2333"
    Public InitUdpPort As String = "2333"

    ''' <summary>
    ''' The bound 16 gives indices 0 to 16 in every per-call list; the plain and Asterisk lists for
    ''' each service share that shape, so the same index can be used across them.
    ''' </summary>
    Public MyCallList(16) As String
    Public MyGlList(16) As String
    Public eqslPswdList(16) As String
    Public eqslPswdListAsterisk(16) As String
    Private encryptEqslPswdList(16) As String
    Public clublogEmailList(16) As String
    Public clublogPswdList(16) As String
    Public clublogPswdListAsterisk(16) As String
    Private encryptClublogPswdList(16) As String
    Public hrdlogCodeList(16) As String
    Public hrdlogCodeListAsterisk(16) As String
    Private encryptHRDlogCodeList(16) As String
    Public lotwLocationList(16) As String

    Public defaultQslLettersList(16) As String
    ''' <summary>
    ''' Starts at 0, matching the first entry of the default letter list.
    ''' </summary>
    Private defaultQslLettersListIndex As Integer = 0
    Public Remarks1List(8) As String
    Public Remarks1ExtList(10) As String
    Public Remarks2List(8) As String
    Public Remarks2ExtList(10) As String
    Public RigAndAntList(20) As String
    Public RigNoList(6) As String
    Public AntNoList(6) As String

    Private sumSize As Integer = 32
    ''' <summary>
    ''' The DT samples of the clock adjust, newest first: room for the largest Max Samples value
    ''' that the clock window's ComboBox6 offers (256), whatever sumSize is set to.
    ''' </summary>
    Private dtdata(256) As Single
    Private dtsum As Single = 0
    Private divs As Single = 0
    ''' <summary>
    ''' Public counter, starting at zero like the two sums above.
    ''' </summary>
    Public Ncounter As Integer = 0


    ''' <summary>
    ''' Starts as Nothing; no socket exists until one is assigned, so any use must check it first.
    ''' </summary>
    Public udpClient As UdpClient = Nothing

    ''' <summary>
    ''' The field initializers above have already run when InitializeComponent builds the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' 使用されているすべてのリソースをクリーンアップします。
    ''' </summary>
    ''' <param name="disposing">マネージ リソースを破棄する場合は true を指定し、その他の場合は false を指定します。</param>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        ' The Finally block makes sure MyBase.Dispose still runs even if releasing the designer
        ' components throws.
        Try
            ' When disposing is False, the designer container is left alone and only the base
            ' form's cleanup runs.
            If disposing AndAlso (components IsNot Nothing) Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
