Partial Class frmMT10
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.opdel = New System.Windows.Forms.RadioButton
        Me.opsyu = New System.Windows.Forms.RadioButton
        Me.opent = New System.Windows.Forms.RadioButton
        Me.selTab = New System.Windows.Forms.TabControl
        Me.tokPage = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.cmbtkZh = New System.Windows.Forms.ComboBox
        Me.cmbtkKh = New System.Windows.Forms.ComboBox
        Me.chktkSel = New System.Windows.Forms.CheckBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.txttkZan = New System.Windows.Forms.TextBox
        Me.cmbtkZei = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.cmbtkDay = New System.Windows.Forms.ComboBox
        Me.cmbtkSight = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.cmbtkShime = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.cmdtkMail = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.tkFax = New System.Windows.Forms.TextBox
        Me.tkTel = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.tkMail = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.tkAdr2 = New System.Windows.Forms.TextBox
        Me.tkAdr1 = New System.Windows.Forms.TextBox
        Me.cmdtkZip = New System.Windows.Forms.Button
        Me.tkzipNo = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmbTanto = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.tkFuri = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.tkName = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.tkCode = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.shiPage = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.cmbshiZh = New System.Windows.Forms.ComboBox
        Me.cmbshiKh = New System.Windows.Forms.ComboBox
        Me.chkshiSel = New System.Windows.Forms.CheckBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.txtshiZan = New System.Windows.Forms.TextBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.cmbshiZei = New System.Windows.Forms.ComboBox
        Me.cmbshiDay = New System.Windows.Forms.ComboBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.cmbshiSight = New System.Windows.Forms.ComboBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.cmbshiShime = New System.Windows.Forms.ComboBox
        Me.Label36 = New System.Windows.Forms.Label
        Me.cmdshiMail = New System.Windows.Forms.Button
        Me.shiMail = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.shiFax = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.shiTel = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.shiAdr2 = New System.Windows.Forms.TextBox
        Me.shiAdr1 = New System.Windows.Forms.TextBox
        Me.cmdshiZip = New System.Windows.Forms.Button
        Me.Label32 = New System.Windows.Forms.Label
        Me.shizipNo = New System.Windows.Forms.TextBox
        Me.shiFuri = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.shiName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.shiCode = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.kenlist = New System.Windows.Forms.ListBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.cmbJyo = New System.Windows.Forms.ComboBox
        Me.ComboBox6 = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.ComboBox7 = New System.Windows.Forms.ComboBox
        Me.ComboBox8 = New System.Windows.Forms.ComboBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.ComboBox9 = New System.Windows.Forms.ComboBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Button3 = New System.Windows.Forms.Button
        Me.Label20 = New System.Windows.Forms.Label
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.TextBox7 = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.TextBox8 = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.TextBox9 = New System.Windows.Forms.TextBox
        Me.TextBox10 = New System.Windows.Forms.TextBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.TextBox11 = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.ComboBox10 = New System.Windows.Forms.ComboBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.TextBox12 = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.TextBox14 = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Page = New System.Windows.Forms.TabControl
        Me.dataPage = New System.Windows.Forms.TabPage
        Me.printPage = New System.Windows.Forms.TabPage
        Me.printView = New System.Windows.Forms.ListView
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.GroupBox1.SuspendLayout()
        Me.selTab.SuspendLayout()
        Me.tokPage.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.shiPage.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Page.SuspendLayout()
        Me.dataPage.SuspendLayout()
        Me.printPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.opdel)
        Me.GroupBox1.Controls.Add(Me.opsyu)
        Me.GroupBox1.Controls.Add(Me.opent)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox1.Location = New System.Drawing.Point(6, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(184, 46)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "処理選択"
        '
        'opdel
        '
        Me.opdel.AutoSize = True
        Me.opdel.ForeColor = System.Drawing.Color.Black
        Me.opdel.Location = New System.Drawing.Point(125, 18)
        Me.opdel.Name = "opdel"
        Me.opdel.Size = New System.Drawing.Size(47, 16)
        Me.opdel.TabIndex = 22
        Me.opdel.TabStop = True
        Me.opdel.Text = "削除"
        Me.opdel.UseVisualStyleBackColor = True
        '
        'opsyu
        '
        Me.opsyu.AutoSize = True
        Me.opsyu.ForeColor = System.Drawing.Color.Black
        Me.opsyu.Location = New System.Drawing.Point(72, 18)
        Me.opsyu.Name = "opsyu"
        Me.opsyu.Size = New System.Drawing.Size(47, 16)
        Me.opsyu.TabIndex = 21
        Me.opsyu.TabStop = True
        Me.opsyu.Text = "修正"
        Me.opsyu.UseVisualStyleBackColor = True
        '
        'opent
        '
        Me.opent.AutoSize = True
        Me.opent.ForeColor = System.Drawing.Color.Black
        Me.opent.Location = New System.Drawing.Point(19, 18)
        Me.opent.Name = "opent"
        Me.opent.Size = New System.Drawing.Size(47, 16)
        Me.opent.TabIndex = 20
        Me.opent.TabStop = True
        Me.opent.Text = "登録"
        Me.opent.UseVisualStyleBackColor = True
        '
        'selTab
        '
        Me.selTab.Controls.Add(Me.tokPage)
        Me.selTab.Controls.Add(Me.shiPage)
        Me.selTab.Location = New System.Drawing.Point(212, 12)
        Me.selTab.Name = "selTab"
        Me.selTab.SelectedIndex = 0
        Me.selTab.Size = New System.Drawing.Size(492, 320)
        Me.selTab.TabIndex = 25
        Me.selTab.TabStop = False
        '
        'tokPage
        '
        Me.tokPage.BackColor = System.Drawing.SystemColors.Control
        Me.tokPage.Controls.Add(Me.GroupBox2)
        Me.tokPage.Controls.Add(Me.Label29)
        Me.tokPage.Controls.Add(Me.txttkZan)
        Me.tokPage.Controls.Add(Me.cmbtkZei)
        Me.tokPage.Controls.Add(Me.Label16)
        Me.tokPage.Controls.Add(Me.cmbtkDay)
        Me.tokPage.Controls.Add(Me.cmbtkSight)
        Me.tokPage.Controls.Add(Me.Label15)
        Me.tokPage.Controls.Add(Me.cmbtkShime)
        Me.tokPage.Controls.Add(Me.Label14)
        Me.tokPage.Controls.Add(Me.cmdtkMail)
        Me.tokPage.Controls.Add(Me.Label13)
        Me.tokPage.Controls.Add(Me.tkFax)
        Me.tokPage.Controls.Add(Me.tkTel)
        Me.tokPage.Controls.Add(Me.Label12)
        Me.tokPage.Controls.Add(Me.Label11)
        Me.tokPage.Controls.Add(Me.tkMail)
        Me.tokPage.Controls.Add(Me.Label10)
        Me.tokPage.Controls.Add(Me.tkAdr2)
        Me.tokPage.Controls.Add(Me.tkAdr1)
        Me.tokPage.Controls.Add(Me.cmdtkZip)
        Me.tokPage.Controls.Add(Me.tkzipNo)
        Me.tokPage.Controls.Add(Me.Label9)
        Me.tokPage.Controls.Add(Me.cmbTanto)
        Me.tokPage.Controls.Add(Me.Label8)
        Me.tokPage.Controls.Add(Me.tkFuri)
        Me.tokPage.Controls.Add(Me.Label4)
        Me.tokPage.Controls.Add(Me.tkName)
        Me.tokPage.Controls.Add(Me.Label3)
        Me.tokPage.Controls.Add(Me.tkCode)
        Me.tokPage.Controls.Add(Me.Label2)
        Me.tokPage.Location = New System.Drawing.Point(4, 22)
        Me.tokPage.Name = "tokPage"
        Me.tokPage.Padding = New System.Windows.Forms.Padding(3)
        Me.tokPage.Size = New System.Drawing.Size(484, 294)
        Me.tokPage.TabIndex = 0
        Me.tokPage.Text = "得意先"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label31)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.cmbtkZh)
        Me.GroupBox2.Controls.Add(Me.cmbtkKh)
        Me.GroupBox2.Controls.Add(Me.chktkSel)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox2.Location = New System.Drawing.Point(201, 213)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(282, 69)
        Me.GroupBox2.TabIndex = 60
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "端数処理個別指定"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.ForeColor = System.Drawing.Color.Black
        Me.Label31.Location = New System.Drawing.Point(137, 45)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(29, 12)
        Me.Label31.TabIndex = 62
        Me.Label31.Text = "税額"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.ForeColor = System.Drawing.Color.Black
        Me.Label30.Location = New System.Drawing.Point(137, 19)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(29, 12)
        Me.Label30.TabIndex = 61
        Me.Label30.Text = "金額"
        '
        'cmbtkZh
        '
        Me.cmbtkZh.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbtkZh.FormattingEnabled = True
        Me.cmbtkZh.Location = New System.Drawing.Point(172, 42)
        Me.cmbtkZh.Name = "cmbtkZh"
        Me.cmbtkZh.Size = New System.Drawing.Size(84, 20)
        Me.cmbtkZh.TabIndex = 20
        '
        'cmbtkKh
        '
        Me.cmbtkKh.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbtkKh.FormattingEnabled = True
        Me.cmbtkKh.Location = New System.Drawing.Point(172, 16)
        Me.cmbtkKh.Name = "cmbtkKh"
        Me.cmbtkKh.Size = New System.Drawing.Size(84, 20)
        Me.cmbtkKh.TabIndex = 16
        '
        'chktkSel
        '
        Me.chktkSel.AutoSize = True
        Me.chktkSel.ForeColor = System.Drawing.Color.Black
        Me.chktkSel.Location = New System.Drawing.Point(6, 18)
        Me.chktkSel.Name = "chktkSel"
        Me.chktkSel.Size = New System.Drawing.Size(100, 16)
        Me.chktkSel.TabIndex = 15
        Me.chktkSel.Text = "個別指定を行う"
        Me.chktkSel.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.ForeColor = System.Drawing.Color.Navy
        Me.Label29.Location = New System.Drawing.Point(28, 239)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(53, 12)
        Me.Label29.TabIndex = 59
        Me.Label29.Text = "期首残高"
        '
        'txttkZan
        '
        Me.txttkZan.Location = New System.Drawing.Point(90, 236)
        Me.txttkZan.MaxLength = 13
        Me.txttkZan.Name = "txttkZan"
        Me.txttkZan.Size = New System.Drawing.Size(84, 19)
        Me.txttkZan.TabIndex = 14
        Me.txttkZan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbtkZei
        '
        Me.cmbtkZei.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbtkZei.FormattingEnabled = True
        Me.cmbtkZei.Location = New System.Drawing.Point(90, 210)
        Me.cmbtkZei.Name = "cmbtkZei"
        Me.cmbtkZei.Size = New System.Drawing.Size(84, 20)
        Me.cmbtkZei.TabIndex = 13
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(40, 213)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(41, 12)
        Me.Label16.TabIndex = 56
        Me.Label16.Text = "税通知"
        '
        'cmbtkDay
        '
        Me.cmbtkDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbtkDay.FormattingEnabled = True
        Me.cmbtkDay.Location = New System.Drawing.Point(328, 184)
        Me.cmbtkDay.Name = "cmbtkDay"
        Me.cmbtkDay.Size = New System.Drawing.Size(84, 20)
        Me.cmbtkDay.TabIndex = 12
        '
        'cmbtkSight
        '
        Me.cmbtkSight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbtkSight.FormattingEnabled = True
        Me.cmbtkSight.Location = New System.Drawing.Point(236, 184)
        Me.cmbtkSight.Name = "cmbtkSight"
        Me.cmbtkSight.Size = New System.Drawing.Size(84, 20)
        Me.cmbtkSight.TabIndex = 11
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(199, 187)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(29, 12)
        Me.Label15.TabIndex = 53
        Me.Label15.Text = "約定"
        '
        'cmbtkShime
        '
        Me.cmbtkShime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbtkShime.FormattingEnabled = True
        Me.cmbtkShime.Location = New System.Drawing.Point(90, 184)
        Me.cmbtkShime.Name = "cmbtkShime"
        Me.cmbtkShime.Size = New System.Drawing.Size(84, 20)
        Me.cmbtkShime.TabIndex = 10
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(55, 187)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(29, 12)
        Me.Label14.TabIndex = 51
        Me.Label14.Text = "締日"
        '
        'cmdtkMail
        '
        Me.cmdtkMail.Location = New System.Drawing.Point(249, 156)
        Me.cmdtkMail.Name = "cmdtkMail"
        Me.cmdtkMail.Size = New System.Drawing.Size(95, 24)
        Me.cmdtkMail.TabIndex = 50
        Me.cmdtkMail.Text = "メール作成"
        Me.cmdtkMail.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(180, 137)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(48, 12)
        Me.Label13.TabIndex = 49
        Me.Label13.Text = "Fax番号"
        '
        'tkFax
        '
        Me.tkFax.Location = New System.Drawing.Point(236, 134)
        Me.tkFax.MaxLength = 13
        Me.tkFax.Name = "tkFax"
        Me.tkFax.Size = New System.Drawing.Size(84, 19)
        Me.tkFax.TabIndex = 8
        '
        'tkTel
        '
        Me.tkTel.Location = New System.Drawing.Point(90, 134)
        Me.tkTel.MaxLength = 13
        Me.tkTel.Name = "tkTel"
        Me.tkTel.Size = New System.Drawing.Size(84, 19)
        Me.tkTel.TabIndex = 7
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(31, 137)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 12)
        Me.Label12.TabIndex = 46
        Me.Label12.Text = "電話番号"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(55, 162)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(26, 12)
        Me.Label11.TabIndex = 45
        Me.Label11.Text = "Mail"
        '
        'tkMail
        '
        Me.tkMail.Location = New System.Drawing.Point(90, 159)
        Me.tkMail.MaxLength = 50
        Me.tkMail.Name = "tkMail"
        Me.tkMail.Size = New System.Drawing.Size(144, 19)
        Me.tkMail.TabIndex = 9
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(55, 114)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(29, 12)
        Me.Label10.TabIndex = 43
        Me.Label10.Text = "住所"
        '
        'tkAdr2
        '
        Me.tkAdr2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.tkAdr2.Location = New System.Drawing.Point(249, 111)
        Me.tkAdr2.MaxLength = 15
        Me.tkAdr2.Name = "tkAdr2"
        Me.tkAdr2.Size = New System.Drawing.Size(159, 19)
        Me.tkAdr2.TabIndex = 6
        '
        'tkAdr1
        '
        Me.tkAdr1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.tkAdr1.Location = New System.Drawing.Point(90, 111)
        Me.tkAdr1.MaxLength = 15
        Me.tkAdr1.Name = "tkAdr1"
        Me.tkAdr1.Size = New System.Drawing.Size(159, 19)
        Me.tkAdr1.TabIndex = 5
        '
        'cmdtkZip
        '
        Me.cmdtkZip.Location = New System.Drawing.Point(249, 81)
        Me.cmdtkZip.Name = "cmdtkZip"
        Me.cmdtkZip.Size = New System.Drawing.Size(95, 24)
        Me.cmdtkZip.TabIndex = 40
        Me.cmdtkZip.Text = "住所検索"
        Me.cmdtkZip.UseVisualStyleBackColor = True
        '
        'tkzipNo
        '
        Me.tkzipNo.Location = New System.Drawing.Point(90, 84)
        Me.tkzipNo.MaxLength = 13
        Me.tkzipNo.Name = "tkzipNo"
        Me.tkzipNo.Size = New System.Drawing.Size(84, 19)
        Me.tkzipNo.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(31, 87)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(53, 12)
        Me.Label9.TabIndex = 38
        Me.Label9.Text = "郵便番号"
        '
        'cmbTanto
        '
        Me.cmbTanto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTanto.FormattingEnabled = True
        Me.cmbTanto.Location = New System.Drawing.Point(349, 8)
        Me.cmbTanto.Name = "cmbTanto"
        Me.cmbTanto.Size = New System.Drawing.Size(129, 20)
        Me.cmbTanto.TabIndex = 1
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Navy
        Me.Label8.Location = New System.Drawing.Point(302, 16)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 12)
        Me.Label8.TabIndex = 32
        Me.Label8.Text = "担当者"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tkFuri
        '
        Me.tkFuri.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.tkFuri.Location = New System.Drawing.Point(90, 59)
        Me.tkFuri.MaxLength = 15
        Me.tkFuri.Name = "tkFuri"
        Me.tkFuri.Size = New System.Drawing.Size(188, 19)
        Me.tkFuri.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Navy
        Me.Label4.Location = New System.Drawing.Point(44, 62)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 12)
        Me.Label4.TabIndex = 31
        Me.Label4.Text = "フリガナ"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tkName
        '
        Me.tkName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.tkName.Location = New System.Drawing.Point(90, 36)
        Me.tkName.MaxLength = 15
        Me.tkName.Name = "tkName"
        Me.tkName.Size = New System.Drawing.Size(188, 19)
        Me.tkName.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Navy
        Me.Label3.Location = New System.Drawing.Point(31, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "得意先名"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tkCode
        '
        Me.tkCode.Location = New System.Drawing.Point(90, 13)
        Me.tkCode.MaxLength = 13
        Me.tkCode.Name = "tkCode"
        Me.tkCode.Size = New System.Drawing.Size(84, 19)
        Me.tkCode.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Navy
        Me.Label2.Location = New System.Drawing.Point(16, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 12)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "得意先コード"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'shiPage
        '
        Me.shiPage.BackColor = System.Drawing.SystemColors.Control
        Me.shiPage.Controls.Add(Me.GroupBox3)
        Me.shiPage.Controls.Add(Me.Label40)
        Me.shiPage.Controls.Add(Me.txtshiZan)
        Me.shiPage.Controls.Add(Me.Label39)
        Me.shiPage.Controls.Add(Me.cmbshiZei)
        Me.shiPage.Controls.Add(Me.cmbshiDay)
        Me.shiPage.Controls.Add(Me.Label38)
        Me.shiPage.Controls.Add(Me.cmbshiSight)
        Me.shiPage.Controls.Add(Me.Label37)
        Me.shiPage.Controls.Add(Me.cmbshiShime)
        Me.shiPage.Controls.Add(Me.Label36)
        Me.shiPage.Controls.Add(Me.cmdshiMail)
        Me.shiPage.Controls.Add(Me.shiMail)
        Me.shiPage.Controls.Add(Me.Label35)
        Me.shiPage.Controls.Add(Me.shiFax)
        Me.shiPage.Controls.Add(Me.Label34)
        Me.shiPage.Controls.Add(Me.shiTel)
        Me.shiPage.Controls.Add(Me.Label33)
        Me.shiPage.Controls.Add(Me.shiAdr2)
        Me.shiPage.Controls.Add(Me.shiAdr1)
        Me.shiPage.Controls.Add(Me.cmdshiZip)
        Me.shiPage.Controls.Add(Me.Label32)
        Me.shiPage.Controls.Add(Me.shizipNo)
        Me.shiPage.Controls.Add(Me.shiFuri)
        Me.shiPage.Controls.Add(Me.Label6)
        Me.shiPage.Controls.Add(Me.shiName)
        Me.shiPage.Controls.Add(Me.Label1)
        Me.shiPage.Controls.Add(Me.shiCode)
        Me.shiPage.Controls.Add(Me.Label5)
        Me.shiPage.Location = New System.Drawing.Point(4, 22)
        Me.shiPage.Name = "shiPage"
        Me.shiPage.Padding = New System.Windows.Forms.Padding(3)
        Me.shiPage.Size = New System.Drawing.Size(484, 294)
        Me.shiPage.TabIndex = 1
        Me.shiPage.Text = "仕入先"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label41)
        Me.GroupBox3.Controls.Add(Me.Label42)
        Me.GroupBox3.Controls.Add(Me.cmbshiZh)
        Me.GroupBox3.Controls.Add(Me.cmbshiKh)
        Me.GroupBox3.Controls.Add(Me.chkshiSel)
        Me.GroupBox3.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox3.Location = New System.Drawing.Point(201, 213)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(282, 69)
        Me.GroupBox3.TabIndex = 64
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "端数処理個別指定"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.ForeColor = System.Drawing.Color.Black
        Me.Label41.Location = New System.Drawing.Point(137, 45)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(29, 12)
        Me.Label41.TabIndex = 62
        Me.Label41.Text = "税額"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.ForeColor = System.Drawing.Color.Black
        Me.Label42.Location = New System.Drawing.Point(137, 19)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(29, 12)
        Me.Label42.TabIndex = 61
        Me.Label42.Text = "金額"
        '
        'cmbshiZh
        '
        Me.cmbshiZh.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbshiZh.FormattingEnabled = True
        Me.cmbshiZh.Location = New System.Drawing.Point(172, 42)
        Me.cmbshiZh.Name = "cmbshiZh"
        Me.cmbshiZh.Size = New System.Drawing.Size(84, 20)
        Me.cmbshiZh.TabIndex = 19
        '
        'cmbshiKh
        '
        Me.cmbshiKh.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbshiKh.FormattingEnabled = True
        Me.cmbshiKh.Location = New System.Drawing.Point(172, 16)
        Me.cmbshiKh.Name = "cmbshiKh"
        Me.cmbshiKh.Size = New System.Drawing.Size(84, 20)
        Me.cmbshiKh.TabIndex = 15
        '
        'chkshiSel
        '
        Me.chkshiSel.AutoSize = True
        Me.chkshiSel.ForeColor = System.Drawing.Color.Black
        Me.chkshiSel.Location = New System.Drawing.Point(6, 18)
        Me.chkshiSel.Name = "chkshiSel"
        Me.chkshiSel.Size = New System.Drawing.Size(100, 16)
        Me.chkshiSel.TabIndex = 14
        Me.chkshiSel.Text = "個別指定を行う"
        Me.chkshiSel.UseVisualStyleBackColor = True
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.ForeColor = System.Drawing.Color.Navy
        Me.Label40.Location = New System.Drawing.Point(31, 239)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(53, 12)
        Me.Label40.TabIndex = 63
        Me.Label40.Text = "期首残高"
        '
        'txtshiZan
        '
        Me.txtshiZan.Location = New System.Drawing.Point(90, 236)
        Me.txtshiZan.MaxLength = 13
        Me.txtshiZan.Name = "txtshiZan"
        Me.txtshiZan.Size = New System.Drawing.Size(84, 19)
        Me.txtshiZan.TabIndex = 13
        Me.txtshiZan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.ForeColor = System.Drawing.Color.Black
        Me.Label39.Location = New System.Drawing.Point(43, 213)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(41, 12)
        Me.Label39.TabIndex = 61
        Me.Label39.Text = "税通知"
        '
        'cmbshiZei
        '
        Me.cmbshiZei.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbshiZei.FormattingEnabled = True
        Me.cmbshiZei.Location = New System.Drawing.Point(90, 210)
        Me.cmbshiZei.Name = "cmbshiZei"
        Me.cmbshiZei.Size = New System.Drawing.Size(84, 20)
        Me.cmbshiZei.TabIndex = 12
        '
        'cmbshiDay
        '
        Me.cmbshiDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbshiDay.FormattingEnabled = True
        Me.cmbshiDay.Location = New System.Drawing.Point(328, 184)
        Me.cmbshiDay.Name = "cmbshiDay"
        Me.cmbshiDay.Size = New System.Drawing.Size(84, 20)
        Me.cmbshiDay.TabIndex = 11
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.ForeColor = System.Drawing.Color.Black
        Me.Label38.Location = New System.Drawing.Point(199, 187)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(29, 12)
        Me.Label38.TabIndex = 58
        Me.Label38.Text = "約定"
        '
        'cmbshiSight
        '
        Me.cmbshiSight.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbshiSight.FormattingEnabled = True
        Me.cmbshiSight.Location = New System.Drawing.Point(236, 184)
        Me.cmbshiSight.Name = "cmbshiSight"
        Me.cmbshiSight.Size = New System.Drawing.Size(84, 20)
        Me.cmbshiSight.TabIndex = 10
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.ForeColor = System.Drawing.Color.Black
        Me.Label37.Location = New System.Drawing.Point(55, 187)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(29, 12)
        Me.Label37.TabIndex = 56
        Me.Label37.Text = "締日"
        '
        'cmbshiShime
        '
        Me.cmbshiShime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbshiShime.FormattingEnabled = True
        Me.cmbshiShime.Location = New System.Drawing.Point(90, 184)
        Me.cmbshiShime.Name = "cmbshiShime"
        Me.cmbshiShime.Size = New System.Drawing.Size(84, 20)
        Me.cmbshiShime.TabIndex = 9
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.ForeColor = System.Drawing.Color.Black
        Me.Label36.Location = New System.Drawing.Point(58, 162)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(26, 12)
        Me.Label36.TabIndex = 54
        Me.Label36.Text = "Mail"
        '
        'cmdshiMail
        '
        Me.cmdshiMail.Location = New System.Drawing.Point(249, 156)
        Me.cmdshiMail.Name = "cmdshiMail"
        Me.cmdshiMail.Size = New System.Drawing.Size(95, 24)
        Me.cmdshiMail.TabIndex = 53
        Me.cmdshiMail.Text = "メール作成"
        Me.cmdshiMail.UseVisualStyleBackColor = True
        '
        'shiMail
        '
        Me.shiMail.Location = New System.Drawing.Point(91, 159)
        Me.shiMail.MaxLength = 50
        Me.shiMail.Name = "shiMail"
        Me.shiMail.Size = New System.Drawing.Size(144, 19)
        Me.shiMail.TabIndex = 8
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.ForeColor = System.Drawing.Color.Black
        Me.Label35.Location = New System.Drawing.Point(187, 137)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(48, 12)
        Me.Label35.TabIndex = 51
        Me.Label35.Text = "Fax番号"
        '
        'shiFax
        '
        Me.shiFax.Location = New System.Drawing.Point(236, 134)
        Me.shiFax.MaxLength = 13
        Me.shiFax.Name = "shiFax"
        Me.shiFax.Size = New System.Drawing.Size(84, 19)
        Me.shiFax.TabIndex = 7
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.ForeColor = System.Drawing.Color.Black
        Me.Label34.Location = New System.Drawing.Point(31, 137)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(53, 12)
        Me.Label34.TabIndex = 49
        Me.Label34.Text = "電話番号"
        '
        'shiTel
        '
        Me.shiTel.Location = New System.Drawing.Point(90, 134)
        Me.shiTel.MaxLength = 13
        Me.shiTel.Name = "shiTel"
        Me.shiTel.Size = New System.Drawing.Size(84, 19)
        Me.shiTel.TabIndex = 6
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.ForeColor = System.Drawing.Color.Black
        Me.Label33.Location = New System.Drawing.Point(55, 114)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(29, 12)
        Me.Label33.TabIndex = 45
        Me.Label33.Text = "住所"
        '
        'shiAdr2
        '
        Me.shiAdr2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiAdr2.Location = New System.Drawing.Point(249, 111)
        Me.shiAdr2.MaxLength = 15
        Me.shiAdr2.Name = "shiAdr2"
        Me.shiAdr2.Size = New System.Drawing.Size(159, 19)
        Me.shiAdr2.TabIndex = 5
        '
        'shiAdr1
        '
        Me.shiAdr1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiAdr1.Location = New System.Drawing.Point(90, 111)
        Me.shiAdr1.MaxLength = 15
        Me.shiAdr1.Name = "shiAdr1"
        Me.shiAdr1.Size = New System.Drawing.Size(159, 19)
        Me.shiAdr1.TabIndex = 4
        '
        'cmdshiZip
        '
        Me.cmdshiZip.Location = New System.Drawing.Point(249, 81)
        Me.cmdshiZip.Name = "cmdshiZip"
        Me.cmdshiZip.Size = New System.Drawing.Size(95, 24)
        Me.cmdshiZip.TabIndex = 42
        Me.cmdshiZip.Text = "住所検索"
        Me.cmdshiZip.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.ForeColor = System.Drawing.Color.Black
        Me.Label32.Location = New System.Drawing.Point(31, 87)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(53, 12)
        Me.Label32.TabIndex = 41
        Me.Label32.Text = "郵便番号"
        '
        'shizipNo
        '
        Me.shizipNo.Location = New System.Drawing.Point(90, 84)
        Me.shizipNo.MaxLength = 13
        Me.shizipNo.Name = "shizipNo"
        Me.shizipNo.Size = New System.Drawing.Size(84, 19)
        Me.shizipNo.TabIndex = 3
        '
        'shiFuri
        '
        Me.shiFuri.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiFuri.Location = New System.Drawing.Point(90, 59)
        Me.shiFuri.MaxLength = 15
        Me.shiFuri.Name = "shiFuri"
        Me.shiFuri.Size = New System.Drawing.Size(170, 19)
        Me.shiFuri.TabIndex = 2
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Navy
        Me.Label6.Location = New System.Drawing.Point(44, 62)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(40, 12)
        Me.Label6.TabIndex = 32
        Me.Label6.Text = "フリガナ"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'shiName
        '
        Me.shiName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiName.Location = New System.Drawing.Point(90, 36)
        Me.shiName.MaxLength = 15
        Me.shiName.Name = "shiName"
        Me.shiName.Size = New System.Drawing.Size(170, 19)
        Me.shiName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(31, 39)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "仕入先名"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'shiCode
        '
        Me.shiCode.Location = New System.Drawing.Point(90, 13)
        Me.shiCode.MaxLength = 13
        Me.shiCode.Name = "shiCode"
        Me.shiCode.Size = New System.Drawing.Size(99, 19)
        Me.shiCode.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Navy
        Me.Label5.Location = New System.Drawing.Point(16, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 12)
        Me.Label5.TabIndex = 25
        Me.Label5.Text = "仕入先コード"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'kenlist
        '
        Me.kenlist.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.kenlist.FormattingEnabled = True
        Me.kenlist.HorizontalScrollbar = True
        Me.kenlist.ItemHeight = 12
        Me.kenlist.Location = New System.Drawing.Point(6, 93)
        Me.kenlist.Name = "kenlist"
        Me.kenlist.Size = New System.Drawing.Size(179, 208)
        Me.kenlist.TabIndex = 24
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(12, 67)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(53, 12)
        Me.Label7.TabIndex = 35
        Me.Label7.Text = "検索条件"
        '
        'cmbJyo
        '
        Me.cmbJyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbJyo.FormattingEnabled = True
        Me.cmbJyo.Location = New System.Drawing.Point(71, 64)
        Me.cmbJyo.Name = "cmbJyo"
        Me.cmbJyo.Size = New System.Drawing.Size(104, 20)
        Me.cmbJyo.TabIndex = 23
        '
        'ComboBox6
        '
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Location = New System.Drawing.Point(90, 210)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(84, 20)
        Me.ComboBox6.TabIndex = 57
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(19, 213)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(41, 12)
        Me.Label17.TabIndex = 56
        Me.Label17.Text = "税通知"
        '
        'ComboBox7
        '
        Me.ComboBox7.FormattingEnabled = True
        Me.ComboBox7.Location = New System.Drawing.Point(328, 184)
        Me.ComboBox7.Name = "ComboBox7"
        Me.ComboBox7.Size = New System.Drawing.Size(84, 20)
        Me.ComboBox7.TabIndex = 55
        '
        'ComboBox8
        '
        Me.ComboBox8.FormattingEnabled = True
        Me.ComboBox8.Location = New System.Drawing.Point(236, 184)
        Me.ComboBox8.Name = "ComboBox8"
        Me.ComboBox8.Size = New System.Drawing.Size(84, 20)
        Me.ComboBox8.TabIndex = 54
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(199, 187)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(29, 12)
        Me.Label18.TabIndex = 53
        Me.Label18.Text = "約定"
        '
        'ComboBox9
        '
        Me.ComboBox9.FormattingEnabled = True
        Me.ComboBox9.Location = New System.Drawing.Point(90, 184)
        Me.ComboBox9.Name = "ComboBox9"
        Me.ComboBox9.Size = New System.Drawing.Size(84, 20)
        Me.ComboBox9.TabIndex = 52
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(19, 187)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(29, 12)
        Me.Label19.TabIndex = 51
        Me.Label19.Text = "締日"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(249, 156)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(95, 24)
        Me.Button3.TabIndex = 50
        Me.Button3.Text = "メール作成"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(180, 137)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(48, 12)
        Me.Label20.TabIndex = 49
        Me.Label20.Text = "Fax番号"
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(236, 134)
        Me.TextBox6.MaxLength = 13
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(84, 19)
        Me.TextBox6.TabIndex = 48
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(90, 134)
        Me.TextBox7.MaxLength = 13
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(84, 19)
        Me.TextBox7.TabIndex = 47
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(16, 137)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(53, 12)
        Me.Label21.TabIndex = 46
        Me.Label21.Text = "電話番号"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(19, 162)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(26, 12)
        Me.Label22.TabIndex = 45
        Me.Label22.Text = "Mail"
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(90, 159)
        Me.TextBox8.MaxLength = 50
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(144, 19)
        Me.TextBox8.TabIndex = 44
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(16, 114)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(29, 12)
        Me.Label23.TabIndex = 43
        Me.Label23.Text = "住所"
        '
        'TextBox9
        '
        Me.TextBox9.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TextBox9.Location = New System.Drawing.Point(236, 111)
        Me.TextBox9.MaxLength = 15
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(144, 19)
        Me.TextBox9.TabIndex = 42
        '
        'TextBox10
        '
        Me.TextBox10.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TextBox10.Location = New System.Drawing.Point(90, 111)
        Me.TextBox10.MaxLength = 15
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(144, 19)
        Me.TextBox10.TabIndex = 41
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(249, 81)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(95, 24)
        Me.Button4.TabIndex = 40
        Me.Button4.Text = "住所検索"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(90, 84)
        Me.TextBox11.MaxLength = 13
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(84, 19)
        Me.TextBox11.TabIndex = 39
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(16, 87)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(53, 12)
        Me.Label24.TabIndex = 38
        Me.Label24.Text = "郵便番号"
        '
        'ComboBox10
        '
        Me.ComboBox10.FormattingEnabled = True
        Me.ComboBox10.Location = New System.Drawing.Point(328, 10)
        Me.ComboBox10.Name = "ComboBox10"
        Me.ComboBox10.Size = New System.Drawing.Size(129, 20)
        Me.ComboBox10.TabIndex = 37
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.ForeColor = System.Drawing.Color.Navy
        Me.Label25.Location = New System.Drawing.Point(281, 13)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(41, 12)
        Me.Label25.TabIndex = 32
        Me.Label25.Text = "担当者"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox12
        '
        Me.TextBox12.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TextBox12.Location = New System.Drawing.Point(90, 59)
        Me.TextBox12.MaxLength = 15
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(144, 19)
        Me.TextBox12.TabIndex = 2
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.ForeColor = System.Drawing.Color.Navy
        Me.Label26.Location = New System.Drawing.Point(16, 62)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(40, 12)
        Me.Label26.TabIndex = 31
        Me.Label26.Text = "フリガナ"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox13
        '
        Me.TextBox13.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TextBox13.Location = New System.Drawing.Point(90, 36)
        Me.TextBox13.MaxLength = 15
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(144, 19)
        Me.TextBox13.TabIndex = 1
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.ForeColor = System.Drawing.Color.Navy
        Me.Label27.Location = New System.Drawing.Point(16, 39)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(53, 12)
        Me.Label27.TabIndex = 28
        Me.Label27.Text = "得意先名"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(90, 13)
        Me.TextBox14.MaxLength = 13
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(84, 19)
        Me.TextBox14.TabIndex = 0
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.ForeColor = System.Drawing.Color.Navy
        Me.Label28.Location = New System.Drawing.Point(16, 16)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(68, 12)
        Me.Label28.TabIndex = 26
        Me.Label28.Text = "得意先コード"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Page
        '
        Me.Page.Controls.Add(Me.dataPage)
        Me.Page.Controls.Add(Me.printPage)
        Me.Page.Location = New System.Drawing.Point(11, 27)
        Me.Page.Name = "Page"
        Me.Page.SelectedIndex = 0
        Me.Page.Size = New System.Drawing.Size(730, 377)
        Me.Page.TabIndex = 38
        '
        'dataPage
        '
        Me.dataPage.BackColor = System.Drawing.SystemColors.Control
        Me.dataPage.Controls.Add(Me.selTab)
        Me.dataPage.Controls.Add(Me.GroupBox1)
        Me.dataPage.Controls.Add(Me.Label7)
        Me.dataPage.Controls.Add(Me.cmbJyo)
        Me.dataPage.Controls.Add(Me.kenlist)
        Me.dataPage.Location = New System.Drawing.Point(4, 22)
        Me.dataPage.Name = "dataPage"
        Me.dataPage.Padding = New System.Windows.Forms.Padding(3)
        Me.dataPage.Size = New System.Drawing.Size(722, 351)
        Me.dataPage.TabIndex = 0
        Me.dataPage.Text = "作成"
        '
        'printPage
        '
        Me.printPage.BackColor = System.Drawing.SystemColors.Control
        Me.printPage.Controls.Add(Me.printView)
        Me.printPage.Location = New System.Drawing.Point(4, 22)
        Me.printPage.Name = "printPage"
        Me.printPage.Padding = New System.Windows.Forms.Padding(3)
        Me.printPage.Size = New System.Drawing.Size(722, 351)
        Me.printPage.TabIndex = 1
        Me.printPage.Text = "印刷"
        '
        'printView
        '
        Me.printView.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.printView.Location = New System.Drawing.Point(7, 12)
        Me.printView.Name = "printView"
        Me.printView.Size = New System.Drawing.Size(662, 333)
        Me.printView.TabIndex = 0
        Me.printView.UseCompatibleStateImageBehavior = False
        '
        'ToolStrip
        '
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(741, 25)
        Me.ToolStrip.TabIndex = 39
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'frmMT10
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(741, 410)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.Page)
        Me.MaximizeBox = False
        Me.Name = "frmMT10"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "取引先設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.selTab.ResumeLayout(False)
        Me.tokPage.ResumeLayout(False)
        Me.tokPage.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.shiPage.ResumeLayout(False)
        Me.shiPage.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Page.ResumeLayout(False)
        Me.dataPage.ResumeLayout(False)
        Me.dataPage.PerformLayout()
        Me.printPage.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
