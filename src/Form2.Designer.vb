<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form2
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form2))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.GroupBox22 = New System.Windows.Forms.GroupBox()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.RichTextBox63 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox64 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox65 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox66 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox67 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox68 = New System.Windows.Forms.RichTextBox()
        Me.GroupBox21 = New System.Windows.Forms.GroupBox()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.RichTextBox57 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox58 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox59 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox60 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox61 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox62 = New System.Windows.Forms.RichTextBox()
        Me.GroupBox20 = New System.Windows.Forms.GroupBox()
        Me.Label95 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.RichTextBox37 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox38 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox39 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox40 = New System.Windows.Forms.RichTextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.RichTextBox41 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox42 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox43 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox44 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox45 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox46 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox47 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox48 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox49 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox50 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox51 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox52 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox53 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox54 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox55 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox56 = New System.Windows.Forms.RichTextBox()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.GroupBox16 = New System.Windows.Forms.GroupBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.RichTextBox36 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox35 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox34 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox33 = New System.Windows.Forms.RichTextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.RichTextBox17 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox18 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox19 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox20 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox21 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox26 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox25 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox22 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox23 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox24 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox27 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox28 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox29 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox30 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox31 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox32 = New System.Windows.Forms.RichTextBox()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.Label94 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox18 = New System.Windows.Forms.GroupBox()
        Me.CheckBox33 = New System.Windows.Forms.CheckBox()
        Me.CheckBox31 = New System.Windows.Forms.CheckBox()
        Me.CheckBox32 = New System.Windows.Forms.CheckBox()
        Me.TextBox16 = New System.Windows.Forms.TextBox()
        Me.TextBox15 = New System.Windows.Forms.TextBox()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TextBox12 = New System.Windows.Forms.TextBox()
        Me.TextBox11 = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox5 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox6 = New System.Windows.Forms.TextBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.GroupBox19 = New System.Windows.Forms.GroupBox()
        Me.CheckBox11 = New System.Windows.Forms.CheckBox()
        Me.CheckBox10 = New System.Windows.Forms.CheckBox()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.CheckBox21 = New System.Windows.Forms.CheckBox()
        Me.CheckBox14 = New System.Windows.Forms.CheckBox()
        Me.CheckBox16 = New System.Windows.Forms.CheckBox()
        Me.CheckBox12 = New System.Windows.Forms.CheckBox()
        Me.CheckBox13 = New System.Windows.Forms.CheckBox()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.CheckBox29 = New System.Windows.Forms.CheckBox()
        Me.CheckBox15 = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ComboBox2 = New System.Windows.Forms.ComboBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.TextBox10 = New System.Windows.Forms.TextBox()
        Me.TextBox9 = New System.Windows.Forms.TextBox()
        Me.TextBox8 = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TextBox2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Label96 = New System.Windows.Forms.Label()
        Me.TextBox42 = New System.Windows.Forms.TextBox()
        Me.CheckBox40 = New System.Windows.Forms.CheckBox()
        Me.CheckBox39 = New System.Windows.Forms.CheckBox()
        Me.CheckBox38 = New System.Windows.Forms.CheckBox()
        Me.CheckBox37 = New System.Windows.Forms.CheckBox()
        Me.CheckBox36 = New System.Windows.Forms.CheckBox()
        Me.CheckBox35 = New System.Windows.Forms.CheckBox()
        Me.CheckBox34 = New System.Windows.Forms.CheckBox()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.TextBox40 = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.TextBox41 = New System.Windows.Forms.TextBox()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.TextBox39 = New System.Windows.Forms.TextBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.TextBox38 = New System.Windows.Forms.TextBox()
        Me.TextBox19 = New System.Windows.Forms.TextBox()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.TextBox18 = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.TextBox17 = New System.Windows.Forms.TextBox()
        Me.TextBox7 = New System.Windows.Forms.TextBox()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.TextBox3 = New System.Windows.Forms.TextBox()
        Me.TextBox4 = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TextBox14 = New System.Windows.Forms.TextBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.TextBox13 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.RichTextBox16 = New System.Windows.Forms.RichTextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.RichTextBox15 = New System.Windows.Forms.RichTextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.RichTextBox14 = New System.Windows.Forms.RichTextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.RichTextBox13 = New System.Windows.Forms.RichTextBox()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.Label93 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.RichTextBox12 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox11 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox2 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox10 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox3 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox9 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox4 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox8 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox5 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox7 = New System.Windows.Forms.RichTextBox()
        Me.RichTextBox6 = New System.Windows.Forms.RichTextBox()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.TextBox34 = New System.Windows.Forms.TextBox()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.TextBox32 = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.TextBox29 = New System.Windows.Forms.TextBox()
        Me.TextBox25 = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.CheckBox24 = New System.Windows.Forms.CheckBox()
        Me.TextBox26 = New System.Windows.Forms.TextBox()
        Me.ComboBox6 = New System.Windows.Forms.ComboBox()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.ComboBox3 = New System.Windows.Forms.ComboBox()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.GroupBox23 = New System.Windows.Forms.GroupBox()
        Me.CheckBox44 = New System.Windows.Forms.CheckBox()
        Me.CheckBox43 = New System.Windows.Forms.CheckBox()
        Me.CheckBox41 = New System.Windows.Forms.CheckBox()
        Me.CheckBox42 = New System.Windows.Forms.CheckBox()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.TextBox35 = New System.Windows.Forms.TextBox()
        Me.TextBox36 = New System.Windows.Forms.TextBox()
        Me.CheckBox28 = New System.Windows.Forms.CheckBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.ComboBox8 = New System.Windows.Forms.ComboBox()
        Me.TextBox37 = New System.Windows.Forms.TextBox()
        Me.CheckBox30 = New System.Windows.Forms.CheckBox()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.TextBox33 = New System.Windows.Forms.TextBox()
        Me.TextBox21 = New System.Windows.Forms.TextBox()
        Me.CheckBox27 = New System.Windows.Forms.CheckBox()
        Me.CheckBox26 = New System.Windows.Forms.CheckBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.ComboBox7 = New System.Windows.Forms.ComboBox()
        Me.TextBox20 = New System.Windows.Forms.TextBox()
        Me.CheckBox25 = New System.Windows.Forms.CheckBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.TextBox31 = New System.Windows.Forms.TextBox()
        Me.CheckBox23 = New System.Windows.Forms.CheckBox()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.TextBox28 = New System.Windows.Forms.TextBox()
        Me.CheckBox22 = New System.Windows.Forms.CheckBox()
        Me.ComboBox5 = New System.Windows.Forms.ComboBox()
        Me.TextBox24 = New System.Windows.Forms.TextBox()
        Me.CheckBox19 = New System.Windows.Forms.CheckBox()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.TextBox30 = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.TextBox27 = New System.Windows.Forms.TextBox()
        Me.CheckBox20 = New System.Windows.Forms.CheckBox()
        Me.TextBox22 = New System.Windows.Forms.TextBox()
        Me.TextBox23 = New System.Windows.Forms.TextBox()
        Me.CheckBox18 = New System.Windows.Forms.CheckBox()
        Me.CheckBox17 = New System.Windows.Forms.CheckBox()
        Me.CheckBox45 = New System.Windows.Forms.CheckBox()
        Me.TabPage6.SuspendLayout()
        Me.GroupBox22.SuspendLayout()
        Me.GroupBox21.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox23.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(432, 378)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 28)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Save"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(513, 378)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(75, 28)
        Me.Button5.TabIndex = 1
        Me.Button5.Text = "Cancel"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.GroupBox22)
        Me.TabPage6.Controls.Add(Me.GroupBox21)
        Me.TabPage6.Controls.Add(Me.GroupBox20)
        Me.TabPage6.Location = New System.Drawing.Point(4, 25)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(568, 331)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Rig Info."
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'GroupBox22
        '
        Me.GroupBox22.Controls.Add(Me.Label87)
        Me.GroupBox22.Controls.Add(Me.Label88)
        Me.GroupBox22.Controls.Add(Me.Label89)
        Me.GroupBox22.Controls.Add(Me.Label90)
        Me.GroupBox22.Controls.Add(Me.Label91)
        Me.GroupBox22.Controls.Add(Me.Label92)
        Me.GroupBox22.Controls.Add(Me.RichTextBox63)
        Me.GroupBox22.Controls.Add(Me.RichTextBox64)
        Me.GroupBox22.Controls.Add(Me.RichTextBox65)
        Me.GroupBox22.Controls.Add(Me.RichTextBox66)
        Me.GroupBox22.Controls.Add(Me.RichTextBox67)
        Me.GroupBox22.Controls.Add(Me.RichTextBox68)
        Me.GroupBox22.Location = New System.Drawing.Point(294, 189)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(268, 136)
        Me.GroupBox22.TabIndex = 2
        Me.GroupBox22.TabStop = False
        Me.GroupBox22.Text = "Ant No."
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.BackColor = System.Drawing.Color.Yellow
        Me.Label87.Location = New System.Drawing.Point(10, 21)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(41, 12)
        Me.Label87.TabIndex = 109
        Me.Label87.Text = "%Ant1%"
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.BackColor = System.Drawing.Color.Yellow
        Me.Label88.Location = New System.Drawing.Point(10, 39)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(41, 12)
        Me.Label88.TabIndex = 108
        Me.Label88.Text = "%Ant2%"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.BackColor = System.Drawing.Color.Yellow
        Me.Label89.Location = New System.Drawing.Point(10, 57)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(41, 12)
        Me.Label89.TabIndex = 107
        Me.Label89.Text = "%Ant3%"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.BackColor = System.Drawing.Color.Yellow
        Me.Label90.Location = New System.Drawing.Point(10, 75)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(41, 12)
        Me.Label90.TabIndex = 106
        Me.Label90.Text = "%Ant4%"
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.BackColor = System.Drawing.Color.Yellow
        Me.Label91.Location = New System.Drawing.Point(10, 93)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(41, 12)
        Me.Label91.TabIndex = 105
        Me.Label91.Text = "%Ant5%"
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.BackColor = System.Drawing.Color.Yellow
        Me.Label92.Location = New System.Drawing.Point(10, 111)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(41, 12)
        Me.Label92.TabIndex = 104
        Me.Label92.Text = "%Ant6%"
        '
        'RichTextBox63
        '
        Me.RichTextBox63.Location = New System.Drawing.Point(57, 18)
        Me.RichTextBox63.MaxLength = 32767
        Me.RichTextBox63.Multiline = False
        Me.RichTextBox63.Name = "RichTextBox63"
        Me.RichTextBox63.Size = New System.Drawing.Size(205, 19)
        Me.RichTextBox63.TabIndex = 98
        Me.RichTextBox63.Text = ""
        '
        'RichTextBox64
        '
        Me.RichTextBox64.Location = New System.Drawing.Point(57, 36)
        Me.RichTextBox64.MaxLength = 32767
        Me.RichTextBox64.Multiline = False
        Me.RichTextBox64.Name = "RichTextBox64"
        Me.RichTextBox64.Size = New System.Drawing.Size(205, 19)
        Me.RichTextBox64.TabIndex = 99
        Me.RichTextBox64.Text = ""
        '
        'RichTextBox65
        '
        Me.RichTextBox65.Location = New System.Drawing.Point(57, 54)
        Me.RichTextBox65.MaxLength = 32767
        Me.RichTextBox65.Multiline = False
        Me.RichTextBox65.Name = "RichTextBox65"
        Me.RichTextBox65.Size = New System.Drawing.Size(205, 19)
        Me.RichTextBox65.TabIndex = 100
        Me.RichTextBox65.Text = ""
        '
        'RichTextBox66
        '
        Me.RichTextBox66.Location = New System.Drawing.Point(57, 72)
        Me.RichTextBox66.MaxLength = 32767
        Me.RichTextBox66.Multiline = False
        Me.RichTextBox66.Name = "RichTextBox66"
        Me.RichTextBox66.Size = New System.Drawing.Size(205, 19)
        Me.RichTextBox66.TabIndex = 103
        Me.RichTextBox66.Text = ""
        '
        'RichTextBox67
        '
        Me.RichTextBox67.Location = New System.Drawing.Point(57, 90)
        Me.RichTextBox67.MaxLength = 32767
        Me.RichTextBox67.Multiline = False
        Me.RichTextBox67.Name = "RichTextBox67"
        Me.RichTextBox67.Size = New System.Drawing.Size(205, 19)
        Me.RichTextBox67.TabIndex = 102
        Me.RichTextBox67.Text = ""
        '
        'RichTextBox68
        '
        Me.RichTextBox68.Location = New System.Drawing.Point(57, 108)
        Me.RichTextBox68.MaxLength = 32767
        Me.RichTextBox68.Multiline = False
        Me.RichTextBox68.Name = "RichTextBox68"
        Me.RichTextBox68.Size = New System.Drawing.Size(205, 19)
        Me.RichTextBox68.TabIndex = 101
        Me.RichTextBox68.Text = ""
        '
        'GroupBox21
        '
        Me.GroupBox21.Controls.Add(Me.Label80)
        Me.GroupBox21.Controls.Add(Me.Label81)
        Me.GroupBox21.Controls.Add(Me.Label82)
        Me.GroupBox21.Controls.Add(Me.Label83)
        Me.GroupBox21.Controls.Add(Me.Label84)
        Me.GroupBox21.Controls.Add(Me.Label85)
        Me.GroupBox21.Controls.Add(Me.Label86)
        Me.GroupBox21.Controls.Add(Me.RichTextBox57)
        Me.GroupBox21.Controls.Add(Me.RichTextBox58)
        Me.GroupBox21.Controls.Add(Me.RichTextBox59)
        Me.GroupBox21.Controls.Add(Me.RichTextBox60)
        Me.GroupBox21.Controls.Add(Me.RichTextBox61)
        Me.GroupBox21.Controls.Add(Me.RichTextBox62)
        Me.GroupBox21.Location = New System.Drawing.Point(6, 189)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(282, 136)
        Me.GroupBox21.TabIndex = 79
        Me.GroupBox21.TabStop = False
        Me.GroupBox21.Text = "Rig No."
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.BackColor = System.Drawing.Color.Yellow
        Me.Label80.Location = New System.Drawing.Point(6, 21)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(40, 12)
        Me.Label80.TabIndex = 104
        Me.Label80.Text = "%Rig1%"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.BackColor = System.Drawing.Color.Yellow
        Me.Label81.Location = New System.Drawing.Point(6, 39)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(40, 12)
        Me.Label81.TabIndex = 103
        Me.Label81.Text = "%Rig2%"
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(39, 227)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(9, 12)
        Me.Label82.TabIndex = 102
        Me.Label82.Text = " "
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.BackColor = System.Drawing.Color.Yellow
        Me.Label83.Location = New System.Drawing.Point(6, 57)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(40, 12)
        Me.Label83.TabIndex = 101
        Me.Label83.Text = "%Rig3%"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.BackColor = System.Drawing.Color.Yellow
        Me.Label84.Location = New System.Drawing.Point(6, 75)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(40, 12)
        Me.Label84.TabIndex = 100
        Me.Label84.Text = "%Rig4%"
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.BackColor = System.Drawing.Color.Yellow
        Me.Label85.Location = New System.Drawing.Point(6, 93)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(40, 12)
        Me.Label85.TabIndex = 99
        Me.Label85.Text = "%Rig5%"
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.BackColor = System.Drawing.Color.Yellow
        Me.Label86.Location = New System.Drawing.Point(6, 111)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(40, 12)
        Me.Label86.TabIndex = 98
        Me.Label86.Text = "%Rig6%"
        '
        'RichTextBox57
        '
        Me.RichTextBox57.Location = New System.Drawing.Point(52, 18)
        Me.RichTextBox57.MaxLength = 32767
        Me.RichTextBox57.Multiline = False
        Me.RichTextBox57.Name = "RichTextBox57"
        Me.RichTextBox57.Size = New System.Drawing.Size(224, 19)
        Me.RichTextBox57.TabIndex = 19
        Me.RichTextBox57.Text = ""
        '
        'RichTextBox58
        '
        Me.RichTextBox58.Location = New System.Drawing.Point(52, 36)
        Me.RichTextBox58.MaxLength = 32767
        Me.RichTextBox58.Multiline = False
        Me.RichTextBox58.Name = "RichTextBox58"
        Me.RichTextBox58.Size = New System.Drawing.Size(224, 19)
        Me.RichTextBox58.TabIndex = 18
        Me.RichTextBox58.Text = ""
        '
        'RichTextBox59
        '
        Me.RichTextBox59.Location = New System.Drawing.Point(52, 54)
        Me.RichTextBox59.MaxLength = 32767
        Me.RichTextBox59.Multiline = False
        Me.RichTextBox59.Name = "RichTextBox59"
        Me.RichTextBox59.Size = New System.Drawing.Size(224, 19)
        Me.RichTextBox59.TabIndex = 17
        Me.RichTextBox59.Text = ""
        '
        'RichTextBox60
        '
        Me.RichTextBox60.Location = New System.Drawing.Point(52, 72)
        Me.RichTextBox60.MaxLength = 32767
        Me.RichTextBox60.Multiline = False
        Me.RichTextBox60.Name = "RichTextBox60"
        Me.RichTextBox60.Size = New System.Drawing.Size(224, 19)
        Me.RichTextBox60.TabIndex = 16
        Me.RichTextBox60.Text = ""
        '
        'RichTextBox61
        '
        Me.RichTextBox61.Location = New System.Drawing.Point(52, 90)
        Me.RichTextBox61.MaxLength = 32767
        Me.RichTextBox61.Multiline = False
        Me.RichTextBox61.Name = "RichTextBox61"
        Me.RichTextBox61.Size = New System.Drawing.Size(224, 19)
        Me.RichTextBox61.TabIndex = 0
        Me.RichTextBox61.Text = ""
        '
        'RichTextBox62
        '
        Me.RichTextBox62.Location = New System.Drawing.Point(52, 108)
        Me.RichTextBox62.MaxLength = 32767
        Me.RichTextBox62.Multiline = False
        Me.RichTextBox62.Name = "RichTextBox62"
        Me.RichTextBox62.Size = New System.Drawing.Size(224, 19)
        Me.RichTextBox62.TabIndex = 1
        Me.RichTextBox62.Text = ""
        '
        'GroupBox20
        '
        Me.GroupBox20.Controls.Add(Me.Label95)
        Me.GroupBox20.Controls.Add(Me.Label79)
        Me.GroupBox20.Controls.Add(Me.Label78)
        Me.GroupBox20.Controls.Add(Me.Label77)
        Me.GroupBox20.Controls.Add(Me.Label72)
        Me.GroupBox20.Controls.Add(Me.Label73)
        Me.GroupBox20.Controls.Add(Me.Label74)
        Me.GroupBox20.Controls.Add(Me.Label75)
        Me.GroupBox20.Controls.Add(Me.Label76)
        Me.GroupBox20.Controls.Add(Me.Label67)
        Me.GroupBox20.Controls.Add(Me.Label68)
        Me.GroupBox20.Controls.Add(Me.Label69)
        Me.GroupBox20.Controls.Add(Me.Label70)
        Me.GroupBox20.Controls.Add(Me.Label71)
        Me.GroupBox20.Controls.Add(Me.Label66)
        Me.GroupBox20.Controls.Add(Me.Label45)
        Me.GroupBox20.Controls.Add(Me.Label28)
        Me.GroupBox20.Controls.Add(Me.Label30)
        Me.GroupBox20.Controls.Add(Me.Label22)
        Me.GroupBox20.Controls.Add(Me.Label23)
        Me.GroupBox20.Controls.Add(Me.Label26)
        Me.GroupBox20.Controls.Add(Me.Label21)
        Me.GroupBox20.Controls.Add(Me.Label20)
        Me.GroupBox20.Controls.Add(Me.Label18)
        Me.GroupBox20.Controls.Add(Me.Label16)
        Me.GroupBox20.Controls.Add(Me.Label15)
        Me.GroupBox20.Controls.Add(Me.Label10)
        Me.GroupBox20.Controls.Add(Me.RichTextBox37)
        Me.GroupBox20.Controls.Add(Me.RichTextBox38)
        Me.GroupBox20.Controls.Add(Me.RichTextBox39)
        Me.GroupBox20.Controls.Add(Me.RichTextBox40)
        Me.GroupBox20.Controls.Add(Me.Label14)
        Me.GroupBox20.Controls.Add(Me.RichTextBox41)
        Me.GroupBox20.Controls.Add(Me.RichTextBox42)
        Me.GroupBox20.Controls.Add(Me.RichTextBox43)
        Me.GroupBox20.Controls.Add(Me.RichTextBox44)
        Me.GroupBox20.Controls.Add(Me.RichTextBox45)
        Me.GroupBox20.Controls.Add(Me.RichTextBox46)
        Me.GroupBox20.Controls.Add(Me.RichTextBox47)
        Me.GroupBox20.Controls.Add(Me.RichTextBox48)
        Me.GroupBox20.Controls.Add(Me.RichTextBox49)
        Me.GroupBox20.Controls.Add(Me.RichTextBox50)
        Me.GroupBox20.Controls.Add(Me.RichTextBox51)
        Me.GroupBox20.Controls.Add(Me.RichTextBox52)
        Me.GroupBox20.Controls.Add(Me.RichTextBox53)
        Me.GroupBox20.Controls.Add(Me.RichTextBox54)
        Me.GroupBox20.Controls.Add(Me.RichTextBox55)
        Me.GroupBox20.Controls.Add(Me.RichTextBox56)
        Me.GroupBox20.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(556, 177)
        Me.GroupBox20.TabIndex = 78
        Me.GroupBox20.TabStop = False
        Me.GroupBox20.Text = "Rig Info."
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(38, 160)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(392, 12)
        Me.Label95.TabIndex = 80
        Me.Label95.Text = "1. First, click insert position.          2. Then, click following macro messag" &
    "e."
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(448, 15)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(68, 12)
        Me.Label79.TabIndex = 104
        Me.Label79.Text = "Rig and Ant."
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(372, 15)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(30, 12)
        Me.Label78.TabIndex = 103
        Me.Label78.Text = "Freq."
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(39, 227)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(9, 12)
        Me.Label77.TabIndex = 102
        Me.Label77.Text = " "
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(372, 123)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(33, 12)
        Me.Label72.TabIndex = 101
        Me.Label72.Text = "10.4G"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(372, 105)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(33, 12)
        Me.Label73.TabIndex = 100
        Me.Label73.Text = "10.1G"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(372, 87)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(27, 12)
        Me.Label74.TabIndex = 99
        Me.Label74.Text = "5.6G"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(372, 69)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(27, 12)
        Me.Label75.TabIndex = 98
        Me.Label75.Text = "2.4G"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(372, 51)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(27, 12)
        Me.Label76.TabIndex = 97
        Me.Label76.Text = "1.2G"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(372, 33)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(32, 12)
        Me.Label67.TabIndex = 96
        Me.Label67.Text = "430M"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(189, 141)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(32, 12)
        Me.Label68.TabIndex = 95
        Me.Label68.Text = "144M"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(189, 123)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(26, 12)
        Me.Label69.TabIndex = 94
        Me.Label69.Text = "50M"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(189, 105)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(26, 12)
        Me.Label70.TabIndex = 93
        Me.Label70.Text = "28M"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(189, 87)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(26, 12)
        Me.Label71.TabIndex = 92
        Me.Label71.Text = "24M"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(264, 15)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(68, 12)
        Me.Label66.TabIndex = 91
        Me.Label66.Text = "Rig and Ant."
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(189, 15)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(30, 12)
        Me.Label45.TabIndex = 90
        Me.Label45.Text = "Freq."
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(189, 69)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(26, 12)
        Me.Label28.TabIndex = 89
        Me.Label28.Text = "21M"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(189, 51)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(26, 12)
        Me.Label30.TabIndex = 88
        Me.Label30.Text = "18M"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(189, 33)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(26, 12)
        Me.Label22.TabIndex = 87
        Me.Label22.Text = "14M"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(6, 141)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(26, 12)
        Me.Label23.TabIndex = 86
        Me.Label23.Text = "10M"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(6, 123)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(20, 12)
        Me.Label26.TabIndex = 85
        Me.Label26.Text = "7M"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(6, 105)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(28, 12)
        Me.Label21.TabIndex = 84
        Me.Label21.Text = "3.8M"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(6, 87)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(28, 12)
        Me.Label20.TabIndex = 83
        Me.Label20.Text = "3.5M"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(6, 69)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(28, 12)
        Me.Label18.TabIndex = 82
        Me.Label18.Text = "1.9M"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(6, 51)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(29, 12)
        Me.Label16.TabIndex = 81
        Me.Label16.Text = "475k"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(6, 33)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(29, 12)
        Me.Label15.TabIndex = 80
        Me.Label15.Text = "135k"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(81, 15)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(68, 12)
        Me.Label10.TabIndex = 79
        Me.Label10.Text = "Rig and Ant."
        '
        'RichTextBox37
        '
        Me.RichTextBox37.Location = New System.Drawing.Point(41, 32)
        Me.RichTextBox37.MaxLength = 32767
        Me.RichTextBox37.Multiline = False
        Me.RichTextBox37.Name = "RichTextBox37"
        Me.RichTextBox37.Size = New System.Drawing.Size(142, 19)
        Me.RichTextBox37.TabIndex = 19
        Me.RichTextBox37.Text = ""
        '
        'RichTextBox38
        '
        Me.RichTextBox38.Location = New System.Drawing.Point(41, 48)
        Me.RichTextBox38.MaxLength = 32767
        Me.RichTextBox38.Multiline = False
        Me.RichTextBox38.Name = "RichTextBox38"
        Me.RichTextBox38.Size = New System.Drawing.Size(142, 19)
        Me.RichTextBox38.TabIndex = 18
        Me.RichTextBox38.Text = ""
        '
        'RichTextBox39
        '
        Me.RichTextBox39.Location = New System.Drawing.Point(41, 66)
        Me.RichTextBox39.MaxLength = 32767
        Me.RichTextBox39.Multiline = False
        Me.RichTextBox39.Name = "RichTextBox39"
        Me.RichTextBox39.Size = New System.Drawing.Size(142, 19)
        Me.RichTextBox39.TabIndex = 17
        Me.RichTextBox39.Text = ""
        '
        'RichTextBox40
        '
        Me.RichTextBox40.Location = New System.Drawing.Point(41, 84)
        Me.RichTextBox40.MaxLength = 32767
        Me.RichTextBox40.Multiline = False
        Me.RichTextBox40.Name = "RichTextBox40"
        Me.RichTextBox40.Size = New System.Drawing.Size(142, 19)
        Me.RichTextBox40.TabIndex = 16
        Me.RichTextBox40.Text = ""
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 15)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(30, 12)
        Me.Label14.TabIndex = 53
        Me.Label14.Text = "Freq."
        '
        'RichTextBox41
        '
        Me.RichTextBox41.Location = New System.Drawing.Point(41, 102)
        Me.RichTextBox41.MaxLength = 32767
        Me.RichTextBox41.Multiline = False
        Me.RichTextBox41.Name = "RichTextBox41"
        Me.RichTextBox41.Size = New System.Drawing.Size(142, 19)
        Me.RichTextBox41.TabIndex = 0
        Me.RichTextBox41.Text = ""
        '
        'RichTextBox42
        '
        Me.RichTextBox42.Location = New System.Drawing.Point(41, 120)
        Me.RichTextBox42.MaxLength = 32767
        Me.RichTextBox42.Multiline = False
        Me.RichTextBox42.Name = "RichTextBox42"
        Me.RichTextBox42.Size = New System.Drawing.Size(142, 19)
        Me.RichTextBox42.TabIndex = 1
        Me.RichTextBox42.Text = ""
        '
        'RichTextBox43
        '
        Me.RichTextBox43.Location = New System.Drawing.Point(41, 138)
        Me.RichTextBox43.MaxLength = 32767
        Me.RichTextBox43.Multiline = False
        Me.RichTextBox43.Name = "RichTextBox43"
        Me.RichTextBox43.Size = New System.Drawing.Size(142, 19)
        Me.RichTextBox43.TabIndex = 2
        Me.RichTextBox43.Text = ""
        '
        'RichTextBox44
        '
        Me.RichTextBox44.Location = New System.Drawing.Point(224, 30)
        Me.RichTextBox44.MaxLength = 32767
        Me.RichTextBox44.Multiline = False
        Me.RichTextBox44.Name = "RichTextBox44"
        Me.RichTextBox44.Size = New System.Drawing.Size(142, 19)
        Me.RichTextBox44.TabIndex = 3
        Me.RichTextBox44.Text = ""
        '
        'RichTextBox45
        '
        Me.RichTextBox45.Location = New System.Drawing.Point(224, 48)
        Me.RichTextBox45.MaxLength = 32767
        Me.RichTextBox45.Multiline = False
        Me.RichTextBox45.Name = "RichTextBox45"
        Me.RichTextBox45.Size = New System.Drawing.Size(142, 19)
        Me.RichTextBox45.TabIndex = 4
        Me.RichTextBox45.Text = ""
        '
        'RichTextBox46
        '
        Me.RichTextBox46.Location = New System.Drawing.Point(224, 66)
        Me.RichTextBox46.MaxLength = 32767
        Me.RichTextBox46.Multiline = False
        Me.RichTextBox46.Name = "RichTextBox46"
        Me.RichTextBox46.Size = New System.Drawing.Size(142, 19)
        Me.RichTextBox46.TabIndex = 9
        Me.RichTextBox46.Text = ""
        '
        'RichTextBox47
        '
        Me.RichTextBox47.Location = New System.Drawing.Point(224, 84)
        Me.RichTextBox47.MaxLength = 32767
        Me.RichTextBox47.Multiline = False
        Me.RichTextBox47.Name = "RichTextBox47"
        Me.RichTextBox47.Size = New System.Drawing.Size(142, 19)
        Me.RichTextBox47.TabIndex = 8
        Me.RichTextBox47.Text = ""
        '
        'RichTextBox48
        '
        Me.RichTextBox48.Location = New System.Drawing.Point(224, 102)
        Me.RichTextBox48.MaxLength = 32767
        Me.RichTextBox48.Multiline = False
        Me.RichTextBox48.Name = "RichTextBox48"
        Me.RichTextBox48.Size = New System.Drawing.Size(142, 19)
        Me.RichTextBox48.TabIndex = 5
        Me.RichTextBox48.Text = ""
        '
        'RichTextBox49
        '
        Me.RichTextBox49.Location = New System.Drawing.Point(224, 120)
        Me.RichTextBox49.MaxLength = 32767
        Me.RichTextBox49.Multiline = False
        Me.RichTextBox49.Name = "RichTextBox49"
        Me.RichTextBox49.Size = New System.Drawing.Size(142, 19)
        Me.RichTextBox49.TabIndex = 6
        Me.RichTextBox49.Text = ""
        '
        'RichTextBox50
        '
        Me.RichTextBox50.Location = New System.Drawing.Point(224, 138)
        Me.RichTextBox50.MaxLength = 32767
        Me.RichTextBox50.Multiline = False
        Me.RichTextBox50.Name = "RichTextBox50"
        Me.RichTextBox50.Size = New System.Drawing.Size(142, 19)
        Me.RichTextBox50.TabIndex = 7
        Me.RichTextBox50.Text = ""
        '
        'RichTextBox51
        '
        Me.RichTextBox51.Location = New System.Drawing.Point(408, 30)
        Me.RichTextBox51.MaxLength = 32767
        Me.RichTextBox51.Multiline = False
        Me.RichTextBox51.Name = "RichTextBox51"
        Me.RichTextBox51.Size = New System.Drawing.Size(142, 19)
        Me.RichTextBox51.TabIndex = 10
        Me.RichTextBox51.Text = ""
        '
        'RichTextBox52
        '
        Me.RichTextBox52.Location = New System.Drawing.Point(408, 48)
        Me.RichTextBox52.MaxLength = 32767
        Me.RichTextBox52.Multiline = False
        Me.RichTextBox52.Name = "RichTextBox52"
        Me.RichTextBox52.Size = New System.Drawing.Size(142, 19)
        Me.RichTextBox52.TabIndex = 11
        Me.RichTextBox52.Text = ""
        '
        'RichTextBox53
        '
        Me.RichTextBox53.Location = New System.Drawing.Point(408, 66)
        Me.RichTextBox53.MaxLength = 32767
        Me.RichTextBox53.Multiline = False
        Me.RichTextBox53.Name = "RichTextBox53"
        Me.RichTextBox53.Size = New System.Drawing.Size(142, 19)
        Me.RichTextBox53.TabIndex = 12
        Me.RichTextBox53.Text = ""
        '
        'RichTextBox54
        '
        Me.RichTextBox54.Location = New System.Drawing.Point(408, 84)
        Me.RichTextBox54.MaxLength = 32767
        Me.RichTextBox54.Multiline = False
        Me.RichTextBox54.Name = "RichTextBox54"
        Me.RichTextBox54.Size = New System.Drawing.Size(142, 19)
        Me.RichTextBox54.TabIndex = 13
        Me.RichTextBox54.Text = ""
        '
        'RichTextBox55
        '
        Me.RichTextBox55.Location = New System.Drawing.Point(408, 102)
        Me.RichTextBox55.MaxLength = 32767
        Me.RichTextBox55.Multiline = False
        Me.RichTextBox55.Name = "RichTextBox55"
        Me.RichTextBox55.Size = New System.Drawing.Size(142, 19)
        Me.RichTextBox55.TabIndex = 14
        Me.RichTextBox55.Text = ""
        '
        'RichTextBox56
        '
        Me.RichTextBox56.Location = New System.Drawing.Point(408, 120)
        Me.RichTextBox56.MaxLength = 32767
        Me.RichTextBox56.Multiline = False
        Me.RichTextBox56.Name = "RichTextBox56"
        Me.RichTextBox56.Size = New System.Drawing.Size(142, 19)
        Me.RichTextBox56.TabIndex = 15
        Me.RichTextBox56.Text = ""
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.GroupBox16)
        Me.TabPage5.Location = New System.Drawing.Point(4, 25)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(568, 331)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Rmks. Ext."
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.Label56)
        Me.GroupBox16.Controls.Add(Me.RichTextBox36)
        Me.GroupBox16.Controls.Add(Me.RichTextBox35)
        Me.GroupBox16.Controls.Add(Me.RichTextBox34)
        Me.GroupBox16.Controls.Add(Me.RichTextBox33)
        Me.GroupBox16.Controls.Add(Me.Label55)
        Me.GroupBox16.Controls.Add(Me.RichTextBox17)
        Me.GroupBox16.Controls.Add(Me.RichTextBox18)
        Me.GroupBox16.Controls.Add(Me.RichTextBox19)
        Me.GroupBox16.Controls.Add(Me.RichTextBox20)
        Me.GroupBox16.Controls.Add(Me.RichTextBox21)
        Me.GroupBox16.Controls.Add(Me.RichTextBox26)
        Me.GroupBox16.Controls.Add(Me.RichTextBox25)
        Me.GroupBox16.Controls.Add(Me.RichTextBox22)
        Me.GroupBox16.Controls.Add(Me.RichTextBox23)
        Me.GroupBox16.Controls.Add(Me.RichTextBox24)
        Me.GroupBox16.Controls.Add(Me.RichTextBox27)
        Me.GroupBox16.Controls.Add(Me.RichTextBox28)
        Me.GroupBox16.Controls.Add(Me.RichTextBox29)
        Me.GroupBox16.Controls.Add(Me.RichTextBox30)
        Me.GroupBox16.Controls.Add(Me.RichTextBox31)
        Me.GroupBox16.Controls.Add(Me.RichTextBox32)
        Me.GroupBox16.Controls.Add(Me.GroupBox17)
        Me.GroupBox16.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(556, 322)
        Me.GroupBox16.TabIndex = 77
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "Remarks Ext"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(285, 15)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(130, 12)
        Me.Label56.TabIndex = 79
        Me.Label56.Text = "Remarks2 (List9-List18)"
        '
        'RichTextBox36
        '
        Me.RichTextBox36.Location = New System.Drawing.Point(285, 192)
        Me.RichTextBox36.MaxLength = 32767
        Me.RichTextBox36.Multiline = False
        Me.RichTextBox36.Name = "RichTextBox36"
        Me.RichTextBox36.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox36.TabIndex = 19
        Me.RichTextBox36.Text = ""
        '
        'RichTextBox35
        '
        Me.RichTextBox35.Location = New System.Drawing.Point(285, 174)
        Me.RichTextBox35.MaxLength = 32767
        Me.RichTextBox35.Multiline = False
        Me.RichTextBox35.Name = "RichTextBox35"
        Me.RichTextBox35.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox35.TabIndex = 18
        Me.RichTextBox35.Text = ""
        '
        'RichTextBox34
        '
        Me.RichTextBox34.Location = New System.Drawing.Point(285, 156)
        Me.RichTextBox34.MaxLength = 32767
        Me.RichTextBox34.Multiline = False
        Me.RichTextBox34.Name = "RichTextBox34"
        Me.RichTextBox34.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox34.TabIndex = 17
        Me.RichTextBox34.Text = ""
        '
        'RichTextBox33
        '
        Me.RichTextBox33.Location = New System.Drawing.Point(285, 138)
        Me.RichTextBox33.MaxLength = 32767
        Me.RichTextBox33.Multiline = False
        Me.RichTextBox33.Name = "RichTextBox33"
        Me.RichTextBox33.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox33.TabIndex = 16
        Me.RichTextBox33.Text = ""
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(6, 15)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(130, 12)
        Me.Label55.TabIndex = 53
        Me.Label55.Text = "Remarks1 (List9-List18)"
        '
        'RichTextBox17
        '
        Me.RichTextBox17.Location = New System.Drawing.Point(6, 30)
        Me.RichTextBox17.MaxLength = 32767
        Me.RichTextBox17.Multiline = False
        Me.RichTextBox17.Name = "RichTextBox17"
        Me.RichTextBox17.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox17.TabIndex = 0
        Me.RichTextBox17.Text = ""
        '
        'RichTextBox18
        '
        Me.RichTextBox18.Location = New System.Drawing.Point(6, 48)
        Me.RichTextBox18.MaxLength = 32767
        Me.RichTextBox18.Multiline = False
        Me.RichTextBox18.Name = "RichTextBox18"
        Me.RichTextBox18.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox18.TabIndex = 1
        Me.RichTextBox18.Text = ""
        '
        'RichTextBox19
        '
        Me.RichTextBox19.Location = New System.Drawing.Point(6, 66)
        Me.RichTextBox19.MaxLength = 32767
        Me.RichTextBox19.Multiline = False
        Me.RichTextBox19.Name = "RichTextBox19"
        Me.RichTextBox19.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox19.TabIndex = 2
        Me.RichTextBox19.Text = ""
        '
        'RichTextBox20
        '
        Me.RichTextBox20.Location = New System.Drawing.Point(6, 84)
        Me.RichTextBox20.MaxLength = 32767
        Me.RichTextBox20.Multiline = False
        Me.RichTextBox20.Name = "RichTextBox20"
        Me.RichTextBox20.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox20.TabIndex = 3
        Me.RichTextBox20.Text = ""
        '
        'RichTextBox21
        '
        Me.RichTextBox21.Location = New System.Drawing.Point(6, 102)
        Me.RichTextBox21.MaxLength = 32767
        Me.RichTextBox21.Multiline = False
        Me.RichTextBox21.Name = "RichTextBox21"
        Me.RichTextBox21.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox21.TabIndex = 4
        Me.RichTextBox21.Text = ""
        '
        'RichTextBox26
        '
        Me.RichTextBox26.Location = New System.Drawing.Point(6, 192)
        Me.RichTextBox26.MaxLength = 32767
        Me.RichTextBox26.Multiline = False
        Me.RichTextBox26.Name = "RichTextBox26"
        Me.RichTextBox26.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox26.TabIndex = 9
        Me.RichTextBox26.Text = ""
        '
        'RichTextBox25
        '
        Me.RichTextBox25.Location = New System.Drawing.Point(6, 174)
        Me.RichTextBox25.MaxLength = 32767
        Me.RichTextBox25.Multiline = False
        Me.RichTextBox25.Name = "RichTextBox25"
        Me.RichTextBox25.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox25.TabIndex = 8
        Me.RichTextBox25.Text = ""
        '
        'RichTextBox22
        '
        Me.RichTextBox22.Location = New System.Drawing.Point(6, 120)
        Me.RichTextBox22.MaxLength = 32767
        Me.RichTextBox22.Multiline = False
        Me.RichTextBox22.Name = "RichTextBox22"
        Me.RichTextBox22.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox22.TabIndex = 5
        Me.RichTextBox22.Text = ""
        '
        'RichTextBox23
        '
        Me.RichTextBox23.Location = New System.Drawing.Point(6, 138)
        Me.RichTextBox23.MaxLength = 32767
        Me.RichTextBox23.Multiline = False
        Me.RichTextBox23.Name = "RichTextBox23"
        Me.RichTextBox23.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox23.TabIndex = 6
        Me.RichTextBox23.Text = ""
        '
        'RichTextBox24
        '
        Me.RichTextBox24.Location = New System.Drawing.Point(6, 156)
        Me.RichTextBox24.MaxLength = 32767
        Me.RichTextBox24.Multiline = False
        Me.RichTextBox24.Name = "RichTextBox24"
        Me.RichTextBox24.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox24.TabIndex = 7
        Me.RichTextBox24.Text = ""
        '
        'RichTextBox27
        '
        Me.RichTextBox27.Location = New System.Drawing.Point(285, 30)
        Me.RichTextBox27.MaxLength = 32767
        Me.RichTextBox27.Multiline = False
        Me.RichTextBox27.Name = "RichTextBox27"
        Me.RichTextBox27.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox27.TabIndex = 10
        Me.RichTextBox27.Text = ""
        '
        'RichTextBox28
        '
        Me.RichTextBox28.Location = New System.Drawing.Point(285, 48)
        Me.RichTextBox28.MaxLength = 32767
        Me.RichTextBox28.Multiline = False
        Me.RichTextBox28.Name = "RichTextBox28"
        Me.RichTextBox28.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox28.TabIndex = 11
        Me.RichTextBox28.Text = ""
        '
        'RichTextBox29
        '
        Me.RichTextBox29.Location = New System.Drawing.Point(285, 66)
        Me.RichTextBox29.MaxLength = 32767
        Me.RichTextBox29.Multiline = False
        Me.RichTextBox29.Name = "RichTextBox29"
        Me.RichTextBox29.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox29.TabIndex = 12
        Me.RichTextBox29.Text = ""
        '
        'RichTextBox30
        '
        Me.RichTextBox30.Location = New System.Drawing.Point(285, 84)
        Me.RichTextBox30.MaxLength = 32767
        Me.RichTextBox30.Multiline = False
        Me.RichTextBox30.Name = "RichTextBox30"
        Me.RichTextBox30.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox30.TabIndex = 13
        Me.RichTextBox30.Text = ""
        '
        'RichTextBox31
        '
        Me.RichTextBox31.Location = New System.Drawing.Point(285, 102)
        Me.RichTextBox31.MaxLength = 32767
        Me.RichTextBox31.Multiline = False
        Me.RichTextBox31.Name = "RichTextBox31"
        Me.RichTextBox31.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox31.TabIndex = 14
        Me.RichTextBox31.Text = ""
        '
        'RichTextBox32
        '
        Me.RichTextBox32.Location = New System.Drawing.Point(285, 120)
        Me.RichTextBox32.MaxLength = 32767
        Me.RichTextBox32.Multiline = False
        Me.RichTextBox32.Name = "RichTextBox32"
        Me.RichTextBox32.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox32.TabIndex = 15
        Me.RichTextBox32.Text = ""
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.Label94)
        Me.GroupBox17.Controls.Add(Me.Label62)
        Me.GroupBox17.Controls.Add(Me.Label64)
        Me.GroupBox17.Controls.Add(Me.Label63)
        Me.GroupBox17.Controls.Add(Me.Label61)
        Me.GroupBox17.Controls.Add(Me.Label60)
        Me.GroupBox17.Controls.Add(Me.Label59)
        Me.GroupBox17.Controls.Add(Me.Label58)
        Me.GroupBox17.Controls.Add(Me.Label57)
        Me.GroupBox17.Location = New System.Drawing.Point(6, 223)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(544, 93)
        Me.GroupBox17.TabIndex = 58
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Click, to insert a macro message at cursor possition"
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.BackColor = System.Drawing.Color.Yellow
        Me.Label94.Location = New System.Drawing.Point(430, 70)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(57, 12)
        Me.Label94.TabIndex = 67
        Me.Label94.Text = "%Rig_Info%"
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.BackColor = System.Drawing.Color.Yellow
        Me.Label62.Location = New System.Drawing.Point(10, 70)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(88, 12)
        Me.Label62.TabIndex = 66
        Me.Label62.Text = "%name_qrz_com%"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.BackColor = System.Drawing.Color.Yellow
        Me.Label64.Location = New System.Drawing.Point(290, 70)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(101, 12)
        Me.Label64.TabIndex = 65
        Me.Label64.Text = "%address_qrz_com%"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.BackColor = System.Drawing.Color.Yellow
        Me.Label63.Location = New System.Drawing.Point(150, 70)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(77, 12)
        Me.Label63.TabIndex = 64
        Me.Label63.Text = "%qth_qrz_com%"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.BackColor = System.Drawing.Color.Yellow
        Me.Label61.Location = New System.Drawing.Point(430, 50)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(70, 12)
        Me.Label61.TabIndex = 63
        Me.Label61.Text = "%prop_mode%"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.BackColor = System.Drawing.Color.Yellow
        Me.Label60.Location = New System.Drawing.Point(290, 50)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(59, 12)
        Me.Label60.TabIndex = 62
        Me.Label60.Text = "%operator%"
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.BackColor = System.Drawing.Color.Yellow
        Me.Label59.Location = New System.Drawing.Point(150, 50)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(63, 12)
        Me.Label59.TabIndex = 59
        Me.Label59.Text = "%comment%"
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.BackColor = System.Drawing.Color.Yellow
        Me.Label58.Location = New System.Drawing.Point(10, 50)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(49, 12)
        Me.Label58.TabIndex = 57
        Me.Label58.Text = "%tx_pwr%"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(10, 15)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(207, 24)
        Me.Label57.TabIndex = 56
        Me.Label57.Text = "1. First, click insert position." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2. Then, click following macro message" &
    "."
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox18)
        Me.TabPage2.Controls.Add(Me.GroupBox19)
        Me.TabPage2.Location = New System.Drawing.Point(4, 25)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(568, 331)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Decoder"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.CheckBox33)
        Me.GroupBox18.Controls.Add(Me.CheckBox31)
        Me.GroupBox18.Controls.Add(Me.CheckBox32)
        Me.GroupBox18.Controls.Add(Me.TextBox16)
        Me.GroupBox18.Controls.Add(Me.TextBox15)
        Me.GroupBox18.Controls.Add(Me.Button7)
        Me.GroupBox18.Controls.Add(Me.Label19)
        Me.GroupBox18.Controls.Add(Me.TextBox12)
        Me.GroupBox18.Controls.Add(Me.TextBox11)
        Me.GroupBox18.Controls.Add(Me.Label8)
        Me.GroupBox18.Controls.Add(Me.TextBox5)
        Me.GroupBox18.Controls.Add(Me.Button2)
        Me.GroupBox18.Controls.Add(Me.Label9)
        Me.GroupBox18.Controls.Add(Me.TextBox6)
        Me.GroupBox18.Controls.Add(Me.Button3)
        Me.GroupBox18.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(556, 139)
        Me.GroupBox18.TabIndex = 20
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Decoder JT65's"
        '
        'CheckBox33
        '
        Me.CheckBox33.AutoSize = True
        Me.CheckBox33.Location = New System.Drawing.Point(6, 106)
        Me.CheckBox33.Name = "CheckBox33"
        Me.CheckBox33.Size = New System.Drawing.Size(76, 16)
        Me.CheckBox33.TabIndex = 104
        Me.CheckBox33.Text = "Decoder 3"
        Me.CheckBox33.UseVisualStyleBackColor = True
        '
        'CheckBox31
        '
        Me.CheckBox31.AutoSize = True
        Me.CheckBox31.Location = New System.Drawing.Point(6, 33)
        Me.CheckBox31.Name = "CheckBox31"
        Me.CheckBox31.Size = New System.Drawing.Size(76, 16)
        Me.CheckBox31.TabIndex = 103
        Me.CheckBox31.Text = "Decoder 1"
        Me.CheckBox31.UseVisualStyleBackColor = True
        '
        'CheckBox32
        '
        Me.CheckBox32.AutoSize = True
        Me.CheckBox32.Location = New System.Drawing.Point(6, 69)
        Me.CheckBox32.Name = "CheckBox32"
        Me.CheckBox32.Size = New System.Drawing.Size(76, 16)
        Me.CheckBox32.TabIndex = 102
        Me.CheckBox32.Text = "Decoder 2"
        Me.CheckBox32.UseVisualStyleBackColor = True
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(88, 103)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(150, 19)
        Me.TextBox16.TabIndex = 97
        Me.TextBox16.Text = "HQX-Ed Log Data"
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(250, 104)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(274, 19)
        Me.TextBox15.TabIndex = 98
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(530, 103)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(20, 19)
        Me.Button7.TabIndex = 99
        Me.Button7.Text = "...."
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(248, 89)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(225, 12)
        Me.Label19.TabIndex = 101
        Me.Label19.Text = "File Path of JT65-Log.sqlite (HQX-Edition)"
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(88, 67)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(150, 19)
        Me.TextBox12.TabIndex = 88
        Me.TextBox12.Text = "WSJT Log Data"
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(88, 30)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(150, 19)
        Me.TextBox11.TabIndex = 87
        Me.TextBox11.Text = "JT65-HF Log Data"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(248, 15)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(193, 12)
        Me.Label8.TabIndex = 93
        Me.Label8.Text = "File Path of jt65hf_log.adi (JT65-HF)"
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(250, 30)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(274, 19)
        Me.TextBox5.TabIndex = 89
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(530, 30)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(20, 19)
        Me.Button2.TabIndex = 91
        Me.Button2.Text = "...."
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(248, 52)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(234, 12)
        Me.Label9.TabIndex = 94
        Me.Label9.Text = "File Path of WSJT.LOG and ALL.TXT (WSJT)"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(250, 67)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(274, 19)
        Me.TextBox6.TabIndex = 90
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(530, 67)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(20, 19)
        Me.Button3.TabIndex = 92
        Me.Button3.Text = "...."
        Me.Button3.UseVisualStyleBackColor = True
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.CheckBox11)
        Me.GroupBox19.Controls.Add(Me.CheckBox10)
        Me.GroupBox19.Controls.Add(Me.CheckBox9)
        Me.GroupBox19.Controls.Add(Me.CheckBox21)
        Me.GroupBox19.Controls.Add(Me.CheckBox14)
        Me.GroupBox19.Controls.Add(Me.CheckBox16)
        Me.GroupBox19.Controls.Add(Me.CheckBox12)
        Me.GroupBox19.Controls.Add(Me.CheckBox13)
        Me.GroupBox19.Location = New System.Drawing.Point(6, 151)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(556, 70)
        Me.GroupBox19.TabIndex = 19
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "Decoder Option"
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.Location = New System.Drawing.Point(225, 18)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(75, 16)
        Me.CheckBox11.TabIndex = 83
        Me.CheckBox11.Text = "Remarks2"
        Me.CheckBox11.UseVisualStyleBackColor = True
        '
        'CheckBox10
        '
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.Location = New System.Drawing.Point(144, 18)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(75, 16)
        Me.CheckBox10.TabIndex = 82
        Me.CheckBox10.Text = "Remarks1"
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Location = New System.Drawing.Point(8, 18)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(130, 16)
        Me.CheckBox9.TabIndex = 81
        Me.CheckBox9.Text = "Use Decoder Record"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'CheckBox21
        '
        Me.CheckBox21.AutoSize = True
        Me.CheckBox21.Location = New System.Drawing.Point(380, 40)
        Me.CheckBox21.Name = "CheckBox21"
        Me.CheckBox21.Size = New System.Drawing.Size(55, 16)
        Me.CheckBox21.TabIndex = 79
        Me.CheckBox21.Text = "Use S"
        Me.CheckBox21.UseVisualStyleBackColor = True
        '
        'CheckBox14
        '
        Me.CheckBox14.AutoSize = True
        Me.CheckBox14.Location = New System.Drawing.Point(308, 40)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.Size = New System.Drawing.Size(43, 16)
        Me.CheckBox14.TabIndex = 77
        Me.CheckBox14.Text = "End"
        Me.CheckBox14.UseVisualStyleBackColor = True
        '
        'CheckBox16
        '
        Me.CheckBox16.AutoSize = True
        Me.CheckBox16.Location = New System.Drawing.Point(144, 40)
        Me.CheckBox16.Name = "CheckBox16"
        Me.CheckBox16.Size = New System.Drawing.Size(52, 16)
        Me.CheckBox16.TabIndex = 72
        Me.CheckBox16.Text = "SubM"
        Me.CheckBox16.UseVisualStyleBackColor = True
        '
        'CheckBox12
        '
        Me.CheckBox12.AutoSize = True
        Me.CheckBox12.Location = New System.Drawing.Point(225, 40)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Size = New System.Drawing.Size(49, 16)
        Me.CheckBox12.TabIndex = 70
        Me.CheckBox12.Text = "Fcnv"
        Me.CheckBox12.UseVisualStyleBackColor = True
        '
        'CheckBox13
        '
        Me.CheckBox13.AutoSize = True
        Me.CheckBox13.Location = New System.Drawing.Point(8, 40)
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.Size = New System.Drawing.Size(124, 16)
        Me.CheckBox13.TabIndex = 55
        Me.CheckBox13.Text = "kHz(Cut under kHz)"
        Me.CheckBox13.UseVisualStyleBackColor = True
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox5)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 25)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(568, 331)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Basic"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.CheckBox29)
        Me.GroupBox5.Controls.Add(Me.CheckBox15)
        Me.GroupBox5.Controls.Add(Me.Label5)
        Me.GroupBox5.Controls.Add(Me.ComboBox2)
        Me.GroupBox5.Controls.Add(Me.Button4)
        Me.GroupBox5.Controls.Add(Me.CheckBox8)
        Me.GroupBox5.Controls.Add(Me.TextBox10)
        Me.GroupBox5.Controls.Add(Me.TextBox9)
        Me.GroupBox5.Controls.Add(Me.TextBox8)
        Me.GroupBox5.Controls.Add(Me.Label13)
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Controls.Add(Me.Label11)
        Me.GroupBox5.Controls.Add(Me.Label7)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(556, 98)
        Me.GroupBox5.TabIndex = 32
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Basic Settings"
        '
        'CheckBox29
        '
        Me.CheckBox29.AutoSize = True
        Me.CheckBox29.Location = New System.Drawing.Point(246, 76)
        Me.CheckBox29.Name = "CheckBox29"
        Me.CheckBox29.Size = New System.Drawing.Size(118, 16)
        Me.CheckBox29.TabIndex = 60
        Me.CheckBox29.Text = "Use Hamlog DC12"
        Me.CheckBox29.UseVisualStyleBackColor = True
        '
        'CheckBox15
        '
        Me.CheckBox15.AutoSize = True
        Me.CheckBox15.Location = New System.Drawing.Point(246, 54)
        Me.CheckBox15.Name = "CheckBox15"
        Me.CheckBox15.Size = New System.Drawing.Size(89, 16)
        Me.CheckBox15.TabIndex = 3
        Me.CheckBox15.Text = "EntitySearch"
        Me.CheckBox15.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(219, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(22, 12)
        Me.Label5.TabIndex = 57
        Me.Label5.Text = "Set"
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Location = New System.Drawing.Point(6, 30)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(209, 20)
        Me.ComboBox2.TabIndex = 0
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(221, 30)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(19, 19)
        Me.Button4.TabIndex = 1
        Me.Button4.Text = "...."
        Me.Button4.UseVisualStyleBackColor = True
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Location = New System.Drawing.Point(246, 32)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(108, 16)
        Me.CheckBox8.TabIndex = 2
        Me.CheckBox8.Text = "AutoTasktray-In"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(494, 30)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(56, 19)
        Me.TextBox10.TabIndex = 6
        Me.TextBox10.Text = "1500"
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(432, 30)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(56, 19)
        Me.TextBox9.TabIndex = 5
        Me.TextBox9.Text = "100"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(370, 30)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(56, 19)
        Me.TextBox8.TabIndex = 4
        Me.TextBox8.Text = "1000"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(493, 15)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(58, 12)
        Me.Label13.TabIndex = 41
        Me.Label13.Text = "QthSearch"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(430, 15)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(57, 12)
        Me.Label12.TabIndex = 40
        Me.Label12.Text = "KeyStroke"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(368, 15)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(58, 12)
        Me.Label11.TabIndex = 39
        Me.Label11.Text = "LogSearch"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(144, 12)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "My Call _ My GL _ Location"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CheckBox7)
        Me.GroupBox3.Controls.Add(Me.CheckBox4)
        Me.GroupBox3.Controls.Add(Me.CheckBox5)
        Me.GroupBox3.Controls.Add(Me.CheckBox6)
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 110)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(280, 121)
        Me.GroupBox3.TabIndex = 27
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Az and Distance"
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Location = New System.Drawing.Point(196, 40)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(75, 16)
        Me.CheckBox7.TabIndex = 2
        Me.CheckBox7.Text = "Remarks2"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(6, 18)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(132, 16)
        Me.CheckBox4.TabIndex = 20
        Me.CheckBox4.Text = "Use Az and Distance"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(26, 40)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(47, 16)
        Me.CheckBox5.TabIndex = 0
        Me.CheckBox5.Text = "QTH"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(112, 40)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(75, 16)
        Me.CheckBox6.TabIndex = 1
        Me.CheckBox6.Text = "Remarks1"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 62)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(265, 39)
        Me.GroupBox4.TabIndex = 16
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Current Text"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(9, 18)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(93, 12)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Az=359 39,999km"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Controls.Add(Me.CheckBox2)
        Me.GroupBox1.Controls.Add(Me.CheckBox3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Location = New System.Drawing.Point(292, 110)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(270, 121)
        Me.GroupBox1.TabIndex = 24
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Contest Counter"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(6, 18)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(88, 16)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "Use Counter"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(108, 18)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(75, 16)
        Me.CheckBox2.TabIndex = 1
        Me.CheckBox2.Text = "Remarks1"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(185, 18)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(75, 16)
        Me.CheckBox3.TabIndex = 2
        Me.CheckBox3.Text = "Remarks2"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Prefix"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(6, 52)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(96, 19)
        Me.TextBox1.TabIndex = 3
        Me.TextBox1.Text = "DQP_WSJT-"
        '
        'ComboBox1
        '
        Me.ComboBox1.ForeColor = System.Drawing.SystemColors.WindowFrame
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"1", "2", "3", "4", "5"})
        Me.ComboBox1.Location = New System.Drawing.Point(108, 52)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ComboBox1.Size = New System.Drawing.Size(71, 20)
        Me.ComboBox1.TabIndex = 4
        Me.ComboBox1.Text = "3"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(106, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(43, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Figures"
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(185, 52)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(71, 19)
        Me.TextBox2.TabIndex = 5
        Me.TextBox2.Text = "0"
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(183, 37)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 12)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Current Count"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 77)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(250, 39)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Current Text"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(86, 12)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "DQP_WSJT-001"
        '
        'TabControl1
        '
        Me.TabControl1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(576, 360)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox6)
        Me.TabPage3.Location = New System.Drawing.Point(4, 25)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(568, 331)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Dec. Ext."
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox6.Controls.Add(Me.Label96)
        Me.GroupBox6.Controls.Add(Me.TextBox42)
        Me.GroupBox6.Controls.Add(Me.CheckBox40)
        Me.GroupBox6.Controls.Add(Me.CheckBox39)
        Me.GroupBox6.Controls.Add(Me.CheckBox38)
        Me.GroupBox6.Controls.Add(Me.CheckBox37)
        Me.GroupBox6.Controls.Add(Me.CheckBox36)
        Me.GroupBox6.Controls.Add(Me.CheckBox35)
        Me.GroupBox6.Controls.Add(Me.CheckBox34)
        Me.GroupBox6.Controls.Add(Me.Button14)
        Me.GroupBox6.Controls.Add(Me.TextBox40)
        Me.GroupBox6.Controls.Add(Me.Label27)
        Me.GroupBox6.Controls.Add(Me.TextBox41)
        Me.GroupBox6.Controls.Add(Me.Button13)
        Me.GroupBox6.Controls.Add(Me.TextBox39)
        Me.GroupBox6.Controls.Add(Me.Label65)
        Me.GroupBox6.Controls.Add(Me.TextBox38)
        Me.GroupBox6.Controls.Add(Me.TextBox19)
        Me.GroupBox6.Controls.Add(Me.Button10)
        Me.GroupBox6.Controls.Add(Me.TextBox18)
        Me.GroupBox6.Controls.Add(Me.Label29)
        Me.GroupBox6.Controls.Add(Me.Label25)
        Me.GroupBox6.Controls.Add(Me.Button9)
        Me.GroupBox6.Controls.Add(Me.TextBox17)
        Me.GroupBox6.Controls.Add(Me.TextBox7)
        Me.GroupBox6.Controls.Add(Me.Button8)
        Me.GroupBox6.Controls.Add(Me.TextBox3)
        Me.GroupBox6.Controls.Add(Me.TextBox4)
        Me.GroupBox6.Controls.Add(Me.Label24)
        Me.GroupBox6.Controls.Add(Me.TextBox14)
        Me.GroupBox6.Controls.Add(Me.Button6)
        Me.GroupBox6.Controls.Add(Me.TextBox13)
        Me.GroupBox6.Controls.Add(Me.Label17)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(556, 283)
        Me.GroupBox6.TabIndex = 22
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Decoder FT8's"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(250, 253)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(120, 19)
        Me.NumericUpDown1.TabIndex = 115
        Me.NumericUpDown1.Value = New Decimal(New Integer() {2333, 0, 0, 0})
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(248, 237)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(52, 12)
        Me.Label96.TabIndex = 113
        Me.Label96.Text = "UDP port"
        '
        'TextBox42
        '
        Me.TextBox42.Location = New System.Drawing.Point(88, 252)
        Me.TextBox42.Name = "TextBox42"
        Me.TextBox42.Size = New System.Drawing.Size(150, 19)
        Me.TextBox42.TabIndex = 112
        Me.TextBox42.Text = "UDP Log Data"
        '
        'CheckBox40
        '
        Me.CheckBox40.AutoSize = True
        Me.CheckBox40.Location = New System.Drawing.Point(6, 255)
        Me.CheckBox40.Name = "CheckBox40"
        Me.CheckBox40.Size = New System.Drawing.Size(82, 16)
        Me.CheckBox40.TabIndex = 111
        Me.CheckBox40.Text = "Decoder 10"
        Me.CheckBox40.UseVisualStyleBackColor = True
        '
        'CheckBox39
        '
        Me.CheckBox39.AutoSize = True
        Me.CheckBox39.Location = New System.Drawing.Point(6, 217)
        Me.CheckBox39.Name = "CheckBox39"
        Me.CheckBox39.Size = New System.Drawing.Size(76, 16)
        Me.CheckBox39.TabIndex = 110
        Me.CheckBox39.Text = "Decoder 9"
        Me.CheckBox39.UseVisualStyleBackColor = True
        '
        'CheckBox38
        '
        Me.CheckBox38.AutoSize = True
        Me.CheckBox38.Location = New System.Drawing.Point(6, 180)
        Me.CheckBox38.Name = "CheckBox38"
        Me.CheckBox38.Size = New System.Drawing.Size(76, 16)
        Me.CheckBox38.TabIndex = 109
        Me.CheckBox38.Text = "Decoder 8"
        Me.CheckBox38.UseVisualStyleBackColor = True
        '
        'CheckBox37
        '
        Me.CheckBox37.AutoSize = True
        Me.CheckBox37.Location = New System.Drawing.Point(6, 143)
        Me.CheckBox37.Name = "CheckBox37"
        Me.CheckBox37.Size = New System.Drawing.Size(76, 16)
        Me.CheckBox37.TabIndex = 108
        Me.CheckBox37.Text = "Decoder 7"
        Me.CheckBox37.UseVisualStyleBackColor = True
        '
        'CheckBox36
        '
        Me.CheckBox36.AutoSize = True
        Me.CheckBox36.Location = New System.Drawing.Point(6, 106)
        Me.CheckBox36.Name = "CheckBox36"
        Me.CheckBox36.Size = New System.Drawing.Size(76, 16)
        Me.CheckBox36.TabIndex = 107
        Me.CheckBox36.Text = "Decoder 6"
        Me.CheckBox36.UseVisualStyleBackColor = True
        '
        'CheckBox35
        '
        Me.CheckBox35.AutoSize = True
        Me.CheckBox35.Location = New System.Drawing.Point(6, 69)
        Me.CheckBox35.Name = "CheckBox35"
        Me.CheckBox35.Size = New System.Drawing.Size(76, 16)
        Me.CheckBox35.TabIndex = 106
        Me.CheckBox35.Text = "Decoder 5"
        Me.CheckBox35.UseVisualStyleBackColor = True
        '
        'CheckBox34
        '
        Me.CheckBox34.AutoSize = True
        Me.CheckBox34.Location = New System.Drawing.Point(6, 32)
        Me.CheckBox34.Name = "CheckBox34"
        Me.CheckBox34.Size = New System.Drawing.Size(76, 16)
        Me.CheckBox34.TabIndex = 105
        Me.CheckBox34.Text = "Decoder 4"
        Me.CheckBox34.UseVisualStyleBackColor = True
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(530, 215)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(20, 19)
        Me.Button14.TabIndex = 91
        Me.Button14.Text = "...."
        Me.Button14.UseVisualStyleBackColor = True
        '
        'TextBox40
        '
        Me.TextBox40.Location = New System.Drawing.Point(88, 215)
        Me.TextBox40.Name = "TextBox40"
        Me.TextBox40.Size = New System.Drawing.Size(150, 19)
        Me.TextBox40.TabIndex = 89
        Me.TextBox40.Text = "JS8Call Log Data"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(248, 200)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(190, 12)
        Me.Label27.TabIndex = 88
        Me.Label27.Text = "File Path of js8call_log.adi (JS8Call)"
        '
        'TextBox41
        '
        Me.TextBox41.Location = New System.Drawing.Point(250, 215)
        Me.TextBox41.Name = "TextBox41"
        Me.TextBox41.Size = New System.Drawing.Size(274, 19)
        Me.TextBox41.TabIndex = 87
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(530, 178)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(20, 19)
        Me.Button13.TabIndex = 81
        Me.Button13.Text = "...."
        Me.Button13.UseVisualStyleBackColor = True
        '
        'TextBox39
        '
        Me.TextBox39.Location = New System.Drawing.Point(88, 178)
        Me.TextBox39.Name = "TextBox39"
        Me.TextBox39.Size = New System.Drawing.Size(150, 19)
        Me.TextBox39.TabIndex = 79
        Me.TextBox39.Text = "JTAlert Log Data"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(248, 163)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(152, 12)
        Me.Label65.TabIndex = 78
        Me.Label65.Text = "File Path of log.adi (JTAlert)"
        '
        'TextBox38
        '
        Me.TextBox38.Location = New System.Drawing.Point(250, 178)
        Me.TextBox38.Name = "TextBox38"
        Me.TextBox38.Size = New System.Drawing.Size(274, 19)
        Me.TextBox38.TabIndex = 77
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(88, 141)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(150, 19)
        Me.TextBox19.TabIndex = 6
        Me.TextBox19.Text = "MSHV2 Log Data"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(530, 141)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(20, 19)
        Me.Button10.TabIndex = 20
        Me.Button10.Text = "...."
        Me.Button10.UseVisualStyleBackColor = True
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(250, 141)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(274, 19)
        Me.TextBox18.TabIndex = 13
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(248, 126)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(187, 12)
        Me.Label29.TabIndex = 70
        Me.Label29.Text = "File Path of mshvlog.edim (MSHV2)"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(248, 89)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(181, 12)
        Me.Label25.TabIndex = 65
        Me.Label25.Text = "File Path of mshvlog.edim (MSHV)"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(530, 104)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(20, 19)
        Me.Button9.TabIndex = 19
        Me.Button9.Text = "...."
        Me.Button9.UseVisualStyleBackColor = True
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(250, 104)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(274, 19)
        Me.TextBox17.TabIndex = 12
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(88, 104)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(150, 19)
        Me.TextBox7.TabIndex = 5
        Me.TextBox7.Text = "MSHV Log Data"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(530, 67)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(20, 19)
        Me.Button8.TabIndex = 18
        Me.Button8.Text = "...."
        Me.Button8.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(88, 67)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(150, 19)
        Me.TextBox3.TabIndex = 4
        Me.TextBox3.Text = "JTDX Log Data"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(250, 67)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(274, 19)
        Me.TextBox4.TabIndex = 11
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(248, 52)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(173, 12)
        Me.Label24.TabIndex = 57
        Me.Label24.Text = "File Path of wsjtx_log.adi (JTDX)"
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(88, 30)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(150, 19)
        Me.TextBox14.TabIndex = 2
        Me.TextBox14.Text = "WSJT-X Log Data"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(530, 30)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(20, 19)
        Me.Button6.TabIndex = 16
        Me.Button6.Text = "...."
        Me.Button6.UseVisualStyleBackColor = True
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(250, 30)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(274, 19)
        Me.TextBox13.TabIndex = 9
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(248, 15)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(187, 12)
        Me.Label17.TabIndex = 46
        Me.Label17.Text = "File Path of wsjtx_log.adi (WSJT-X)"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox7)
        Me.TabPage4.Location = New System.Drawing.Point(4, 25)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(568, 331)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Remarks"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.Label31)
        Me.GroupBox7.Controls.Add(Me.RichTextBox16)
        Me.GroupBox7.Controls.Add(Me.Label32)
        Me.GroupBox7.Controls.Add(Me.RichTextBox15)
        Me.GroupBox7.Controls.Add(Me.Label33)
        Me.GroupBox7.Controls.Add(Me.RichTextBox14)
        Me.GroupBox7.Controls.Add(Me.Label34)
        Me.GroupBox7.Controls.Add(Me.RichTextBox13)
        Me.GroupBox7.Controls.Add(Me.GroupBox8)
        Me.GroupBox7.Controls.Add(Me.RichTextBox12)
        Me.GroupBox7.Controls.Add(Me.RichTextBox1)
        Me.GroupBox7.Controls.Add(Me.RichTextBox11)
        Me.GroupBox7.Controls.Add(Me.RichTextBox2)
        Me.GroupBox7.Controls.Add(Me.RichTextBox10)
        Me.GroupBox7.Controls.Add(Me.RichTextBox3)
        Me.GroupBox7.Controls.Add(Me.RichTextBox9)
        Me.GroupBox7.Controls.Add(Me.RichTextBox4)
        Me.GroupBox7.Controls.Add(Me.RichTextBox8)
        Me.GroupBox7.Controls.Add(Me.RichTextBox5)
        Me.GroupBox7.Controls.Add(Me.RichTextBox7)
        Me.GroupBox7.Controls.Add(Me.RichTextBox6)
        Me.GroupBox7.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(556, 322)
        Me.GroupBox7.TabIndex = 1
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Remarks"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(6, 15)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(136, 12)
        Me.Label31.TabIndex = 1
        Me.Label31.Text = "Remarks1 (List1=Default)"
        '
        'RichTextBox16
        '
        Me.RichTextBox16.Location = New System.Drawing.Point(285, 189)
        Me.RichTextBox16.MaxLength = 32767
        Me.RichTextBox16.Multiline = False
        Me.RichTextBox16.Name = "RichTextBox16"
        Me.RichTextBox16.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox16.TabIndex = 19
        Me.RichTextBox16.Text = ""
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(6, 66)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(124, 12)
        Me.Label32.TabIndex = 54
        Me.Label32.Text = "Remarks1 (List2-List8)"
        '
        'RichTextBox15
        '
        Me.RichTextBox15.Location = New System.Drawing.Point(285, 171)
        Me.RichTextBox15.MaxLength = 32767
        Me.RichTextBox15.Multiline = False
        Me.RichTextBox15.Name = "RichTextBox15"
        Me.RichTextBox15.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox15.TabIndex = 14
        Me.RichTextBox15.Text = ""
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(283, 15)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(136, 12)
        Me.Label33.TabIndex = 56
        Me.Label33.Text = "Remarks2 (List1=Default)"
        '
        'RichTextBox14
        '
        Me.RichTextBox14.Location = New System.Drawing.Point(285, 153)
        Me.RichTextBox14.MaxLength = 32767
        Me.RichTextBox14.Multiline = False
        Me.RichTextBox14.Name = "RichTextBox14"
        Me.RichTextBox14.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox14.TabIndex = 13
        Me.RichTextBox14.Text = ""
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(283, 66)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(124, 12)
        Me.Label34.TabIndex = 57
        Me.Label34.Text = "Remarks2 (List2-List8)"
        '
        'RichTextBox13
        '
        Me.RichTextBox13.Location = New System.Drawing.Point(285, 135)
        Me.RichTextBox13.MaxLength = 32767
        Me.RichTextBox13.Multiline = False
        Me.RichTextBox13.Name = "RichTextBox13"
        Me.RichTextBox13.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox13.TabIndex = 12
        Me.RichTextBox13.Text = ""
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label93)
        Me.GroupBox8.Controls.Add(Me.Label54)
        Me.GroupBox8.Controls.Add(Me.Label53)
        Me.GroupBox8.Controls.Add(Me.Label52)
        Me.GroupBox8.Controls.Add(Me.Label35)
        Me.GroupBox8.Controls.Add(Me.Label36)
        Me.GroupBox8.Controls.Add(Me.Label39)
        Me.GroupBox8.Controls.Add(Me.Label37)
        Me.GroupBox8.Controls.Add(Me.Label38)
        Me.GroupBox8.Location = New System.Drawing.Point(6, 223)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(544, 93)
        Me.GroupBox8.TabIndex = 16
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Click, to insert a macro message at cursor possition"
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.BackColor = System.Drawing.Color.Yellow
        Me.Label93.Location = New System.Drawing.Point(430, 70)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(57, 12)
        Me.Label93.TabIndex = 40
        Me.Label93.Text = "%Rig_Info%"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.BackColor = System.Drawing.Color.Yellow
        Me.Label54.Location = New System.Drawing.Point(290, 70)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(101, 12)
        Me.Label54.TabIndex = 39
        Me.Label54.Text = "%address_qrz_com%"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.BackColor = System.Drawing.Color.Yellow
        Me.Label53.Location = New System.Drawing.Point(150, 70)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(77, 12)
        Me.Label53.TabIndex = 38
        Me.Label53.Text = "%qth_qrz_com%"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.BackColor = System.Drawing.Color.Yellow
        Me.Label52.Location = New System.Drawing.Point(10, 70)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(88, 12)
        Me.Label52.TabIndex = 37
        Me.Label52.Text = "%name_qrz_com%"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(10, 15)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(207, 24)
        Me.Label35.TabIndex = 36
        Me.Label35.Text = "1. First, click insert position." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2. Then, click following macro message" &
    "."
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Yellow
        Me.Label36.Location = New System.Drawing.Point(10, 50)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(49, 12)
        Me.Label36.TabIndex = 32
        Me.Label36.Text = "%tx_pwr%"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.BackColor = System.Drawing.Color.Yellow
        Me.Label39.Location = New System.Drawing.Point(430, 50)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(70, 12)
        Me.Label39.TabIndex = 35
        Me.Label39.Text = "%prop_mode%"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.BackColor = System.Drawing.Color.Yellow
        Me.Label37.Location = New System.Drawing.Point(150, 50)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(63, 12)
        Me.Label37.TabIndex = 33
        Me.Label37.Text = "%comment%"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.BackColor = System.Drawing.Color.Yellow
        Me.Label38.Location = New System.Drawing.Point(290, 50)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(59, 12)
        Me.Label38.TabIndex = 34
        Me.Label38.Text = "%operator%"
        '
        'RichTextBox12
        '
        Me.RichTextBox12.Location = New System.Drawing.Point(285, 117)
        Me.RichTextBox12.MaxLength = 32767
        Me.RichTextBox12.Multiline = False
        Me.RichTextBox12.Name = "RichTextBox12"
        Me.RichTextBox12.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox12.TabIndex = 11
        Me.RichTextBox12.Text = ""
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Location = New System.Drawing.Point(6, 30)
        Me.RichTextBox1.MaxLength = 32767
        Me.RichTextBox1.Multiline = False
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox1.TabIndex = 0
        Me.RichTextBox1.Text = ""
        '
        'RichTextBox11
        '
        Me.RichTextBox11.Location = New System.Drawing.Point(285, 99)
        Me.RichTextBox11.MaxLength = 32767
        Me.RichTextBox11.Multiline = False
        Me.RichTextBox11.Name = "RichTextBox11"
        Me.RichTextBox11.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox11.TabIndex = 10
        Me.RichTextBox11.Text = ""
        '
        'RichTextBox2
        '
        Me.RichTextBox2.Location = New System.Drawing.Point(6, 81)
        Me.RichTextBox2.MaxLength = 32767
        Me.RichTextBox2.Multiline = False
        Me.RichTextBox2.Name = "RichTextBox2"
        Me.RichTextBox2.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox2.TabIndex = 1
        Me.RichTextBox2.Text = ""
        '
        'RichTextBox10
        '
        Me.RichTextBox10.Location = New System.Drawing.Point(285, 81)
        Me.RichTextBox10.MaxLength = 32767
        Me.RichTextBox10.Multiline = False
        Me.RichTextBox10.Name = "RichTextBox10"
        Me.RichTextBox10.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox10.TabIndex = 9
        Me.RichTextBox10.Text = ""
        '
        'RichTextBox3
        '
        Me.RichTextBox3.Location = New System.Drawing.Point(6, 99)
        Me.RichTextBox3.MaxLength = 32767
        Me.RichTextBox3.Multiline = False
        Me.RichTextBox3.Name = "RichTextBox3"
        Me.RichTextBox3.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox3.TabIndex = 2
        Me.RichTextBox3.Text = ""
        '
        'RichTextBox9
        '
        Me.RichTextBox9.Location = New System.Drawing.Point(285, 30)
        Me.RichTextBox9.MaxLength = 32767
        Me.RichTextBox9.Multiline = False
        Me.RichTextBox9.Name = "RichTextBox9"
        Me.RichTextBox9.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox9.TabIndex = 8
        Me.RichTextBox9.Text = ""
        '
        'RichTextBox4
        '
        Me.RichTextBox4.Location = New System.Drawing.Point(6, 117)
        Me.RichTextBox4.MaxLength = 32767
        Me.RichTextBox4.Multiline = False
        Me.RichTextBox4.Name = "RichTextBox4"
        Me.RichTextBox4.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox4.TabIndex = 3
        Me.RichTextBox4.Text = ""
        '
        'RichTextBox8
        '
        Me.RichTextBox8.Location = New System.Drawing.Point(6, 189)
        Me.RichTextBox8.MaxLength = 32767
        Me.RichTextBox8.Multiline = False
        Me.RichTextBox8.Name = "RichTextBox8"
        Me.RichTextBox8.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox8.TabIndex = 7
        Me.RichTextBox8.Text = ""
        '
        'RichTextBox5
        '
        Me.RichTextBox5.Location = New System.Drawing.Point(6, 135)
        Me.RichTextBox5.MaxLength = 32767
        Me.RichTextBox5.Multiline = False
        Me.RichTextBox5.Name = "RichTextBox5"
        Me.RichTextBox5.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox5.TabIndex = 4
        Me.RichTextBox5.Text = ""
        '
        'RichTextBox7
        '
        Me.RichTextBox7.Location = New System.Drawing.Point(6, 171)
        Me.RichTextBox7.MaxLength = 32767
        Me.RichTextBox7.Multiline = False
        Me.RichTextBox7.Name = "RichTextBox7"
        Me.RichTextBox7.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox7.TabIndex = 6
        Me.RichTextBox7.Text = ""
        '
        'RichTextBox6
        '
        Me.RichTextBox6.Location = New System.Drawing.Point(6, 153)
        Me.RichTextBox6.MaxLength = 32767
        Me.RichTextBox6.Multiline = False
        Me.RichTextBox6.Name = "RichTextBox6"
        Me.RichTextBox6.Size = New System.Drawing.Size(265, 19)
        Me.RichTextBox6.TabIndex = 5
        Me.RichTextBox6.Text = ""
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.GroupBox11)
        Me.TabPage7.Location = New System.Drawing.Point(4, 25)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(568, 331)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "Weblog"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.CheckBox45)
        Me.GroupBox11.Controls.Add(Me.Label50)
        Me.GroupBox11.Controls.Add(Me.TextBox34)
        Me.GroupBox11.Controls.Add(Me.Button12)
        Me.GroupBox11.Controls.Add(Me.GroupBox13)
        Me.GroupBox11.Controls.Add(Me.Button11)
        Me.GroupBox11.Controls.Add(Me.Label44)
        Me.GroupBox11.Controls.Add(Me.CheckBox24)
        Me.GroupBox11.Controls.Add(Me.TextBox26)
        Me.GroupBox11.Controls.Add(Me.ComboBox6)
        Me.GroupBox11.Controls.Add(Me.Label49)
        Me.GroupBox11.Controls.Add(Me.ComboBox3)
        Me.GroupBox11.Controls.Add(Me.Label42)
        Me.GroupBox11.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(556, 153)
        Me.GroupBox11.TabIndex = 64
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Weblog Common"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(366, 65)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(150, 12)
        Me.Label50.TabIndex = 77
        Me.Label50.Text = "Not record if this letter sets"
        '
        'TextBox34
        '
        Me.TextBox34.Location = New System.Drawing.Point(530, 62)
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Size = New System.Drawing.Size(15, 19)
        Me.TextBox34.TabIndex = 69
        Me.TextBox34.Text = "*"
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(530, 18)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(20, 19)
        Me.Button12.TabIndex = 74
        Me.Button12.Text = "...."
        Me.Button12.UseVisualStyleBackColor = True
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.Label40)
        Me.GroupBox13.Controls.Add(Me.TextBox32)
        Me.GroupBox13.Controls.Add(Me.Label43)
        Me.GroupBox13.Controls.Add(Me.TextBox29)
        Me.GroupBox13.Controls.Add(Me.TextBox25)
        Me.GroupBox13.Controls.Add(Me.Label47)
        Me.GroupBox13.Location = New System.Drawing.Point(6, 87)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(544, 58)
        Me.GroupBox13.TabIndex = 76
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Multiple membership and uploaded letter of Weblogs"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(277, 40)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(267, 12)
        Me.Label40.TabIndex = 77
        Me.Label40.Text = "*: Member for left letter, nonmember for right letter"
        '
        'TextBox32
        '
        Me.TextBox32.Location = New System.Drawing.Point(523, 18)
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New System.Drawing.Size(15, 19)
        Me.TextBox32.TabIndex = 73
        Me.TextBox32.Text = "$"
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(373, 21)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(123, 12)
        Me.Label43.TabIndex = 63
        Me.Label43.Text = "Uploaded 2 or more   *"
        '
        'TextBox29
        '
        Me.TextBox29.Location = New System.Drawing.Point(132, 18)
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(15, 19)
        Me.TextBox29.TabIndex = 70
        Me.TextBox29.Text = "#"
        '
        'TextBox25
        '
        Me.TextBox25.Location = New System.Drawing.Point(502, 18)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(15, 19)
        Me.TextBox25.TabIndex = 62
        Me.TextBox25.Text = "#"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(6, 21)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(116, 12)
        Me.Label47.TabIndex = 69
        Me.Label47.Text = "Member of 2 or more "
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(328, 43)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(20, 19)
        Me.Button11.TabIndex = 66
        Me.Button11.Text = "...."
        Me.Button11.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(10, 46)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(97, 12)
        Me.Label44.TabIndex = 64
        Me.Label44.Text = "File Path of TQSL"
        '
        'CheckBox24
        '
        Me.CheckBox24.AutoSize = True
        Me.CheckBox24.Location = New System.Drawing.Point(12, 21)
        Me.CheckBox24.Name = "CheckBox24"
        Me.CheckBox24.Size = New System.Drawing.Size(137, 16)
        Me.CheckBox24.TabIndex = 74
        Me.CheckBox24.Text = "Allow Internet Access"
        Me.CheckBox24.UseVisualStyleBackColor = True
        '
        'TextBox26
        '
        Me.TextBox26.Location = New System.Drawing.Point(113, 43)
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(209, 19)
        Me.TextBox26.TabIndex = 65
        '
        'ComboBox6
        '
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Items.AddRange(New Object() {"   ", "J  ", "N  "})
        Me.ComboBox6.Location = New System.Drawing.Point(479, 18)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(45, 20)
        Me.ComboBox6.TabIndex = 62
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(366, 21)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(107, 12)
        Me.Label49.TabIndex = 61
        Me.Label49.Text = "Default QSL Letters"
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Items.AddRange(New Object() {"Display 2 Sec.", "Display 5 Sec.", "Display 10 Sec.", "No display"})
        Me.ComboBox3.Location = New System.Drawing.Point(235, 17)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(113, 20)
        Me.ComboBox3.TabIndex = 60
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(174, 22)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(55, 12)
        Me.Label42.TabIndex = 42
        Me.Label42.Text = "Response"
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.GroupBox14)
        Me.TabPage8.Location = New System.Drawing.Point(4, 25)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(568, 331)
        Me.TabPage8.TabIndex = 7
        Me.TabPage8.Text = "Weblog Detail"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.GroupBox23)
        Me.GroupBox14.Controls.Add(Me.GroupBox15)
        Me.GroupBox14.Controls.Add(Me.GroupBox12)
        Me.GroupBox14.Controls.Add(Me.GroupBox10)
        Me.GroupBox14.Controls.Add(Me.GroupBox9)
        Me.GroupBox14.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(556, 319)
        Me.GroupBox14.TabIndex = 66
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Weblog Detail"
        '
        'GroupBox23
        '
        Me.GroupBox23.Controls.Add(Me.CheckBox44)
        Me.GroupBox23.Controls.Add(Me.CheckBox43)
        Me.GroupBox23.Controls.Add(Me.CheckBox41)
        Me.GroupBox23.Controls.Add(Me.CheckBox42)
        Me.GroupBox23.Location = New System.Drawing.Point(6, 242)
        Me.GroupBox23.Name = "GroupBox23"
        Me.GroupBox23.Size = New System.Drawing.Size(544, 44)
        Me.GroupBox23.TabIndex = 80
        Me.GroupBox23.TabStop = False
        Me.GroupBox23.Text = "Download membership files (AGMemberListDated.txt, lotw-user-activity.csv)"
        '
        'CheckBox44
        '
        Me.CheckBox44.AutoSize = True
        Me.CheckBox44.Location = New System.Drawing.Point(400, 18)
        Me.CheckBox44.Name = "CheckBox44"
        Me.CheckBox44.Size = New System.Drawing.Size(138, 16)
        Me.CheckBox44.TabIndex = 77
        Me.CheckBox44.Text = "Confirmation message"
        Me.CheckBox44.UseVisualStyleBackColor = True
        '
        'CheckBox43
        '
        Me.CheckBox43.AutoSize = True
        Me.CheckBox43.Location = New System.Drawing.Point(258, 18)
        Me.CheckBox43.Name = "CheckBox43"
        Me.CheckBox43.Size = New System.Drawing.Size(97, 16)
        Me.CheckBox43.TabIndex = 76
        Me.CheckBox43.Text = "Every 30 days"
        Me.CheckBox43.UseVisualStyleBackColor = True
        '
        'CheckBox41
        '
        Me.CheckBox41.AutoSize = True
        Me.CheckBox41.Location = New System.Drawing.Point(6, 18)
        Me.CheckBox41.Name = "CheckBox41"
        Me.CheckBox41.Size = New System.Drawing.Size(93, 16)
        Me.CheckBox41.TabIndex = 73
        Me.CheckBox41.Text = "Every startup"
        Me.CheckBox41.UseVisualStyleBackColor = True
        '
        'CheckBox42
        '
        Me.CheckBox42.AutoSize = True
        Me.CheckBox42.Location = New System.Drawing.Point(132, 18)
        Me.CheckBox42.Name = "CheckBox42"
        Me.CheckBox42.Size = New System.Drawing.Size(97, 16)
        Me.CheckBox42.TabIndex = 62
        Me.CheckBox42.Text = "Every 10 days"
        Me.CheckBox42.UseVisualStyleBackColor = True
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.TextBox35)
        Me.GroupBox15.Controls.Add(Me.TextBox36)
        Me.GroupBox15.Controls.Add(Me.CheckBox28)
        Me.GroupBox15.Controls.Add(Me.Label51)
        Me.GroupBox15.Controls.Add(Me.ComboBox8)
        Me.GroupBox15.Controls.Add(Me.TextBox37)
        Me.GroupBox15.Controls.Add(Me.CheckBox30)
        Me.GroupBox15.Location = New System.Drawing.Point(6, 192)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(544, 44)
        Me.GroupBox15.TabIndex = 79
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "HRDLog"
        '
        'TextBox35
        '
        Me.TextBox35.Location = New System.Drawing.Point(523, 18)
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Size = New System.Drawing.Size(15, 19)
        Me.TextBox35.TabIndex = 75
        Me.TextBox35.Text = "h"
        '
        'TextBox36
        '
        Me.TextBox36.Location = New System.Drawing.Point(502, 18)
        Me.TextBox36.Name = "TextBox36"
        Me.TextBox36.Size = New System.Drawing.Size(15, 19)
        Me.TextBox36.TabIndex = 74
        Me.TextBox36.Text = "H"
        '
        'CheckBox28
        '
        Me.CheckBox28.AutoSize = True
        Me.CheckBox28.Location = New System.Drawing.Point(432, 20)
        Me.CheckBox28.Name = "CheckBox28"
        Me.CheckBox28.Size = New System.Drawing.Size(73, 16)
        Me.CheckBox28.TabIndex = 73
        Me.CheckBox28.Text = "Upload  *"
        Me.CheckBox28.UseVisualStyleBackColor = True
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(153, 21)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(76, 12)
        Me.Label51.TabIndex = 71
        Me.Label51.Text = "Last uploaded"
        '
        'ComboBox8
        '
        Me.ComboBox8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox8.FormattingEnabled = True
        Me.ComboBox8.Items.AddRange(New Object() {"1 Month", "1 Year"})
        Me.ComboBox8.Location = New System.Drawing.Point(235, 16)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Size = New System.Drawing.Size(89, 20)
        Me.ComboBox8.TabIndex = 70
        '
        'TextBox37
        '
        Me.TextBox37.Location = New System.Drawing.Point(132, 18)
        Me.TextBox37.Name = "TextBox37"
        Me.TextBox37.Size = New System.Drawing.Size(15, 19)
        Me.TextBox37.TabIndex = 69
        Me.TextBox37.Text = "H"
        '
        'CheckBox30
        '
        Me.CheckBox30.AutoSize = True
        Me.CheckBox30.Location = New System.Drawing.Point(6, 18)
        Me.CheckBox30.Name = "CheckBox30"
        Me.CheckBox30.Size = New System.Drawing.Size(81, 16)
        Me.CheckBox30.TabIndex = 62
        Me.CheckBox30.Text = "Log Search"
        Me.CheckBox30.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.TextBox33)
        Me.GroupBox12.Controls.Add(Me.TextBox21)
        Me.GroupBox12.Controls.Add(Me.CheckBox27)
        Me.GroupBox12.Controls.Add(Me.CheckBox26)
        Me.GroupBox12.Controls.Add(Me.Label41)
        Me.GroupBox12.Controls.Add(Me.ComboBox7)
        Me.GroupBox12.Controls.Add(Me.TextBox20)
        Me.GroupBox12.Controls.Add(Me.CheckBox25)
        Me.GroupBox12.Location = New System.Drawing.Point(6, 142)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(544, 44)
        Me.GroupBox12.TabIndex = 78
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "ClubLog"
        '
        'TextBox33
        '
        Me.TextBox33.Location = New System.Drawing.Point(523, 18)
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(15, 19)
        Me.TextBox33.TabIndex = 75
        Me.TextBox33.Text = "c"
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(502, 18)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(15, 19)
        Me.TextBox21.TabIndex = 74
        Me.TextBox21.Text = "C"
        '
        'CheckBox27
        '
        Me.CheckBox27.AutoSize = True
        Me.CheckBox27.Location = New System.Drawing.Point(432, 20)
        Me.CheckBox27.Name = "CheckBox27"
        Me.CheckBox27.Size = New System.Drawing.Size(73, 16)
        Me.CheckBox27.TabIndex = 73
        Me.CheckBox27.Text = "Upload  *"
        Me.CheckBox27.UseVisualStyleBackColor = True
        '
        'CheckBox26
        '
        Me.CheckBox26.AutoSize = True
        Me.CheckBox26.Location = New System.Drawing.Point(330, 20)
        Me.CheckBox26.Name = "CheckBox26"
        Me.CheckBox26.Size = New System.Drawing.Size(99, 16)
        Me.CheckBox26.TabIndex = 72
        Me.CheckBox26.Text = "Same as eQSL"
        Me.CheckBox26.UseVisualStyleBackColor = True
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(153, 21)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(76, 12)
        Me.Label41.TabIndex = 71
        Me.Label41.Text = "Last uploaded"
        '
        'ComboBox7
        '
        Me.ComboBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.Items.AddRange(New Object() {"6 Months", "1 Year", "2 Years", "3 Years", "4 Years", "5 Years"})
        Me.ComboBox7.Location = New System.Drawing.Point(235, 16)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(89, 20)
        Me.ComboBox7.TabIndex = 70
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(132, 18)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(15, 19)
        Me.TextBox20.TabIndex = 69
        Me.TextBox20.Text = "C"
        '
        'CheckBox25
        '
        Me.CheckBox25.AutoSize = True
        Me.CheckBox25.Location = New System.Drawing.Point(6, 18)
        Me.CheckBox25.Name = "CheckBox25"
        Me.CheckBox25.Size = New System.Drawing.Size(81, 16)
        Me.CheckBox25.TabIndex = 62
        Me.CheckBox25.Text = "Log Search"
        Me.CheckBox25.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.TextBox31)
        Me.GroupBox10.Controls.Add(Me.CheckBox23)
        Me.GroupBox10.Controls.Add(Me.Label46)
        Me.GroupBox10.Controls.Add(Me.TextBox28)
        Me.GroupBox10.Controls.Add(Me.CheckBox22)
        Me.GroupBox10.Controls.Add(Me.ComboBox5)
        Me.GroupBox10.Controls.Add(Me.TextBox24)
        Me.GroupBox10.Controls.Add(Me.CheckBox19)
        Me.GroupBox10.Location = New System.Drawing.Point(6, 92)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(544, 44)
        Me.GroupBox10.TabIndex = 77
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "LoTW"
        '
        'TextBox31
        '
        Me.TextBox31.Location = New System.Drawing.Point(523, 18)
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(15, 19)
        Me.TextBox31.TabIndex = 72
        Me.TextBox31.Text = "l"
        '
        'CheckBox23
        '
        Me.CheckBox23.AutoSize = True
        Me.CheckBox23.Location = New System.Drawing.Point(330, 20)
        Me.CheckBox23.Name = "CheckBox23"
        Me.CheckBox23.Size = New System.Drawing.Size(99, 16)
        Me.CheckBox23.TabIndex = 71
        Me.CheckBox23.Text = "Same as eQSL"
        Me.CheckBox23.UseVisualStyleBackColor = True
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(153, 21)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(76, 12)
        Me.Label46.TabIndex = 68
        Me.Label46.Text = "Last uploaded"
        '
        'TextBox28
        '
        Me.TextBox28.Location = New System.Drawing.Point(132, 18)
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(15, 19)
        Me.TextBox28.TabIndex = 68
        Me.TextBox28.Text = "L"
        '
        'CheckBox22
        '
        Me.CheckBox22.AutoSize = True
        Me.CheckBox22.Location = New System.Drawing.Point(6, 20)
        Me.CheckBox22.Name = "CheckBox22"
        Me.CheckBox22.Size = New System.Drawing.Size(120, 16)
        Me.CheckBox22.TabIndex = 68
        Me.CheckBox22.Text = "Verify membership"
        Me.CheckBox22.UseVisualStyleBackColor = True
        '
        'ComboBox5
        '
        Me.ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Items.AddRange(New Object() {"6 Months", "1 Year", "2 Years", "3 Years", "4 Years", "5 Years"})
        Me.ComboBox5.Location = New System.Drawing.Point(235, 18)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(89, 20)
        Me.ComboBox5.TabIndex = 64
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(503, 18)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(15, 19)
        Me.TextBox24.TabIndex = 61
        Me.TextBox24.Text = "L"
        '
        'CheckBox19
        '
        Me.CheckBox19.AutoSize = True
        Me.CheckBox19.Location = New System.Drawing.Point(432, 20)
        Me.CheckBox19.Name = "CheckBox19"
        Me.CheckBox19.Size = New System.Drawing.Size(73, 16)
        Me.CheckBox19.TabIndex = 38
        Me.CheckBox19.Text = "Upload  *"
        Me.CheckBox19.UseVisualStyleBackColor = True
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.TextBox30)
        Me.GroupBox9.Controls.Add(Me.Label48)
        Me.GroupBox9.Controls.Add(Me.ComboBox4)
        Me.GroupBox9.Controls.Add(Me.TextBox27)
        Me.GroupBox9.Controls.Add(Me.CheckBox20)
        Me.GroupBox9.Controls.Add(Me.TextBox22)
        Me.GroupBox9.Controls.Add(Me.TextBox23)
        Me.GroupBox9.Controls.Add(Me.CheckBox18)
        Me.GroupBox9.Controls.Add(Me.CheckBox17)
        Me.GroupBox9.Location = New System.Drawing.Point(6, 18)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(544, 68)
        Me.GroupBox9.TabIndex = 76
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "eQSL"
        '
        'TextBox30
        '
        Me.TextBox30.Location = New System.Drawing.Point(523, 43)
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(15, 19)
        Me.TextBox30.TabIndex = 68
        Me.TextBox30.Text = "e"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(153, 46)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(76, 12)
        Me.Label48.TabIndex = 67
        Me.Label48.Text = "Last uploaded"
        '
        'ComboBox4
        '
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Items.AddRange(New Object() {"6 Months", "1 Year", "2 Years", "3 Years", "4 Years", "5 Years"})
        Me.ComboBox4.Location = New System.Drawing.Point(235, 43)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(89, 20)
        Me.ComboBox4.TabIndex = 63
        '
        'TextBox27
        '
        Me.TextBox27.Location = New System.Drawing.Point(132, 43)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(15, 19)
        Me.TextBox27.TabIndex = 62
        Me.TextBox27.Text = "A"
        '
        'CheckBox20
        '
        Me.CheckBox20.AutoSize = True
        Me.CheckBox20.Location = New System.Drawing.Point(6, 45)
        Me.CheckBox20.Name = "CheckBox20"
        Me.CheckBox20.Size = New System.Drawing.Size(95, 16)
        Me.CheckBox20.TabIndex = 61
        Me.CheckBox20.Text = "Verify AG list"
        Me.CheckBox20.UseVisualStyleBackColor = True
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(132, 18)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(15, 19)
        Me.TextBox22.TabIndex = 38
        Me.TextBox22.Text = "E"
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(502, 43)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(15, 19)
        Me.TextBox23.TabIndex = 39
        Me.TextBox23.Text = "E"
        '
        'CheckBox18
        '
        Me.CheckBox18.AutoSize = True
        Me.CheckBox18.Location = New System.Drawing.Point(432, 45)
        Me.CheckBox18.Name = "CheckBox18"
        Me.CheckBox18.Size = New System.Drawing.Size(73, 16)
        Me.CheckBox18.TabIndex = 37
        Me.CheckBox18.Text = "Upload  *"
        Me.CheckBox18.UseVisualStyleBackColor = True
        '
        'CheckBox17
        '
        Me.CheckBox17.AutoSize = True
        Me.CheckBox17.Location = New System.Drawing.Point(6, 20)
        Me.CheckBox17.Name = "CheckBox17"
        Me.CheckBox17.Size = New System.Drawing.Size(120, 16)
        Me.CheckBox17.TabIndex = 34
        Me.CheckBox17.Text = "Verify membership"
        Me.CheckBox17.UseVisualStyleBackColor = True
        '
        'CheckBox45
        '
        Me.CheckBox45.AutoSize = True
        Me.CheckBox45.Location = New System.Drawing.Point(368, 46)
        Me.CheckBox45.Name = "CheckBox45"
        Me.CheckBox45.Size = New System.Drawing.Size(166, 16)
        Me.CheckBox45.TabIndex = 78
        Me.CheckBox45.Text = "Set 2nd letter N if 8J or 8N"
        Me.CheckBox45.UseVisualStyleBackColor = True
        '
        'Form2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(600, 418)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form2"
        Me.Text = "Setup"
        Me.TabPage6.ResumeLayout(False)
        Me.GroupBox22.ResumeLayout(False)
        Me.GroupBox22.PerformLayout()
        Me.GroupBox21.ResumeLayout(False)
        Me.GroupBox21.PerformLayout()
        Me.GroupBox20.ResumeLayout(False)
        Me.GroupBox20.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox18.PerformLayout()
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox19.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.TabPage7.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.TabPage8.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox23.ResumeLayout(False)
        Me.GroupBox23.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
