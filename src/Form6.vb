''' <summary>
''' Shows a local HTML response page in an embedded browser for a timed period, then closes itself.
''' Load places and sizes the window from geometry strings kept on the owning Form1, and FormClosing
''' writes the final geometry back in the same form, as offsets from the owner's top-left corner.
''' Shown downloads six membership GIFs into a Graphics folder beside the response folder, opens the
''' page, and starts a timer. When the timer ticks, the GIFs are deleted and the window closes,
''' which triggers the geometry save.
''' </summary>
Public Class Form6

    Dim f1 As Form1
    Dim initialBrowserHeightRegistered As Integer = 500

    Private Sub Form6_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The owner must be a Form1, because the geometry, paths and timer length are all read
        ' from it here and in the later events.
        f1 = Owner

        ' Stored left and top are offsets from the owner, so the window follows the owner; an
        ' owner at Left 200 with a stored "50" puts this form at 250.
        Me.Left = f1.Left + Convert.ToInt32(f1.responseDisplayLeft)
        Me.Top = f1.Top + Convert.ToInt32(f1.responseDisplayTop)
        Me.Width = Convert.ToInt32(f1.responseDisplayWidth)
        Me.Height = Convert.ToInt32(f1.responseDisplayHeight)

        ' This replaces the height just set from responseDisplayHeight, so the opening height
        ' comes from BrowserHeight.
        Me.Height = Convert.ToInt32(f1.BrowserHeight)

    End Sub

    Private Sub Form6_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        ' These are the inverse of the Load arithmetic, so reopening the form puts it back at the
        ' same place relative to Form1.
        f1.responseDisplayLeft = Convert.ToString(Me.Left - f1.Left)
        f1.responseDisplayTop = Convert.ToString(Me.Top - f1.Top)
        f1.responseDisplayWidth = Convert.ToString(Me.Width)
        f1.responseDisplayHeight = Convert.ToString(Me.Height)

    End Sub

    Private Sub Form6_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Dim pathFiles As String = f1.fOlderPathInidata + "\responseRoot"
        ' The Graphics folder sits beside responseRoot, for example "C:\data\responseRoot" gives
        ' "C:\data\Graphics".
        Dim ParentPath As String = IO.Directory.GetParent(pathFiles).ToString
        Dim targetDir As String = ParentPath + "\Graphics"

        ' DownloadFile does not create missing folders, so the folder must exist before the
        ' downloads.
        If Not IO.Directory.Exists(targetDir) Then
            IO.Directory.CreateDirectory(targetDir)
        End If

        Dim filename1 As String = ParentPath + "\Graphics\AuthGuaranteed.gif"
        Dim filename2 As String = ParentPath + "\Graphics\RegularMember.gif"
        Dim filename3 As String = ParentPath + "\Graphics\BronzeMember.gif"
        Dim filename4 As String = ParentPath + "\Graphics\SilverMember.gif"
        Dim filename5 As String = ParentPath + "\Graphics\SilverPlusMember.gif"
        Dim filename6 As String = ParentPath + "\Graphics\PlatinumMember.gif"

        Dim fileSpec As String = "file://" + pathFiles + "\responseMessage.html"
        Dim url1 As String = "https://www.eqsl.cc/Graphics/AuthGuaranteed.gif"
        Dim url2 As String = "https://www.eqsl.cc/Graphics/RegularMember.gif"
        Dim url3 As String = "https://www.eqsl.cc/Graphics/BronzeMember.gif"
        Dim url4 As String = "https://www.eqsl.cc/Graphics/SilverMember.gif"
        Dim url5 As String = "https://www.eqsl.cc/Graphics/SilverPlusMember.gif"
        Dim url6 As String = "https://www.eqsl.cc/Graphics/PlatinumMember.gif"

        ' The downloads run synchronously before Navigate, so the images exist when the page
        ' loads. A failed download leaves the images after it out; the page and timer still start.
        Dim myWebClient As New System.Net.WebClient
        Try
            myWebClient.DownloadFile(url1, filename1)
            myWebClient.DownloadFile(url2, filename2)
            myWebClient.DownloadFile(url3, filename3)
            myWebClient.DownloadFile(url4, filename4)
            myWebClient.DownloadFile(url5, filename5)
            myWebClient.DownloadFile(url6, filename6)
        Catch ex As System.Net.WebException
        Finally
            myWebClient.Dispose()
        End Try

        WebBrowser1.Navigate(fileSpec)

        ' The value is taken as milliseconds and sets how long the page stays open.
        Timer1.Interval = Convert.ToInt32(f1.displayTimer)
        Timer1.Start()


    End Sub

    ' Delete Files ##########
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick

        ' These paths must match the ones built in Form6_Shown, or the downloaded files would be
        ' left behind.
        Dim pathFiles As String = f1.fOlderPathInidata + "\responseRoot"
        Dim ParentPath As String = IO.Directory.GetParent(pathFiles).ToString
        Dim filename1 As String = ParentPath + "\Graphics\AuthGuaranteed.gif"
        Dim filename2 As String = ParentPath + "\Graphics\RegularMember.gif"
        Dim filename3 As String = ParentPath + "\Graphics\BronzeMember.gif"
        Dim filename4 As String = ParentPath + "\Graphics\SilverMember.gif"
        Dim filename5 As String = ParentPath + "\Graphics\SilverPlusMember.gif"
        Dim filename6 As String = ParentPath + "\Graphics\PlatinumMember.gif"

        ' File.Delete does not fail on a missing file, so images skipped by a failed download
        ' cause no error here.
        IO.File.Delete(filename1)
        IO.File.Delete(filename2)
        IO.File.Delete(filename3)
        IO.File.Delete(filename4)
        IO.File.Delete(filename5)
        IO.File.Delete(filename6)

        ' Closing on the first tick makes the timer act as a one-shot, and it fires FormClosing,
        ' which saves the geometry.
        Me.Close()

    End Sub

End Class
