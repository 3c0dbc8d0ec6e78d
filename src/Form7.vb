''' <summary>
''' Message window that Form1 shows with Show(Me) while it works: f7Message at f7Left, f7Top.
''' </summary>
Public Class Form7
    Public f7Message As String = ""
    Public f7Left As Integer
    Public f7Top As Integer

    Private Sub Form7_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Label1.Text = f7Message
        Me.Left = f7Left
        Me.Top = f7Top
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
