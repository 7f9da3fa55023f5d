Partial Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Label1 = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.Button2 = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ComboBox16 = New System.Windows.Forms.ComboBox
        Me.ComboBox8 = New System.Windows.Forms.ComboBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.TextBox19 = New System.Windows.Forms.TextBox
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.TextBox17 = New System.Windows.Forms.TextBox
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.TextBox16 = New System.Windows.Forms.TextBox
        Me.CheckBox35 = New System.Windows.Forms.CheckBox
        Me.CheckBox41 = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.CheckBox25 = New System.Windows.Forms.CheckBox
        Me.CheckBox8 = New System.Windows.Forms.CheckBox
        Me.CheckBox17 = New System.Windows.Forms.CheckBox
        Me.CheckBox26 = New System.Windows.Forms.CheckBox
        Me.CheckBox44 = New System.Windows.Forms.CheckBox
        Me.CheckBox53 = New System.Windows.Forms.CheckBox
        Me.Button5 = New System.Windows.Forms.Button
        Me.CheckBox50 = New System.Windows.Forms.CheckBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.CheckBox49 = New System.Windows.Forms.CheckBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.CheckBox48 = New System.Windows.Forms.CheckBox
        Me.CheckBox42 = New System.Windows.Forms.CheckBox
        Me.TextBox15 = New System.Windows.Forms.TextBox
        Me.TextBox14 = New System.Windows.Forms.TextBox
        Me.CheckBox40 = New System.Windows.Forms.CheckBox
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.CheckBox39 = New System.Windows.Forms.CheckBox
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.CheckBox38 = New System.Windows.Forms.CheckBox
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.CheckBox37 = New System.Windows.Forms.CheckBox
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.CheckBox33 = New System.Windows.Forms.CheckBox
        Me.CheckBox32 = New System.Windows.Forms.CheckBox
        Me.CheckBox31 = New System.Windows.Forms.CheckBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.CheckBox30 = New System.Windows.Forms.CheckBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.CheckBox29 = New System.Windows.Forms.CheckBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.CheckBox28 = New System.Windows.Forms.CheckBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.CheckBox24 = New System.Windows.Forms.CheckBox
        Me.CheckBox23 = New System.Windows.Forms.CheckBox
        Me.CheckBox22 = New System.Windows.Forms.CheckBox
        Me.CheckBox21 = New System.Windows.Forms.CheckBox
        Me.CheckBox20 = New System.Windows.Forms.CheckBox
        Me.CheckBox19 = New System.Windows.Forms.CheckBox
        Me.CheckBox16 = New System.Windows.Forms.CheckBox
        Me.CheckBox15 = New System.Windows.Forms.CheckBox
        Me.CheckBox14 = New System.Windows.Forms.CheckBox
        Me.CheckBox13 = New System.Windows.Forms.CheckBox
        Me.CheckBox12 = New System.Windows.Forms.CheckBox
        Me.CheckBox11 = New System.Windows.Forms.CheckBox
        Me.CheckBox10 = New System.Windows.Forms.CheckBox
        Me.ComboBox15 = New System.Windows.Forms.ComboBox
        Me.ComboBox13 = New System.Windows.Forms.ComboBox
        Me.ComboBox12 = New System.Windows.Forms.ComboBox
        Me.ComboBox11 = New System.Windows.Forms.ComboBox
        Me.ComboBox10 = New System.Windows.Forms.ComboBox
        Me.ComboBox7 = New System.Windows.Forms.ComboBox
        Me.ComboBox6 = New System.Windows.Forms.ComboBox
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.ComboBox14 = New System.Windows.Forms.ComboBox
        Me.CheckBox7 = New System.Windows.Forms.CheckBox
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.CheckBox36 = New System.Windows.Forms.CheckBox
        Me.CheckBox34 = New System.Windows.Forms.CheckBox
        Me.CheckBox43 = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.CheckBox47 = New System.Windows.Forms.CheckBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.TextBox18 = New System.Windows.Forms.TextBox
        Me.CheckBox46 = New System.Windows.Forms.CheckBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.CheckBox45 = New System.Windows.Forms.CheckBox
        Me.CheckBox27 = New System.Windows.Forms.CheckBox
        Me.CheckBox18 = New System.Windows.Forms.CheckBox
        Me.ComboBox18 = New System.Windows.Forms.ComboBox
        Me.ComboBox9 = New System.Windows.Forms.ComboBox
        Me.CheckBox9 = New System.Windows.Forms.CheckBox
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Enabled = False
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(197, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "交点に配置する要素を選択してください。"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(3, 410)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(573, 12)
        Me.ProgressBar1.TabIndex = 10
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "要素"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(130, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "色"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(233, 28)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 12)
        Me.Label4.TabIndex = 82
        Me.Label4.Text = "線種"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(298, 28)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 12)
        Me.Label5.TabIndex = 103
        Me.Label5.Text = "値指定（mm）"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(399, 28)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 12)
        Me.Label6.TabIndex = 122
        Me.Label6.Text = "角度"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(475, 26)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 12)
        Me.Label7.TabIndex = 141
        Me.Label7.Text = "ソリッド図形"
        '
        'PictureBox5
        '
        Me.PictureBox5.BackColor = My.MySettings.Default.p5color
        Me.PictureBox5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox5.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", My.MySettings.Default, "p5color", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.PictureBox5.Location = New System.Drawing.Point(551, 133)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(21, 18)
        Me.PictureBox5.TabIndex = 154
        Me.PictureBox5.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Enabled = False
        Me.Label8.Location = New System.Drawing.Point(375, 135)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 12)
        Me.Label8.TabIndex = 168
        Me.Label8.Text = "多重円"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(229, 428)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(51, 21)
        Me.Button1.TabIndex = 169
        Me.Button1.Text = "実　行"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(301, 428)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(51, 21)
        Me.Button2.TabIndex = 171
        Me.Button2.Text = "中 止"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 10000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ToolTipTitle = "Information"
        '
        'ComboBox16
        '
        Me.ComboBox16.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox16.Enabled = False
        Me.ComboBox16.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox16.FormattingEnabled = True
        Me.ComboBox16.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ComboBox16.Items.AddRange(New Object() {"左下", "中下", "右下", "左中", "中中", "右中", "左上", "中上", "右上"})
        Me.ComboBox16.Location = New System.Drawing.Point(296, 36)
        Me.ComboBox16.Name = "ComboBox16"
        Me.ComboBox16.Size = New System.Drawing.Size(69, 21)
        Me.ComboBox16.TabIndex = 171
        Me.ToolTip1.SetToolTip(Me.ComboBox16, "文字基点の指定")
        '
        'ComboBox8
        '
        Me.ComboBox8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox8.Enabled = False
        Me.ComboBox8.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox8.FormattingEnabled = True
        Me.ComboBox8.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ComboBox8.Items.AddRange(New Object() {"文字種１", "文字種２", "文字種３", "文字種４", "文字種５", "文字種６", "文字種７", "文字種８", "文字種９", "文字種10"})
        Me.ComboBox8.Location = New System.Drawing.Point(107, 13)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Size = New System.Drawing.Size(77, 21)
        Me.ComboBox8.TabIndex = 72
        Me.ToolTip1.SetToolTip(Me.ComboBox8, "文字種の指定")
        '
        'TextBox6
        '
        Me.TextBox6.Enabled = False
        Me.TextBox6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox6.Location = New System.Drawing.Point(321, 155)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(48, 19)
        Me.TextBox6.TabIndex = 112
        Me.TextBox6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextBox6, "倍率指定")
        '
        'TextBox5
        '
        Me.TextBox5.Enabled = False
        Me.TextBox5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox5.Location = New System.Drawing.Point(321, 133)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(48, 19)
        Me.TextBox5.TabIndex = 110
        Me.TextBox5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextBox5, "半径を指定します。")
        '
        'TextBox19
        '
        Me.TextBox19.Enabled = False
        Me.TextBox19.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox19.Location = New System.Drawing.Point(507, 15)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(48, 19)
        Me.TextBox19.TabIndex = 170
        Me.TextBox19.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextBox19, "連番の初期値")
        '
        'TextBox8
        '
        Me.TextBox8.Enabled = False
        Me.TextBox8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TextBox8.Location = New System.Drawing.Point(210, 14)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(155, 19)
        Me.TextBox8.TabIndex = 116
        Me.TextBox8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextBox8, "文字列")
        '
        'TextBox17
        '
        Me.TextBox17.Enabled = False
        Me.TextBox17.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox17.Location = New System.Drawing.Point(397, 14)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(48, 19)
        Me.TextBox17.TabIndex = 135
        Me.TextBox17.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextBox17, "文字角度の指定")
        '
        'TextBox9
        '
        Me.TextBox9.Enabled = False
        Me.TextBox9.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox9.Location = New System.Drawing.Point(398, 17)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(48, 19)
        Me.TextBox9.TabIndex = 114
        Me.TextBox9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextBox9, "倍率指定")
        '
        'TextBox16
        '
        Me.TextBox16.Enabled = False
        Me.TextBox16.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox16.Location = New System.Drawing.Point(507, 17)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(48, 19)
        Me.TextBox16.TabIndex = 116
        Me.TextBox16.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.TextBox16, "倍率指定")
        '
        'CheckBox35
        '
        Me.CheckBox35.AutoSize = True
        Me.CheckBox35.Checked = True
        Me.CheckBox35.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox35.Location = New System.Drawing.Point(11, 18)
        Me.CheckBox35.Name = "CheckBox35"
        Me.CheckBox35.Size = New System.Drawing.Size(84, 16)
        Me.CheckBox35.TabIndex = 172
        Me.CheckBox35.Text = "直線－直線"
        Me.CheckBox35.UseVisualStyleBackColor = True
        '
        'CheckBox41
        '
        Me.CheckBox41.AutoSize = True
        Me.CheckBox41.Location = New System.Drawing.Point(16, 18)
        Me.CheckBox41.Name = "CheckBox41"
        Me.CheckBox41.Size = New System.Drawing.Size(82, 16)
        Me.CheckBox41.TabIndex = 173
        Me.CheckBox41.Text = "直線の端点"
        Me.CheckBox41.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.TextBox7)
        Me.GroupBox1.Controls.Add(Me.CheckBox25)
        Me.GroupBox1.Controls.Add(Me.ComboBox16)
        Me.GroupBox1.Controls.Add(Me.CheckBox8)
        Me.GroupBox1.Controls.Add(Me.ComboBox8)
        Me.GroupBox1.Controls.Add(Me.CheckBox17)
        Me.GroupBox1.Controls.Add(Me.CheckBox26)
        Me.GroupBox1.Controls.Add(Me.TextBox19)
        Me.GroupBox1.Controls.Add(Me.TextBox8)
        Me.GroupBox1.Controls.Add(Me.TextBox17)
        Me.GroupBox1.Controls.Add(Me.CheckBox44)
        Me.GroupBox1.Controls.Add(Me.CheckBox53)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 260)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(573, 63)
        Me.GroupBox1.TabIndex = 174
        Me.GroupBox1.TabStop = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(456, 41)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 12)
        Me.Label9.TabIndex = 174
        Me.Label9.Text = "増減値"
        '
        'TextBox7
        '
        Me.TextBox7.Enabled = False
        Me.TextBox7.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox7.Location = New System.Drawing.Point(507, 37)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(48, 19)
        Me.TextBox7.TabIndex = 173
        Me.TextBox7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckBox25
        '
        Me.CheckBox25.AutoSize = True
        Me.CheckBox25.Enabled = False
        Me.CheckBox25.Location = New System.Drawing.Point(189, 39)
        Me.CheckBox25.Name = "CheckBox25"
        Me.CheckBox25.Size = New System.Drawing.Size(72, 16)
        Me.CheckBox25.TabIndex = 172
        Me.CheckBox25.Text = "文字基点"
        Me.CheckBox25.UseVisualStyleBackColor = True
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Location = New System.Drawing.Point(10, 14)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox8.TabIndex = 8
        Me.CheckBox8.Text = "文字"
        Me.CheckBox8.UseVisualStyleBackColor = True
        '
        'CheckBox17
        '
        Me.CheckBox17.AutoSize = True
        Me.CheckBox17.Enabled = False
        Me.CheckBox17.Location = New System.Drawing.Point(86, 16)
        Me.CheckBox17.Name = "CheckBox17"
        Me.CheckBox17.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox17.TabIndex = 90
        Me.CheckBox17.UseVisualStyleBackColor = True
        '
        'CheckBox26
        '
        Me.CheckBox26.AutoSize = True
        Me.CheckBox26.Enabled = False
        Me.CheckBox26.Location = New System.Drawing.Point(189, 16)
        Me.CheckBox26.Name = "CheckBox26"
        Me.CheckBox26.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox26.TabIndex = 99
        Me.CheckBox26.UseVisualStyleBackColor = True
        '
        'CheckBox44
        '
        Me.CheckBox44.AutoSize = True
        Me.CheckBox44.Enabled = False
        Me.CheckBox44.Location = New System.Drawing.Point(376, 16)
        Me.CheckBox44.Name = "CheckBox44"
        Me.CheckBox44.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox44.TabIndex = 136
        Me.CheckBox44.UseVisualStyleBackColor = True
        '
        'CheckBox53
        '
        Me.CheckBox53.AutoSize = True
        Me.CheckBox53.Enabled = False
        Me.CheckBox53.Location = New System.Drawing.Point(453, 16)
        Me.CheckBox53.Name = "CheckBox53"
        Me.CheckBox53.Size = New System.Drawing.Size(48, 16)
        Me.CheckBox53.TabIndex = 162
        Me.CheckBox53.Text = "連番"
        Me.CheckBox53.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Enabled = False
        Me.Button5.Location = New System.Drawing.Point(478, 132)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(58, 21)
        Me.Button5.TabIndex = 155
        Me.Button5.Text = "色選択"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'CheckBox50
        '
        Me.CheckBox50.AutoSize = True
        Me.CheckBox50.Enabled = False
        Me.CheckBox50.Location = New System.Drawing.Point(457, 135)
        Me.CheckBox50.Name = "CheckBox50"
        Me.CheckBox50.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox50.TabIndex = 153
        Me.CheckBox50.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Enabled = False
        Me.Button4.Location = New System.Drawing.Point(478, 110)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(58, 21)
        Me.Button4.TabIndex = 152
        Me.Button4.Text = "色選択"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'CheckBox49
        '
        Me.CheckBox49.AutoSize = True
        Me.CheckBox49.Enabled = False
        Me.CheckBox49.Location = New System.Drawing.Point(457, 113)
        Me.CheckBox49.Name = "CheckBox49"
        Me.CheckBox49.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox49.TabIndex = 150
        Me.CheckBox49.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.SystemColors.Control
        Me.Button3.Enabled = False
        Me.Button3.Location = New System.Drawing.Point(478, 88)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(58, 21)
        Me.Button3.TabIndex = 149
        Me.Button3.Text = "色選択"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'CheckBox48
        '
        Me.CheckBox48.AutoSize = True
        Me.CheckBox48.Enabled = False
        Me.CheckBox48.Location = New System.Drawing.Point(457, 91)
        Me.CheckBox48.Name = "CheckBox48"
        Me.CheckBox48.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox48.TabIndex = 147
        Me.CheckBox48.UseVisualStyleBackColor = True
        '
        'CheckBox42
        '
        Me.CheckBox42.AutoSize = True
        Me.CheckBox42.Enabled = False
        Me.CheckBox42.Location = New System.Drawing.Point(380, 157)
        Me.CheckBox42.Name = "CheckBox42"
        Me.CheckBox42.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox42.TabIndex = 132
        Me.CheckBox42.UseVisualStyleBackColor = True
        '
        'TextBox15
        '
        Me.TextBox15.Enabled = False
        Me.TextBox15.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox15.Location = New System.Drawing.Point(401, 155)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(48, 19)
        Me.TextBox15.TabIndex = 131
        Me.TextBox15.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox14
        '
        Me.TextBox14.Enabled = False
        Me.TextBox14.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox14.Location = New System.Drawing.Point(418, 133)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(31, 19)
        Me.TextBox14.TabIndex = 129
        Me.TextBox14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckBox40
        '
        Me.CheckBox40.AutoSize = True
        Me.CheckBox40.Enabled = False
        Me.CheckBox40.Location = New System.Drawing.Point(380, 113)
        Me.CheckBox40.Name = "CheckBox40"
        Me.CheckBox40.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox40.TabIndex = 128
        Me.CheckBox40.UseVisualStyleBackColor = True
        '
        'TextBox13
        '
        Me.TextBox13.Enabled = False
        Me.TextBox13.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox13.Location = New System.Drawing.Point(401, 111)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(48, 19)
        Me.TextBox13.TabIndex = 127
        Me.TextBox13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckBox39
        '
        Me.CheckBox39.AutoSize = True
        Me.CheckBox39.Enabled = False
        Me.CheckBox39.Location = New System.Drawing.Point(380, 91)
        Me.CheckBox39.Name = "CheckBox39"
        Me.CheckBox39.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox39.TabIndex = 126
        Me.CheckBox39.UseVisualStyleBackColor = True
        '
        'TextBox12
        '
        Me.TextBox12.Enabled = False
        Me.TextBox12.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox12.Location = New System.Drawing.Point(401, 89)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(48, 19)
        Me.TextBox12.TabIndex = 125
        Me.TextBox12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckBox38
        '
        Me.CheckBox38.AutoSize = True
        Me.CheckBox38.Enabled = False
        Me.CheckBox38.Location = New System.Drawing.Point(380, 69)
        Me.CheckBox38.Name = "CheckBox38"
        Me.CheckBox38.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox38.TabIndex = 124
        Me.CheckBox38.UseVisualStyleBackColor = True
        '
        'TextBox11
        '
        Me.TextBox11.Enabled = False
        Me.TextBox11.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox11.Location = New System.Drawing.Point(401, 67)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(48, 19)
        Me.TextBox11.TabIndex = 123
        Me.TextBox11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckBox37
        '
        Me.CheckBox37.AutoSize = True
        Me.CheckBox37.Enabled = False
        Me.CheckBox37.Location = New System.Drawing.Point(380, 47)
        Me.CheckBox37.Name = "CheckBox37"
        Me.CheckBox37.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox37.TabIndex = 121
        Me.CheckBox37.UseVisualStyleBackColor = True
        '
        'TextBox10
        '
        Me.TextBox10.Enabled = False
        Me.TextBox10.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox10.Location = New System.Drawing.Point(401, 45)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(48, 19)
        Me.TextBox10.TabIndex = 120
        Me.TextBox10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckBox33
        '
        Me.CheckBox33.AutoSize = True
        Me.CheckBox33.Enabled = False
        Me.CheckBox33.Location = New System.Drawing.Point(300, 157)
        Me.CheckBox33.Name = "CheckBox33"
        Me.CheckBox33.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox33.TabIndex = 113
        Me.CheckBox33.UseVisualStyleBackColor = True
        '
        'CheckBox32
        '
        Me.CheckBox32.AutoSize = True
        Me.CheckBox32.Enabled = False
        Me.CheckBox32.Location = New System.Drawing.Point(300, 135)
        Me.CheckBox32.Name = "CheckBox32"
        Me.CheckBox32.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox32.TabIndex = 111
        Me.CheckBox32.UseVisualStyleBackColor = True
        '
        'CheckBox31
        '
        Me.CheckBox31.AutoSize = True
        Me.CheckBox31.Enabled = False
        Me.CheckBox31.Location = New System.Drawing.Point(300, 113)
        Me.CheckBox31.Name = "CheckBox31"
        Me.CheckBox31.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox31.TabIndex = 109
        Me.CheckBox31.UseVisualStyleBackColor = True
        '
        'TextBox4
        '
        Me.TextBox4.Enabled = False
        Me.TextBox4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox4.Location = New System.Drawing.Point(321, 111)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(48, 19)
        Me.TextBox4.TabIndex = 108
        Me.TextBox4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckBox30
        '
        Me.CheckBox30.AutoSize = True
        Me.CheckBox30.Enabled = False
        Me.CheckBox30.Location = New System.Drawing.Point(300, 91)
        Me.CheckBox30.Name = "CheckBox30"
        Me.CheckBox30.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox30.TabIndex = 107
        Me.CheckBox30.UseVisualStyleBackColor = True
        '
        'TextBox3
        '
        Me.TextBox3.Enabled = False
        Me.TextBox3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox3.Location = New System.Drawing.Point(321, 89)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(48, 19)
        Me.TextBox3.TabIndex = 106
        Me.TextBox3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckBox29
        '
        Me.CheckBox29.AutoSize = True
        Me.CheckBox29.Enabled = False
        Me.CheckBox29.Location = New System.Drawing.Point(300, 69)
        Me.CheckBox29.Name = "CheckBox29"
        Me.CheckBox29.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox29.TabIndex = 105
        Me.CheckBox29.UseVisualStyleBackColor = True
        '
        'TextBox2
        '
        Me.TextBox2.Enabled = False
        Me.TextBox2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox2.Location = New System.Drawing.Point(321, 67)
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(48, 19)
        Me.TextBox2.TabIndex = 104
        Me.TextBox2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckBox28
        '
        Me.CheckBox28.AutoSize = True
        Me.CheckBox28.Enabled = False
        Me.CheckBox28.Location = New System.Drawing.Point(300, 47)
        Me.CheckBox28.Name = "CheckBox28"
        Me.CheckBox28.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox28.TabIndex = 102
        Me.CheckBox28.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.Enabled = False
        Me.TextBox1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox1.Location = New System.Drawing.Point(321, 45)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(48, 19)
        Me.TextBox1.TabIndex = 101
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckBox24
        '
        Me.CheckBox24.AutoSize = True
        Me.CheckBox24.Enabled = False
        Me.CheckBox24.Location = New System.Drawing.Point(193, 157)
        Me.CheckBox24.Name = "CheckBox24"
        Me.CheckBox24.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox24.TabIndex = 97
        Me.CheckBox24.UseVisualStyleBackColor = True
        '
        'CheckBox23
        '
        Me.CheckBox23.AutoSize = True
        Me.CheckBox23.Enabled = False
        Me.CheckBox23.Location = New System.Drawing.Point(193, 135)
        Me.CheckBox23.Name = "CheckBox23"
        Me.CheckBox23.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox23.TabIndex = 96
        Me.CheckBox23.UseVisualStyleBackColor = True
        '
        'CheckBox22
        '
        Me.CheckBox22.AutoSize = True
        Me.CheckBox22.Enabled = False
        Me.CheckBox22.Location = New System.Drawing.Point(193, 113)
        Me.CheckBox22.Name = "CheckBox22"
        Me.CheckBox22.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox22.TabIndex = 95
        Me.CheckBox22.UseVisualStyleBackColor = True
        '
        'CheckBox21
        '
        Me.CheckBox21.AutoSize = True
        Me.CheckBox21.Enabled = False
        Me.CheckBox21.Location = New System.Drawing.Point(193, 91)
        Me.CheckBox21.Name = "CheckBox21"
        Me.CheckBox21.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox21.TabIndex = 94
        Me.CheckBox21.UseVisualStyleBackColor = True
        '
        'CheckBox20
        '
        Me.CheckBox20.AutoSize = True
        Me.CheckBox20.Enabled = False
        Me.CheckBox20.Location = New System.Drawing.Point(193, 69)
        Me.CheckBox20.Name = "CheckBox20"
        Me.CheckBox20.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox20.TabIndex = 93
        Me.CheckBox20.UseVisualStyleBackColor = True
        '
        'CheckBox19
        '
        Me.CheckBox19.AutoSize = True
        Me.CheckBox19.Enabled = False
        Me.CheckBox19.Location = New System.Drawing.Point(193, 47)
        Me.CheckBox19.Name = "CheckBox19"
        Me.CheckBox19.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox19.TabIndex = 92
        Me.CheckBox19.UseVisualStyleBackColor = True
        '
        'CheckBox16
        '
        Me.CheckBox16.AutoSize = True
        Me.CheckBox16.Enabled = False
        Me.CheckBox16.Location = New System.Drawing.Point(89, 179)
        Me.CheckBox16.Name = "CheckBox16"
        Me.CheckBox16.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox16.TabIndex = 89
        Me.CheckBox16.UseVisualStyleBackColor = True
        '
        'CheckBox15
        '
        Me.CheckBox15.AutoSize = True
        Me.CheckBox15.Enabled = False
        Me.CheckBox15.Location = New System.Drawing.Point(89, 157)
        Me.CheckBox15.Name = "CheckBox15"
        Me.CheckBox15.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox15.TabIndex = 88
        Me.CheckBox15.UseVisualStyleBackColor = True
        '
        'CheckBox14
        '
        Me.CheckBox14.AutoSize = True
        Me.CheckBox14.Enabled = False
        Me.CheckBox14.Location = New System.Drawing.Point(89, 135)
        Me.CheckBox14.Name = "CheckBox14"
        Me.CheckBox14.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox14.TabIndex = 87
        Me.CheckBox14.UseVisualStyleBackColor = True
        '
        'CheckBox13
        '
        Me.CheckBox13.AutoSize = True
        Me.CheckBox13.Enabled = False
        Me.CheckBox13.Location = New System.Drawing.Point(89, 113)
        Me.CheckBox13.Name = "CheckBox13"
        Me.CheckBox13.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox13.TabIndex = 86
        Me.CheckBox13.UseVisualStyleBackColor = True
        '
        'CheckBox12
        '
        Me.CheckBox12.AutoSize = True
        Me.CheckBox12.Enabled = False
        Me.CheckBox12.Location = New System.Drawing.Point(89, 91)
        Me.CheckBox12.Name = "CheckBox12"
        Me.CheckBox12.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox12.TabIndex = 85
        Me.CheckBox12.UseVisualStyleBackColor = True
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.Enabled = False
        Me.CheckBox11.Location = New System.Drawing.Point(89, 69)
        Me.CheckBox11.Name = "CheckBox11"
        Me.CheckBox11.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox11.TabIndex = 84
        Me.CheckBox11.UseVisualStyleBackColor = True
        '
        'CheckBox10
        '
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.Enabled = False
        Me.CheckBox10.Location = New System.Drawing.Point(89, 47)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox10.TabIndex = 83
        Me.CheckBox10.UseVisualStyleBackColor = True
        '
        'ComboBox15
        '
        Me.ComboBox15.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox15.Enabled = False
        Me.ComboBox15.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox15.FormattingEnabled = True
        Me.ComboBox15.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ComboBox15.Items.AddRange(New Object() {"×", "△", "□", "＋", " ・", "○", "＊", "＞（白塗）", "□（白塗）", "○（白塗）", "○", "■", "＞（塗り）", "●", "∫", "＞", "／", "＞（閉じ）"})
        Me.ComboBox15.Location = New System.Drawing.Point(213, 154)
        Me.ComboBox15.Name = "ComboBox15"
        Me.ComboBox15.Size = New System.Drawing.Size(81, 21)
        Me.ComboBox15.TabIndex = 78
        '
        'ComboBox13
        '
        Me.ComboBox13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox13.Enabled = False
        Me.ComboBox13.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox13.FormattingEnabled = True
        Me.ComboBox13.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ComboBox13.Items.AddRange(New Object() {"実　　　線", "点　　線１", "点　　線２", "点　　線３", "一点鎖１", "一点鎖２", "二点鎖１", "二点鎖２", "補助線種"})
        Me.ComboBox13.Location = New System.Drawing.Point(213, 110)
        Me.ComboBox13.Name = "ComboBox13"
        Me.ComboBox13.Size = New System.Drawing.Size(81, 21)
        Me.ComboBox13.TabIndex = 77
        '
        'ComboBox12
        '
        Me.ComboBox12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox12.Enabled = False
        Me.ComboBox12.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox12.FormattingEnabled = True
        Me.ComboBox12.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ComboBox12.Items.AddRange(New Object() {"実　　　線", "点　　線１", "点　　線２", "点　　線３", "一点鎖１", "一点鎖２", "二点鎖１", "二点鎖２", "補助線種"})
        Me.ComboBox12.Location = New System.Drawing.Point(213, 88)
        Me.ComboBox12.Name = "ComboBox12"
        Me.ComboBox12.Size = New System.Drawing.Size(81, 21)
        Me.ComboBox12.TabIndex = 76
        '
        'ComboBox11
        '
        Me.ComboBox11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox11.Enabled = False
        Me.ComboBox11.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox11.FormattingEnabled = True
        Me.ComboBox11.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ComboBox11.Items.AddRange(New Object() {"実　　　線", "点　　線１", "点　　線２", "点　　線３", "一点鎖１", "一点鎖２", "二点鎖１", "二点鎖２", "補助線種"})
        Me.ComboBox11.Location = New System.Drawing.Point(213, 66)
        Me.ComboBox11.Name = "ComboBox11"
        Me.ComboBox11.Size = New System.Drawing.Size(81, 21)
        Me.ComboBox11.TabIndex = 75
        '
        'ComboBox10
        '
        Me.ComboBox10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox10.Enabled = False
        Me.ComboBox10.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox10.FormattingEnabled = True
        Me.ComboBox10.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ComboBox10.Items.AddRange(New Object() {"実　　　線", "点　　線１", "点　　線２", "点　　線３", "一点鎖１", "一点鎖２", "二点鎖１", "二点鎖２", "補助線種"})
        Me.ComboBox10.Location = New System.Drawing.Point(213, 44)
        Me.ComboBox10.Name = "ComboBox10"
        Me.ComboBox10.Size = New System.Drawing.Size(81, 21)
        Me.ComboBox10.TabIndex = 74
        '
        'ComboBox7
        '
        Me.ComboBox7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox7.Enabled = False
        Me.ComboBox7.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ComboBox7.Items.AddRange(New Object() {"１", "２", "３", "４", "５", "６", "７", "８", "補助色"})
        Me.ComboBox7.Location = New System.Drawing.Point(110, 176)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(77, 21)
        Me.ComboBox7.TabIndex = 71
        '
        'ComboBox6
        '
        Me.ComboBox6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox6.Enabled = False
        Me.ComboBox6.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ComboBox6.Items.AddRange(New Object() {"１", "２", "３", "４", "５", "６", "７", "８", "補助色"})
        Me.ComboBox6.Location = New System.Drawing.Point(110, 154)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(77, 21)
        Me.ComboBox6.TabIndex = 70
        '
        'ComboBox5
        '
        Me.ComboBox5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox5.Enabled = False
        Me.ComboBox5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ComboBox5.Items.AddRange(New Object() {"１", "２", "３", "４", "５", "６", "７", "８", "補助色"})
        Me.ComboBox5.Location = New System.Drawing.Point(110, 132)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(77, 21)
        Me.ComboBox5.TabIndex = 69
        '
        'ComboBox4
        '
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.Enabled = False
        Me.ComboBox4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ComboBox4.Items.AddRange(New Object() {"１", "２", "３", "４", "５", "６", "７", "８", "補助色"})
        Me.ComboBox4.Location = New System.Drawing.Point(110, 110)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(77, 21)
        Me.ComboBox4.TabIndex = 68
        '
        'ComboBox2
        '
        Me.ComboBox2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox2.Enabled = False
        Me.ComboBox2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ComboBox2.Items.AddRange(New Object() {"１", "２", "３", "４", "５", "６", "７", "８", "補助色"})
        Me.ComboBox2.Location = New System.Drawing.Point(110, 66)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(77, 21)
        Me.ComboBox2.TabIndex = 67
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Enabled = False
        Me.ComboBox1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ComboBox1.Items.AddRange(New Object() {"１", "２", "３", "４", "５", "６", "７", "８", "補助色"})
        Me.ComboBox1.Location = New System.Drawing.Point(110, 44)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(77, 21)
        Me.ComboBox1.TabIndex = 66
        '
        'ComboBox3
        '
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.Enabled = False
        Me.ComboBox3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ComboBox3.Items.AddRange(New Object() {"１", "２", "３", "４", "５", "６", "７", "８", "補助色"})
        Me.ComboBox3.Location = New System.Drawing.Point(110, 88)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(77, 21)
        Me.ComboBox3.TabIndex = 65
        '
        'ComboBox14
        '
        Me.ComboBox14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox14.Enabled = False
        Me.ComboBox14.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox14.FormattingEnabled = True
        Me.ComboBox14.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ComboBox14.Items.AddRange(New Object() {"実　　　線", "点　　線１", "点　　線２", "点　　線３", "一点鎖１", "一点鎖２", "二点鎖１", "二点鎖２", "補助線種"})
        Me.ComboBox14.Location = New System.Drawing.Point(213, 132)
        Me.ComboBox14.Name = "ComboBox14"
        Me.ComboBox14.Size = New System.Drawing.Size(81, 21)
        Me.ComboBox14.TabIndex = 64
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Location = New System.Drawing.Point(13, 178)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(36, 16)
        Me.CheckBox7.TabIndex = 7
        Me.CheckBox7.Text = "点"
        Me.CheckBox7.UseVisualStyleBackColor = True
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(13, 156)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(64, 16)
        Me.CheckBox6.TabIndex = 6
        Me.CheckBox6.Text = "点マーカ"
        Me.CheckBox6.UseVisualStyleBackColor = True
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(13, 134)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(36, 16)
        Me.CheckBox5.TabIndex = 5
        Me.CheckBox5.Text = "円"
        Me.CheckBox5.UseVisualStyleBackColor = True
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(13, 112)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(58, 16)
        Me.CheckBox4.TabIndex = 4
        Me.CheckBox4.Text = "ボックス"
        Me.CheckBox4.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(13, 90)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(72, 16)
        Me.CheckBox3.TabIndex = 3
        Me.CheckBox3.Text = "正三角形"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(13, 68)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(36, 16)
        Me.CheckBox2.TabIndex = 2
        Me.CheckBox2.Text = "×"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(13, 46)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(36, 16)
        Me.CheckBox1.TabIndex = 1
        Me.CheckBox1.Text = "／"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = My.MySettings.Default.p4color
        Me.PictureBox4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox4.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", My.MySettings.Default, "p4color", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.PictureBox4.Location = New System.Drawing.Point(551, 111)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(21, 18)
        Me.PictureBox4.TabIndex = 151
        Me.PictureBox4.TabStop = False
        '
        'PictureBox3
        '
        Me.PictureBox3.BackColor = My.MySettings.Default.p3color
        Me.PictureBox3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox3.DataBindings.Add(New System.Windows.Forms.Binding("BackColor", My.MySettings.Default, "p3color", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.PictureBox3.Location = New System.Drawing.Point(551, 89)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(21, 18)
        Me.PictureBox3.TabIndex = 148
        Me.PictureBox3.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CheckBox36)
        Me.GroupBox2.Controls.Add(Me.CheckBox34)
        Me.GroupBox2.Controls.Add(Me.CheckBox35)
        Me.GroupBox2.Location = New System.Drawing.Point(152, 329)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(155, 75)
        Me.GroupBox2.TabIndex = 175
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "交点の指定"
        '
        'CheckBox36
        '
        Me.CheckBox36.AutoSize = True
        Me.CheckBox36.Location = New System.Drawing.Point(11, 53)
        Me.CheckBox36.Name = "CheckBox36"
        Me.CheckBox36.Size = New System.Drawing.Size(124, 16)
        Me.CheckBox36.TabIndex = 174
        Me.CheckBox36.Text = "円、円弧－円、円弧"
        Me.CheckBox36.UseVisualStyleBackColor = True
        '
        'CheckBox34
        '
        Me.CheckBox34.AutoSize = True
        Me.CheckBox34.Location = New System.Drawing.Point(11, 35)
        Me.CheckBox34.Name = "CheckBox34"
        Me.CheckBox34.Size = New System.Drawing.Size(104, 16)
        Me.CheckBox34.TabIndex = 173
        Me.CheckBox34.Text = "直線－円、円弧"
        Me.CheckBox34.UseVisualStyleBackColor = True
        '
        'CheckBox43
        '
        Me.CheckBox43.AutoSize = True
        Me.CheckBox43.Location = New System.Drawing.Point(16, 35)
        Me.CheckBox43.Name = "CheckBox43"
        Me.CheckBox43.Size = New System.Drawing.Size(82, 16)
        Me.CheckBox43.TabIndex = 175
        Me.CheckBox43.Text = "円弧の端点"
        Me.CheckBox43.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CheckBox47)
        Me.GroupBox3.Controls.Add(Me.CheckBox41)
        Me.GroupBox3.Controls.Add(Me.CheckBox43)
        Me.GroupBox3.Location = New System.Drawing.Point(313, 329)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(115, 74)
        Me.GroupBox3.TabIndex = 176
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "オプション（端点）"
        '
        'CheckBox47
        '
        Me.CheckBox47.AutoSize = True
        Me.CheckBox47.Location = New System.Drawing.Point(16, 53)
        Me.CheckBox47.Name = "CheckBox47"
        Me.CheckBox47.Size = New System.Drawing.Size(94, 16)
        Me.CheckBox47.TabIndex = 176
        Me.CheckBox47.Text = "寸法線の端点"
        Me.CheckBox47.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Blue
        Me.Label10.Location = New System.Drawing.Point(220, 9)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(196, 12)
        Me.Label10.TabIndex = 177
        Me.Label10.Text = "※楕円、楕円弧については未対応です。"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.TextBox18)
        Me.GroupBox4.Controls.Add(Me.CheckBox46)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.TextBox16)
        Me.GroupBox4.Controls.Add(Me.CheckBox45)
        Me.GroupBox4.Controls.Add(Me.TextBox9)
        Me.GroupBox4.Controls.Add(Me.CheckBox27)
        Me.GroupBox4.Controls.Add(Me.CheckBox18)
        Me.GroupBox4.Controls.Add(Me.ComboBox18)
        Me.GroupBox4.Controls.Add(Me.ComboBox9)
        Me.GroupBox4.Controls.Add(Me.CheckBox9)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 196)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(573, 63)
        Me.GroupBox4.TabIndex = 179
        Me.GroupBox4.TabStop = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(9, 42)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(148, 12)
        Me.Label11.TabIndex = 179
        Me.Label11.Text = "※ブロック図形は未対応です。"
        '
        'TextBox18
        '
        Me.TextBox18.Enabled = False
        Me.TextBox18.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBox18.Location = New System.Drawing.Point(398, 39)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(48, 19)
        Me.TextBox18.TabIndex = 134
        Me.TextBox18.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CheckBox46
        '
        Me.CheckBox46.AutoSize = True
        Me.CheckBox46.Enabled = False
        Me.CheckBox46.Location = New System.Drawing.Point(297, 40)
        Me.CheckBox46.Name = "CheckBox46"
        Me.CheckBox46.Size = New System.Drawing.Size(72, 16)
        Me.CheckBox46.TabIndex = 133
        Me.CheckBox46.Text = "回転角度"
        Me.CheckBox46.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(479, 20)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(18, 12)
        Me.Label13.TabIndex = 118
        Me.Label13.Text = "Y="
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(375, 20)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(18, 12)
        Me.Label12.TabIndex = 117
        Me.Label12.Text = "X="
        '
        'CheckBox45
        '
        Me.CheckBox45.AutoSize = True
        Me.CheckBox45.Enabled = False
        Me.CheckBox45.Location = New System.Drawing.Point(297, 18)
        Me.CheckBox45.Name = "CheckBox45"
        Me.CheckBox45.Size = New System.Drawing.Size(57, 16)
        Me.CheckBox45.TabIndex = 115
        Me.CheckBox45.Text = "OffSet"
        Me.CheckBox45.UseVisualStyleBackColor = True
        '
        'CheckBox27
        '
        Me.CheckBox27.AutoSize = True
        Me.CheckBox27.Enabled = False
        Me.CheckBox27.Location = New System.Drawing.Point(191, 19)
        Me.CheckBox27.Name = "CheckBox27"
        Me.CheckBox27.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox27.TabIndex = 105
        Me.CheckBox27.UseVisualStyleBackColor = True
        '
        'CheckBox18
        '
        Me.CheckBox18.AutoSize = True
        Me.CheckBox18.Enabled = False
        Me.CheckBox18.Location = New System.Drawing.Point(87, 19)
        Me.CheckBox18.Name = "CheckBox18"
        Me.CheckBox18.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox18.TabIndex = 104
        Me.CheckBox18.UseVisualStyleBackColor = True
        '
        'ComboBox18
        '
        Me.ComboBox18.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox18.Enabled = False
        Me.ComboBox18.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox18.FormattingEnabled = True
        Me.ComboBox18.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ComboBox18.Items.AddRange(New Object() {"実　　　線", "点　　線１", "点　　線２", "点　　線３", "一点鎖１", "一点鎖２", "二点鎖１", "二点鎖２", "補助線種"})
        Me.ComboBox18.Location = New System.Drawing.Point(211, 16)
        Me.ComboBox18.Name = "ComboBox18"
        Me.ComboBox18.Size = New System.Drawing.Size(81, 21)
        Me.ComboBox18.TabIndex = 103
        '
        'ComboBox9
        '
        Me.ComboBox9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox9.Enabled = False
        Me.ComboBox9.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ComboBox9.FormattingEnabled = True
        Me.ComboBox9.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ComboBox9.Items.AddRange(New Object() {"１", "２", "３", "４", "５", "６", "７", "８", "補助色"})
        Me.ComboBox9.Location = New System.Drawing.Point(108, 16)
        Me.ComboBox9.Name = "ComboBox9"
        Me.ComboBox9.Size = New System.Drawing.Size(77, 21)
        Me.ComboBox9.TabIndex = 102
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Location = New System.Drawing.Point(11, 18)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(72, 16)
        Me.CheckBox9.TabIndex = 101
        Me.CheckBox9.Text = "任意図形"
        Me.CheckBox9.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.ClientSize = New System.Drawing.Size(580, 455)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.PictureBox5)
        Me.Controls.Add(Me.CheckBox50)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.PictureBox4)
        Me.Controls.Add(Me.CheckBox49)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.PictureBox3)
        Me.Controls.Add(Me.CheckBox48)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.CheckBox42)
        Me.Controls.Add(Me.TextBox15)
        Me.Controls.Add(Me.TextBox14)
        Me.Controls.Add(Me.CheckBox40)
        Me.Controls.Add(Me.TextBox13)
        Me.Controls.Add(Me.CheckBox39)
        Me.Controls.Add(Me.TextBox12)
        Me.Controls.Add(Me.CheckBox38)
        Me.Controls.Add(Me.TextBox11)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CheckBox37)
        Me.Controls.Add(Me.TextBox10)
        Me.Controls.Add(Me.CheckBox33)
        Me.Controls.Add(Me.TextBox6)
        Me.Controls.Add(Me.CheckBox32)
        Me.Controls.Add(Me.TextBox5)
        Me.Controls.Add(Me.CheckBox31)
        Me.Controls.Add(Me.TextBox4)
        Me.Controls.Add(Me.CheckBox30)
        Me.Controls.Add(Me.TextBox3)
        Me.Controls.Add(Me.CheckBox29)
        Me.Controls.Add(Me.TextBox2)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CheckBox28)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.CheckBox24)
        Me.Controls.Add(Me.CheckBox23)
        Me.Controls.Add(Me.CheckBox22)
        Me.Controls.Add(Me.CheckBox21)
        Me.Controls.Add(Me.CheckBox20)
        Me.Controls.Add(Me.CheckBox19)
        Me.Controls.Add(Me.CheckBox16)
        Me.Controls.Add(Me.CheckBox15)
        Me.Controls.Add(Me.CheckBox14)
        Me.Controls.Add(Me.CheckBox13)
        Me.Controls.Add(Me.CheckBox12)
        Me.Controls.Add(Me.CheckBox11)
        Me.Controls.Add(Me.CheckBox10)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ComboBox15)
        Me.Controls.Add(Me.ComboBox13)
        Me.Controls.Add(Me.ComboBox12)
        Me.Controls.Add(Me.ComboBox11)
        Me.Controls.Add(Me.ComboBox10)
        Me.Controls.Add(Me.ComboBox7)
        Me.Controls.Add(Me.ComboBox6)
        Me.Controls.Add(Me.ComboBox5)
        Me.Controls.Add(Me.ComboBox4)
        Me.Controls.Add(Me.ComboBox2)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.ComboBox3)
        Me.Controls.Add(Me.ComboBox14)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.CheckBox7)
        Me.Controls.Add(Me.CheckBox6)
        Me.Controls.Add(Me.CheckBox5)
        Me.Controls.Add(Me.CheckBox4)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form1"
        Me.Text = "Cross ver2.0.0.4"
        CType(Me.PictureBox5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents ColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
End Class
