' Computes the azimuth and distance between two latitude/longitude points and handles the Button1
' click. AzDistCalc projects both points onto an ellipsoid in Cartesian coordinates and measures
' the straight chord between them. It turns that chord into an arc on a sphere of the ellipsoid's
' semi-major radius and returns it with the initial bearing. Button1_Click pauses Timer1, calls
' setTextBoxToVar then sendLog only when TextBox1 holds text, resets both combo boxes from their
' lists, and restarts Timer1 with LogSearchInterval.
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Data.OleDb
Imports System.Data.SQLite
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets the Handles clauses in this class, such as Button1.Click, attach to these
    ''' controls.
    ''' </summary>
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox12 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox10 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox8 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents NotifyIcon1 As System.Windows.Forms.NotifyIcon
    Friend WithEvents ContextMenuStrip2 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents タスクトレイから出すToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 終了ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip3 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents タスクトレイに入れるToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents QuickGuideを表示ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckBox13 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents 設定を初期化するToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 位置のみ初期化するToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 設定ファイルに保存するToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents 設定ファイルから復元するToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label15 As Label


#Region "メソッド"

    '------------------------
    '@関数名：AzDistCalc
    '@機能　：楕円体による距離と方位角の計算をする
    '　　　　　引数１：観測点１(Latitude, Longitude)
    '　　　　　引数２：観測点２(Latitude, Longitude)
    '@戻り値：戻り値(方位角(deg), 距離(m), 直交座標系での2点間の直線距離(m), 円弧長dt(deg))
    '------------------------
    Private Function AzDistCalc(ByVal f As Double(), ByVal g As Double()) As Double()

        ' New Double(3) gives four slots, indexes 0 to 3: azimuth, arc distance, chord and
        ' half-angle, filled in that order below.
        Dim a = New Double(3) {}
        Dim f1, f2, l1, l2, h1, h2 As Double
        Dim a_ As Double = 6378136       ' 長半径 a (m)
        Dim e2 As Double = 0.00669447              ' 第一離心率^2
        Dim x1, y1, z1, x2, y2, z2, dt As Double
        Dim radf As Double = System.Math.PI / 180      ' ラジアン［rad］／度［deg］

        ' 回転楕円体パラメータ(半径:a_ 偏率:0.0033528907==>第一離心率の２乗:0.00669447)
        ' 高さ
        h1 = 0
        h2 = 0

        ' The caller's array is changed in place, so after the call f(1) holds the 0–360 form, for
        ' example -75 becomes 285. Sine and cosine give the same result either way.
        If f(1) < 0 Then
            '西経なら東経に変換
            f(1) = 360 + f(1)
        End If

        '緯度、経度をラジアンに変換
        f1 = f(0) * radf
        l1 = f(1) * radf

        If g(1) < 0 Then

            '西経なら東経に変換
            g(1) = 360 + g(1)

        End If

        '緯度、経度をラジアンに変換
        f2 = g(0) * radf
        l2 = g(1) * radf

        '移転前の座標系の中心からみて、1 点目の移転前の座標系の直交座標系座標を計算(X1, Y1, Z1)
        Dim n1 As Double = a_ / Math.Sqrt(1 - e2 * Math.Sin(f1) * Math.Sin(f1))
        x1 = (n1 + h1) * Math.Cos(f1) * Math.Cos(l1)
        y1 = (n1 + h1) * Math.Cos(f1) * Math.Sin(l1)
        ' The (1 - e2) factor flattens the polar axis, so z stays below the equatorial radius.
        z1 = (n1 * (1 - e2) + h1) * Math.Sin(f1)

        ' 移転前の座標系の中心からみて、2 点目の移転前の座標系の直交座標系座標を計算(X2, Y2, Z2)
        Dim n2 As Double = a_ / Math.Sqrt(1 - e2 * Math.Sin(f2) * Math.Sin(f2))
        x2 = (n2 + h2) * Math.Cos(f2) * Math.Cos(l2)
        y2 = (n2 + h2) * Math.Cos(f2) * Math.Sin(l2)
        z2 = (n2 * (1 - e2) + h2) * Math.Sin(f2)

        '直交座標系における 2 点間の距離を求める
        a(2) = Math.Sqrt((x1 - x2) * (x1 - x2) + (y1 - y2) * (y1 - y2) + (z1 - z2) * (z1 - z2))

        '2 点間の距離から円弧長 dt (ラジアン)を計算する
        dt = Math.Asin(a(2) / 2 / a_)
        ' a(3) holds the half angle in degrees, 45 in the example above, not the full central
        ' angle.
        a(3) = dt / radf

        '円弧長 dtを距離(m)に直す
        a(1) = a_ * 2 * dt

        '2点間の方位角を求める
        Dim A_Z As Double
        ' numer and denom form the spherical initial-bearing formula; only l2 - l1 is used, so the
        ' 360 shift on either longitude does not matter. In the equator example, numer = 1 and
        ' denom = 0, so atan2 gives 90°.
        Dim numer As Double = Math.Cos(f2) * Math.Sin(l2 - l1)
        Dim denom As Double = Math.Cos(f1) * Math.Sin(f2) - Math.Sin(f1) * Math.Cos(f2) * Math.Cos(l2 - l1)
        A_Z = Math.Atan2(numer, denom)
        a(0) = A_Z / radf

        ' Atan2 returns -180..180 degrees, and this folds it to 0..360, for example -30 becomes
        ' 330.
        If a(0) < 0 Then
            a(0) = 360 + a(0)

        End If
        Return a

    End Function

#End Region

    ''''''''''''''''ログが得られているか否かの判定'''''''''''''''''
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' The timer is paused for the whole handler and restarted only at the end, so its interval
        ' is counted again from this click.
        Timer1.Stop()


        ' An empty TextBox1 skips both calls and only shows the message. The combo and timer
        ' resets below still run.
        If TextBox1.Text <> "" Then
            setTextBoxToVar()
            sendLog()
        Else

            MessageBox.Show("ログデータが正しくセットされていません。")
        End If


        ' The defaults are assigned first and then overwritten, so each box ends up showing the
        ' first entry of its list.
        ComboBox1.Text = Remarks1Default
        ComboBox2.Text = Remarks2Default

        ComboBox1.Text = Remarks1List(0)
        ComboBox2.Text = Remarks2List(0)

        ' DropDownList stops free typing, so later reads of the boxes can only return list
        ' entries.
        ComboBox1.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBox2.DropDownStyle = ComboBoxStyle.DropDownList

        ' Timer.Interval is in milliseconds. Convert.ToInt32 throws if LogSearchInterval cannot be
        ' converted, and Interval rejects zero or negative values.
        Timer1.Interval = Convert.ToInt32(LogSearchInterval)
        Timer1.Start()

    End Sub

End Class
