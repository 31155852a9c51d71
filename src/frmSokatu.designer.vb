Partial Class frmSokatu
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbMonth = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbNen = New System.Windows.Forms.ComboBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.txt予想粗利率 = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.txt平均売上 = New System.Windows.Forms.TextBox
        Me.txt予想粗利達成率 = New System.Windows.Forms.TextBox
        Me.txt予想売上 = New System.Windows.Forms.TextBox
        Me.txt予想粗利差額 = New System.Windows.Forms.TextBox
        Me.txt予想売上差額 = New System.Windows.Forms.TextBox
        Me.txt予想粗利 = New System.Windows.Forms.TextBox
        Me.txt予想売上達成率 = New System.Windows.Forms.TextBox
        Me.txt平均粗利 = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.txt売上差額 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txt粗利差額 = New System.Windows.Forms.TextBox
        Me.txt経過月 = New System.Windows.Forms.TextBox
        Me.txt売上達成 = New System.Windows.Forms.TextBox
        Me.txt粗利達成 = New System.Windows.Forms.TextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txt売上 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txt粗利 = New System.Windows.Forms.TextBox
        Me.txt粗利率 = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txt売上目標 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txt粗利目標 = New System.Windows.Forms.TextBox
        Me.txt目標粗利率 = New System.Windows.Forms.TextBox
        Me.soView = New System.Windows.Forms.ListView
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.opZen = New System.Windows.Forms.RadioButton
        Me.opMk = New System.Windows.Forms.RadioButton
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cmbMonth)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cmbNen)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox1.Location = New System.Drawing.Point(14, 26)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(163, 47)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "処理年月"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(139, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 12)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "月"
        '
        'cmbMonth
        '
        Me.cmbMonth.DropDownHeight = 88
        Me.cmbMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMonth.FormattingEnabled = True
        Me.cmbMonth.IntegralHeight = False
        Me.cmbMonth.Location = New System.Drawing.Point(94, 17)
        Me.cmbMonth.Name = "cmbMonth"
        Me.cmbMonth.Size = New System.Drawing.Size(38, 20)
        Me.cmbMonth.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(71, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "年"
        '
        'cmbNen
        '
        Me.cmbNen.DropDownHeight = 88
        Me.cmbNen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNen.FormattingEnabled = True
        Me.cmbNen.IntegralHeight = False
        Me.cmbNen.Location = New System.Drawing.Point(12, 17)
        Me.cmbNen.Name = "cmbNen"
        Me.cmbNen.Size = New System.Drawing.Size(53, 20)
        Me.cmbNen.TabIndex = 0
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label22)
        Me.GroupBox5.Controls.Add(Me.Label21)
        Me.GroupBox5.Controls.Add(Me.Label20)
        Me.GroupBox5.Controls.Add(Me.Label19)
        Me.GroupBox5.Controls.Add(Me.Label18)
        Me.GroupBox5.Controls.Add(Me.Label17)
        Me.GroupBox5.Controls.Add(Me.Label16)
        Me.GroupBox5.Controls.Add(Me.txt予想粗利率)
        Me.GroupBox5.Controls.Add(Me.Label15)
        Me.GroupBox5.Controls.Add(Me.Label14)
        Me.GroupBox5.Controls.Add(Me.txt平均売上)
        Me.GroupBox5.Controls.Add(Me.txt予想粗利達成率)
        Me.GroupBox5.Controls.Add(Me.txt予想売上)
        Me.GroupBox5.Controls.Add(Me.txt予想粗利差額)
        Me.GroupBox5.Controls.Add(Me.txt予想売上差額)
        Me.GroupBox5.Controls.Add(Me.txt予想粗利)
        Me.GroupBox5.Controls.Add(Me.txt予想売上達成率)
        Me.GroupBox5.Controls.Add(Me.txt平均粗利)
        Me.GroupBox5.Location = New System.Drawing.Point(14, 164)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(501, 108)
        Me.GroupBox5.TabIndex = 26
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "シミュレーション"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(347, 40)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(65, 12)
        Me.Label22.TabIndex = 29
        Me.Label22.Text = "予想粗利率"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(182, 78)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(53, 12)
        Me.Label21.TabIndex = 29
        Me.Label21.Text = "粗利達成"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(10, 78)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(53, 12)
        Me.Label20.TabIndex = 28
        Me.Label20.Text = "売上達成"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(182, 59)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(53, 12)
        Me.Label19.TabIndex = 28
        Me.Label19.Text = "粗利差額"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(182, 40)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(53, 12)
        Me.Label18.TabIndex = 27
        Me.Label18.Text = "予想粗利"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(12, 59)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(53, 12)
        Me.Label17.TabIndex = 27
        Me.Label17.Text = "売上差額"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(182, 21)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(53, 12)
        Me.Label16.TabIndex = 23
        Me.Label16.Text = "平均粗利"
        '
        'txt予想粗利率
        '
        Me.txt予想粗利率.BackColor = System.Drawing.Color.White
        Me.txt予想粗利率.Location = New System.Drawing.Point(418, 37)
        Me.txt予想粗利率.Name = "txt予想粗利率"
        Me.txt予想粗利率.Size = New System.Drawing.Size(68, 19)
        Me.txt予想粗利率.TabIndex = 8
        Me.txt予想粗利率.TabStop = False
        Me.txt予想粗利率.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(10, 40)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(53, 12)
        Me.Label15.TabIndex = 22
        Me.Label15.Text = "予想売上"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(10, 21)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(53, 12)
        Me.Label14.TabIndex = 21
        Me.Label14.Text = "平均売上"
        '
        'txt平均売上
        '
        Me.txt平均売上.BackColor = System.Drawing.Color.White
        Me.txt平均売上.Location = New System.Drawing.Point(66, 18)
        Me.txt平均売上.Name = "txt平均売上"
        Me.txt平均売上.Size = New System.Drawing.Size(97, 19)
        Me.txt平均売上.TabIndex = 11
        Me.txt平均売上.TabStop = False
        Me.txt平均売上.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt予想粗利達成率
        '
        Me.txt予想粗利達成率.BackColor = System.Drawing.Color.White
        Me.txt予想粗利達成率.Location = New System.Drawing.Point(241, 75)
        Me.txt予想粗利達成率.Name = "txt予想粗利達成率"
        Me.txt予想粗利達成率.Size = New System.Drawing.Size(97, 19)
        Me.txt予想粗利達成率.TabIndex = 19
        Me.txt予想粗利達成率.TabStop = False
        Me.txt予想粗利達成率.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt予想売上
        '
        Me.txt予想売上.BackColor = System.Drawing.Color.White
        Me.txt予想売上.Location = New System.Drawing.Point(66, 37)
        Me.txt予想売上.Name = "txt予想売上"
        Me.txt予想売上.Size = New System.Drawing.Size(97, 19)
        Me.txt予想売上.TabIndex = 12
        Me.txt予想売上.TabStop = False
        Me.txt予想売上.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt予想粗利差額
        '
        Me.txt予想粗利差額.BackColor = System.Drawing.Color.White
        Me.txt予想粗利差額.Location = New System.Drawing.Point(241, 56)
        Me.txt予想粗利差額.Name = "txt予想粗利差額"
        Me.txt予想粗利差額.Size = New System.Drawing.Size(97, 19)
        Me.txt予想粗利差額.TabIndex = 18
        Me.txt予想粗利差額.TabStop = False
        Me.txt予想粗利差額.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt予想売上差額
        '
        Me.txt予想売上差額.BackColor = System.Drawing.Color.White
        Me.txt予想売上差額.Location = New System.Drawing.Point(66, 56)
        Me.txt予想売上差額.Name = "txt予想売上差額"
        Me.txt予想売上差額.Size = New System.Drawing.Size(97, 19)
        Me.txt予想売上差額.TabIndex = 13
        Me.txt予想売上差額.TabStop = False
        Me.txt予想売上差額.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt予想粗利
        '
        Me.txt予想粗利.BackColor = System.Drawing.Color.White
        Me.txt予想粗利.Location = New System.Drawing.Point(241, 37)
        Me.txt予想粗利.Name = "txt予想粗利"
        Me.txt予想粗利.Size = New System.Drawing.Size(97, 19)
        Me.txt予想粗利.TabIndex = 17
        Me.txt予想粗利.TabStop = False
        Me.txt予想粗利.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt予想売上達成率
        '
        Me.txt予想売上達成率.BackColor = System.Drawing.Color.White
        Me.txt予想売上達成率.Location = New System.Drawing.Point(66, 75)
        Me.txt予想売上達成率.Name = "txt予想売上達成率"
        Me.txt予想売上達成率.Size = New System.Drawing.Size(97, 19)
        Me.txt予想売上達成率.TabIndex = 14
        Me.txt予想売上達成率.TabStop = False
        Me.txt予想売上達成率.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt平均粗利
        '
        Me.txt平均粗利.BackColor = System.Drawing.Color.White
        Me.txt平均粗利.Location = New System.Drawing.Point(241, 18)
        Me.txt平均粗利.Name = "txt平均粗利"
        Me.txt平均粗利.Size = New System.Drawing.Size(97, 19)
        Me.txt平均粗利.TabIndex = 16
        Me.txt平均粗利.TabStop = False
        Me.txt平均粗利.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.txt売上差額)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.txt粗利差額)
        Me.GroupBox4.Controls.Add(Me.txt経過月)
        Me.GroupBox4.Controls.Add(Me.txt売上達成)
        Me.GroupBox4.Controls.Add(Me.txt粗利達成)
        Me.GroupBox4.Location = New System.Drawing.Point(405, 75)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(338, 85)
        Me.GroupBox4.TabIndex = 25
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "売上目標"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(185, 44)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(65, 12)
        Me.Label13.TabIndex = 27
        Me.Label13.Text = "粗利達成率"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(184, 21)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(65, 12)
        Me.Label12.TabIndex = 26
        Me.Label12.Text = "売上達成率"
        '
        'txt売上差額
        '
        Me.txt売上差額.BackColor = System.Drawing.Color.White
        Me.txt売上差額.Location = New System.Drawing.Point(75, 18)
        Me.txt売上差額.Name = "txt売上差額"
        Me.txt売上差額.Size = New System.Drawing.Size(97, 19)
        Me.txt売上差額.TabIndex = 0
        Me.txt売上差額.TabStop = False
        Me.txt売上差額.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(16, 59)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 12)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "経過月"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(16, 21)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 12)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "売上差額"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(16, 40)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(53, 12)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "粗利差額"
        '
        'txt粗利差額
        '
        Me.txt粗利差額.BackColor = System.Drawing.Color.White
        Me.txt粗利差額.Location = New System.Drawing.Point(75, 37)
        Me.txt粗利差額.Name = "txt粗利差額"
        Me.txt粗利差額.Size = New System.Drawing.Size(97, 19)
        Me.txt粗利差額.TabIndex = 1
        Me.txt粗利差額.TabStop = False
        Me.txt粗利差額.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt経過月
        '
        Me.txt経過月.BackColor = System.Drawing.Color.White
        Me.txt経過月.Location = New System.Drawing.Point(75, 56)
        Me.txt経過月.Name = "txt経過月"
        Me.txt経過月.Size = New System.Drawing.Size(48, 19)
        Me.txt経過月.TabIndex = 2
        Me.txt経過月.TabStop = False
        Me.txt経過月.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt売上達成
        '
        Me.txt売上達成.BackColor = System.Drawing.Color.White
        Me.txt売上達成.Location = New System.Drawing.Point(256, 18)
        Me.txt売上達成.Name = "txt売上達成"
        Me.txt売上達成.Size = New System.Drawing.Size(68, 19)
        Me.txt売上達成.TabIndex = 6
        Me.txt売上達成.TabStop = False
        Me.txt売上達成.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt粗利達成
        '
        Me.txt粗利達成.BackColor = System.Drawing.Color.White
        Me.txt粗利達成.Location = New System.Drawing.Point(256, 37)
        Me.txt粗利達成.Name = "txt粗利達成"
        Me.txt粗利達成.Size = New System.Drawing.Size(68, 19)
        Me.txt粗利達成.TabIndex = 7
        Me.txt粗利達成.TabStop = False
        Me.txt粗利達成.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txt売上)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.txt粗利)
        Me.GroupBox3.Controls.Add(Me.txt粗利率)
        Me.GroupBox3.Location = New System.Drawing.Point(209, 75)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(176, 85)
        Me.GroupBox3.TabIndex = 24
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "売上実績"
        '
        'txt売上
        '
        Me.txt売上.BackColor = System.Drawing.Color.White
        Me.txt売上.Location = New System.Drawing.Point(66, 18)
        Me.txt売上.Name = "txt売上"
        Me.txt売上.Size = New System.Drawing.Size(97, 19)
        Me.txt売上.TabIndex = 0
        Me.txt売上.TabStop = False
        Me.txt売上.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(11, 59)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 12)
        Me.Label6.TabIndex = 22
        Me.Label6.Text = "粗利率"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 21)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 12)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "売上"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(11, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 12)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "粗利"
        '
        'txt粗利
        '
        Me.txt粗利.BackColor = System.Drawing.Color.White
        Me.txt粗利.Location = New System.Drawing.Point(66, 37)
        Me.txt粗利.Name = "txt粗利"
        Me.txt粗利.Size = New System.Drawing.Size(97, 19)
        Me.txt粗利.TabIndex = 1
        Me.txt粗利.TabStop = False
        Me.txt粗利.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt粗利率
        '
        Me.txt粗利率.BackColor = System.Drawing.Color.White
        Me.txt粗利率.Location = New System.Drawing.Point(66, 56)
        Me.txt粗利率.Name = "txt粗利率"
        Me.txt粗利率.Size = New System.Drawing.Size(97, 19)
        Me.txt粗利率.TabIndex = 2
        Me.txt粗利率.TabStop = False
        Me.txt粗利率.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txt売上目標)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txt粗利目標)
        Me.GroupBox2.Controls.Add(Me.txt目標粗利率)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 75)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(176, 85)
        Me.GroupBox2.TabIndex = 23
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "売上目標"
        '
        'txt売上目標
        '
        Me.txt売上目標.BackColor = System.Drawing.Color.White
        Me.txt売上目標.Location = New System.Drawing.Point(66, 18)
        Me.txt売上目標.Name = "txt売上目標"
        Me.txt売上目標.Size = New System.Drawing.Size(97, 19)
        Me.txt売上目標.TabIndex = 0
        Me.txt売上目標.TabStop = False
        Me.txt売上目標.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 59)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 12)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "粗利率"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(14, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "売上"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "粗利"
        '
        'txt粗利目標
        '
        Me.txt粗利目標.BackColor = System.Drawing.Color.White
        Me.txt粗利目標.Location = New System.Drawing.Point(66, 37)
        Me.txt粗利目標.Name = "txt粗利目標"
        Me.txt粗利目標.Size = New System.Drawing.Size(97, 19)
        Me.txt粗利目標.TabIndex = 1
        Me.txt粗利目標.TabStop = False
        Me.txt粗利目標.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt目標粗利率
        '
        Me.txt目標粗利率.BackColor = System.Drawing.Color.White
        Me.txt目標粗利率.Location = New System.Drawing.Point(66, 56)
        Me.txt目標粗利率.Name = "txt目標粗利率"
        Me.txt目標粗利率.Size = New System.Drawing.Size(97, 19)
        Me.txt目標粗利率.TabIndex = 2
        Me.txt目標粗利率.TabStop = False
        Me.txt目標粗利率.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'soView
        '
        Me.soView.Location = New System.Drawing.Point(13, 278)
        Me.soView.Name = "soView"
        Me.soView.Size = New System.Drawing.Size(642, 253)
        Me.soView.TabIndex = 27
        Me.soView.UseCompatibleStateImageBehavior = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.opZen)
        Me.GroupBox6.Controls.Add(Me.opMk)
        Me.GroupBox6.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox6.Location = New System.Drawing.Point(209, 26)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(176, 47)
        Me.GroupBox6.TabIndex = 28
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "月別出力選択"
        '
        'opZen
        '
        Me.opZen.AutoSize = True
        Me.opZen.ForeColor = System.Drawing.Color.Black
        Me.opZen.Location = New System.Drawing.Point(92, 21)
        Me.opZen.Name = "opZen"
        Me.opZen.Size = New System.Drawing.Size(71, 16)
        Me.opZen.TabIndex = 1
        Me.opZen.TabStop = True
        Me.opZen.Text = "前年同月"
        Me.opZen.UseVisualStyleBackColor = True
        '
        'opMk
        '
        Me.opMk.AutoSize = True
        Me.opMk.ForeColor = System.Drawing.Color.Black
        Me.opMk.Location = New System.Drawing.Point(14, 21)
        Me.opMk.Name = "opMk"
        Me.opMk.Size = New System.Drawing.Size(71, 16)
        Me.opMk.TabIndex = 0
        Me.opMk.TabStop = True
        Me.opMk.Text = "月別目標"
        Me.opMk.UseVisualStyleBackColor = True
        '
        'ToolStrip
        '
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(783, 25)
        Me.ToolStrip.TabIndex = 44
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'frmSokatu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(783, 543)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.soView)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.MaximizeBox = False
        Me.Name = "frmSokatu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "総括表"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
