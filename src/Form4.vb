''' <summary>
''' Dialog owned by a Form1 that shows the owner's position and lets the user edit the owner's
''' display-area width and height. Button1 pulls the owner back inside the display area, restores
''' its initial size, saves the edited display size and closes. Closing, by any route, writes this
''' dialog's own bounds back to the owner.
''' </summary>
Public Class Form4
    Dim _mainForm As Form1

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        moveInsideDisplayArea()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' _mainForm is assigned in Load, so it is set by closing time. These are this dialog's own
    ''' bounds, stored as strings.
    ''' </summary>
    Private Sub Form4_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        _mainForm.JTposLeft = Convert.ToString(Me.Left)
        _mainForm.JTposTop = Convert.ToString(Me.Top)
        _mainForm.JTposWidth = Convert.ToString(Me.Width)
        _mainForm.JTposHeight = Convert.ToString(Me.Height)
    End Sub

    Private Sub Form4_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim formOwner As Form1
        ' The dialog must be shown with a Form1 as its Owner; with no owner, the next line fails
        ' with a null reference.
        formOwner = CType(Me.Owner, Form1)
        Label2.Text = formOwner.Left.ToString
        Label4.Text = formOwner.Top.ToString
        TextBox1.Text = formOwner.DispWidth
        TextBox2.Text = formOwner.DispHeight
        Me.Refresh()

        ' The dialog stays open with these values: Button1 moves the window, Button2 closes.
        _mainForm = formOwner

    End Sub

    Private Sub moveInsideDisplayArea()

        ' Reads the owner again rather than trusting the field set in Load.
        _mainForm = CType(Me.Owner, Form1)

        ' A negative Left resets to InitLeft. A Left past the right edge is clamped: with
        ' DispWidth 1920 and Width 800, a Left of 1500 becomes 1120.
        If _mainForm.Left < 0 Then
            _mainForm.Left = Convert.ToInt32(_mainForm.InitLeft)
        End If
        If _mainForm.Left > CType(_mainForm.DispWidth, Double) - _mainForm.Width Then
            _mainForm.Left = CType(_mainForm.DispWidth, Double) - _mainForm.Width
        End If

        If _mainForm.Top < 0 Then
            _mainForm.Top = Convert.ToInt32(_mainForm.InitTop)
        End If
        If _mainForm.Top > CType(_mainForm.DispHeight, Double) - _mainForm.Height Then
            _mainForm.Top = CType(_mainForm.DispHeight, Double) - _mainForm.Height
        End If

        _mainForm.Width = Convert.ToInt32(_mainForm.InitWidth)           'Form1のWidthを初期Width値に戻す
        _mainForm.Height = Convert.ToInt32(_mainForm.InitHeight)       'Form1のHeightを初期Height値に戻す

        '表示エリア幅・高さ
        _mainForm.DispWidth = Convert.ToInt32(TextBox1.Text)
        _mainForm.DispHeight = Convert.ToInt32(TextBox2.Text)

        Me.Refresh()
        _mainForm.Refresh()
        ' Close raises FormClosing, which stores this dialog's bounds in the owner.
        Me.Close()
    End Sub

End Class
