<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form5
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnCount = 7
        Me.DataGridView1.Columns(0).HeaderText = "Call"
        Me.DataGridView1.Columns(1).HeaderText = "GL"
        Me.DataGridView1.Columns(2).HeaderText = "LoTW Location"
        Me.DataGridView1.Columns(3).HeaderText = "eQSL Pswd"
        Me.DataGridView1.Columns(4).HeaderText = "ClubLog Email"
        Me.DataGridView1.Columns(5).HeaderText = "ClubLog Pswd"
        Me.DataGridView1.Columns(6).HeaderText = "HRDLog Code"
        Me.DataGridView1.Location = New System.Drawing.Point(8, 8)
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DataGridView1.Size = New System.Drawing.Size(805, 120)
        Me.DataGridView1.TabIndex = 0
        '
        'TextBox1 - TextBox7: Call, GL, LoTW Location, eQSL Pswd, ClubLog Email, ClubLog Pswd, HRDLog Code
        '
        Me.TextBox1.Location = New System.Drawing.Point(8, 134)
        Me.TextBox1.Size = New System.Drawing.Size(100, 19)
        Me.TextBox2.Location = New System.Drawing.Point(112, 134)
        Me.TextBox2.Size = New System.Drawing.Size(70, 19)
        Me.TextBox3.Location = New System.Drawing.Point(186, 134)
        Me.TextBox3.Size = New System.Drawing.Size(120, 19)
        Me.TextBox4.Location = New System.Drawing.Point(310, 134)
        Me.TextBox4.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox4.Size = New System.Drawing.Size(100, 19)
        Me.TextBox5.Location = New System.Drawing.Point(414, 134)
        Me.TextBox5.Size = New System.Drawing.Size(170, 19)
        Me.TextBox6.Location = New System.Drawing.Point(588, 134)
        Me.TextBox6.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox6.Size = New System.Drawing.Size(100, 19)
        Me.TextBox7.Location = New System.Drawing.Point(692, 134)
        Me.TextBox7.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBox7.Size = New System.Drawing.Size(120, 19)
        '
        'Button1 - Button5
        '
        Me.Button1.Location = New System.Drawing.Point(8, 162)
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.Text = "Add"
        Me.Button2.Location = New System.Drawing.Point(89, 162)
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.Text = "Change"
        Me.Button3.Location = New System.Drawing.Point(170, 162)
        Me.Button3.Size = New System.Drawing.Size(75, 23)
        Me.Button3.Text = "Delete"
        Me.Button4.Location = New System.Drawing.Point(657, 162)
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.Text = "OK"
        Me.Button5.Location = New System.Drawing.Point(738, 162)
        Me.Button5.Size = New System.Drawing.Size(75, 23)
        Me.Button5.Text = "Cancel"
        '
        'Form5
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(821, 192)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.DataGridView1, Me.TextBox1, Me.TextBox2, Me.TextBox3, Me.TextBox4, Me.TextBox5, Me.TextBox6, Me.TextBox7, Me.Button1, Me.Button2, Me.Button3, Me.Button4, Me.Button5})
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form5"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Callsign, GL, Location"
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox5 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox6 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox7 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
End Class
