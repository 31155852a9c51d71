Partial Class frmInpDen
    Inherits System.Windows.Forms.Form

    'メモ : 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        '
        'Label38
        '
        Me.Label38.Size = New System.Drawing.Size(56, 12)
        Me.Label38.TabIndex = 10
        Me.Label38.Text = "商品コード"
        '
        'TextBox141
        '
        Me.TextBox141.Location = New System.Drawing.Point(25, 209)
        Me.TextBox141.Name = "TextBox141"
        Me.TextBox141.Size = New System.Drawing.Size(89, 19)
        Me.TextBox141.TabIndex = 9
        Me.TextBox141.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox142
        '
        Me.TextBox142.Location = New System.Drawing.Point(25, 189)
        Me.TextBox142.Name = "TextBox142"
        Me.TextBox142.Size = New System.Drawing.Size(89, 19)
        Me.TextBox142.TabIndex = 8
        Me.TextBox142.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox143
        '
        Me.TextBox143.Location = New System.Drawing.Point(25, 169)
        Me.TextBox143.Name = "TextBox143"
        Me.TextBox143.Size = New System.Drawing.Size(89, 19)
        Me.TextBox143.TabIndex = 7
        Me.TextBox143.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox144
        '
        Me.TextBox144.Location = New System.Drawing.Point(25, 149)
        Me.TextBox144.Name = "TextBox144"
        Me.TextBox144.Size = New System.Drawing.Size(89, 19)
        Me.TextBox144.TabIndex = 6
        Me.TextBox144.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox145
        '
        Me.TextBox145.Location = New System.Drawing.Point(25, 129)
        Me.TextBox145.Name = "TextBox145"
        Me.TextBox145.Size = New System.Drawing.Size(89, 19)
        Me.TextBox145.TabIndex = 5
        Me.TextBox145.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox146
        '
        Me.TextBox146.Location = New System.Drawing.Point(25, 109)
        Me.TextBox146.Name = "TextBox146"
        Me.TextBox146.Size = New System.Drawing.Size(89, 19)
        Me.TextBox146.TabIndex = 4
        Me.TextBox146.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox147
        '
        Me.TextBox147.Location = New System.Drawing.Point(25, 89)
        Me.TextBox147.Name = "TextBox147"
        Me.TextBox147.Size = New System.Drawing.Size(89, 19)
        Me.TextBox147.TabIndex = 3
        Me.TextBox147.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox148
        '
        Me.TextBox148.Location = New System.Drawing.Point(25, 69)
        Me.TextBox148.Name = "TextBox148"
        Me.TextBox148.Size = New System.Drawing.Size(89, 19)
        Me.TextBox148.TabIndex = 2
        Me.TextBox148.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox149
        '
        Me.TextBox149.Location = New System.Drawing.Point(25, 49)
        Me.TextBox149.Name = "TextBox149"
        Me.TextBox149.Size = New System.Drawing.Size(89, 19)
        Me.TextBox149.TabIndex = 1
        Me.TextBox149.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox150
        '
        Me.TextBox150.Location = New System.Drawing.Point(25, 30)
        Me.TextBox150.Name = "TextBox150"
        Me.TextBox150.Size = New System.Drawing.Size(89, 19)
        Me.TextBox150.TabIndex = 0
        Me.TextBox150.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabelInfo, Me.ToolStripStatusLabelOp, Me.ToolStripStatusLabelCnt, Me.ToolStripStatusLabelBar, Me.ToolStripPrgBar})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 520)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(852, 22)
        Me.StatusStrip.TabIndex = 2
        '
        'ToolStripStatusLabelInfo
        '
        Me.ToolStripStatusLabelInfo.Name = "ToolStripStatusLabelInfo"
        Me.ToolStripStatusLabelInfo.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabelOp
        '
        Me.ToolStripStatusLabelOp.ForeColor = System.Drawing.Color.Black
        Me.ToolStripStatusLabelOp.Name = "ToolStripStatusLabelOp"
        Me.ToolStripStatusLabelOp.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabelCnt
        '
        Me.ToolStripStatusLabelCnt.Name = "ToolStripStatusLabelCnt"
        Me.ToolStripStatusLabelCnt.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabelBar
        '
        Me.ToolStripStatusLabelBar.ForeColor = System.Drawing.Color.Navy
        Me.ToolStripStatusLabelBar.Name = "ToolStripStatusLabelBar"
        Me.ToolStripStatusLabelBar.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripPrgBar
        '
        Me.ToolStripPrgBar.Name = "ToolStripPrgBar"
        Me.ToolStripPrgBar.Size = New System.Drawing.Size(100, 16)
        Me.ToolStripPrgBar.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.cmbDay)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cmbMonth)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cmbNen)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 28)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(232, 47)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "伝票日付"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(206, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 12)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "日"
        '
        'cmbDay
        '
        Me.cmbDay.DropDownHeight = 88
        Me.cmbDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDay.FormattingEnabled = True
        Me.cmbDay.IntegralHeight = False
        Me.cmbDay.Location = New System.Drawing.Point(162, 17)
        Me.cmbDay.Name = "cmbDay"
        Me.cmbDay.Size = New System.Drawing.Size(38, 20)
        Me.cmbDay.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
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
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(630, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 12)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "伝票番号"
        '
        'txtDenNo
        '
        Me.txtDenNo.BackColor = System.Drawing.SystemColors.Control
        Me.txtDenNo.Location = New System.Drawing.Point(689, 46)
        Me.txtDenNo.Name = "txtDenNo"
        Me.txtDenNo.ReadOnly = True
        Me.txtDenNo.Size = New System.Drawing.Size(119, 19)
        Me.txtDenNo.TabIndex = 7
        Me.txtDenNo.TabStop = False
        Me.txtDenNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnBackAll
        '
        Me.btnBackAll.Location = New System.Drawing.Point(16, 470)
        Me.btnBackAll.Name = "btnBackAll"
        Me.btnBackAll.Size = New System.Drawing.Size(70, 26)
        Me.btnBackAll.TabIndex = 8
        Me.btnBackAll.Text = "<<"
        Me.btnBackAll.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(93, 470)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(70, 26)
        Me.btnBack.TabIndex = 9
        Me.btnBack.Text = "<"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(169, 470)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(70, 26)
        Me.btnNext.TabIndex = 10
        Me.btnNext.Text = ">"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnNextAll
        '
        Me.btnNextAll.Location = New System.Drawing.Point(245, 470)
        Me.btnNextAll.Name = "btnNextAll"
        Me.btnNextAll.Size = New System.Drawing.Size(70, 26)
        Me.btnNextAll.TabIndex = 11
        Me.btnNextAll.Text = ">>"
        Me.btnNextAll.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(339, 470)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(84, 26)
        Me.btnSearch.TabIndex = 12
        Me.btnSearch.Text = "伝票検索(&F)"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'btnDel
        '
        Me.btnDel.Location = New System.Drawing.Point(456, 470)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(70, 26)
        Me.btnDel.TabIndex = 13
        Me.btnDel.Text = "削除"
        Me.btnDel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(533, 470)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(70, 26)
        Me.btnSave.TabIndex = 14
        Me.btnSave.Text = "保存(&S)"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnClear
        '
        Me.btnClear.Location = New System.Drawing.Point(609, 470)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(70, 26)
        Me.btnClear.TabIndex = 15
        Me.btnClear.Text = "クリア"
        Me.btnClear.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmbTanto)
        Me.GroupBox2.Controls.Add(Me.Label115)
        Me.GroupBox2.Controls.Add(Me.Label113)
        Me.GroupBox2.Controls.Add(Me.Label114)
        Me.GroupBox2.Controls.Add(Me.txtTrZei)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.txtTrYaku)
        Me.GroupBox2.Controls.Add(Me.txtTrShime)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.txtTrAdr)
        Me.GroupBox2.Controls.Add(Me.txtTrName)
        Me.GroupBox2.Controls.Add(Me.txtTrCode)
        Me.GroupBox2.Location = New System.Drawing.Point(257, 28)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(360, 112)
        Me.GroupBox2.TabIndex = 18
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "取引先"
        '
        'cmbTanto
        '
        Me.cmbTanto.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTanto.FormattingEnabled = True
        Me.cmbTanto.Location = New System.Drawing.Point(49, 56)
        Me.cmbTanto.Name = "cmbTanto"
        Me.cmbTanto.Size = New System.Drawing.Size(178, 20)
        Me.cmbTanto.TabIndex = 4
        '
        'Label115
        '
        Me.Label115.AutoSize = True
        Me.Label115.Location = New System.Drawing.Point(6, 59)
        Me.Label115.Name = "Label115"
        Me.Label115.Size = New System.Drawing.Size(41, 12)
        Me.Label115.TabIndex = 38
        Me.Label115.Text = "担当者"
        '
        'Label113
        '
        Me.Label113.AutoSize = True
        Me.Label113.Location = New System.Drawing.Point(6, 42)
        Me.Label113.Name = "Label113"
        Me.Label113.Size = New System.Drawing.Size(41, 12)
        Me.Label113.TabIndex = 36
        Me.Label113.Text = "取引先"
        '
        'Label114
        '
        Me.Label114.AutoSize = True
        Me.Label114.Location = New System.Drawing.Point(6, 79)
        Me.Label114.Name = "Label114"
        Me.Label114.Size = New System.Drawing.Size(29, 12)
        Me.Label114.TabIndex = 37
        Me.Label114.Text = "住所"
        '
        'txtTrZei
        '
        Me.txtTrZei.BackColor = System.Drawing.SystemColors.Control
        Me.txtTrZei.Location = New System.Drawing.Point(283, 56)
        Me.txtTrZei.Name = "txtTrZei"
        Me.txtTrZei.ReadOnly = True
        Me.txtTrZei.Size = New System.Drawing.Size(67, 19)
        Me.txtTrZei.TabIndex = 22
        Me.txtTrZei.TabStop = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(241, 59)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(41, 12)
        Me.Label10.TabIndex = 35
        Me.Label10.Text = "税通知"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTrYaku
        '
        Me.txtTrYaku.BackColor = System.Drawing.SystemColors.Control
        Me.txtTrYaku.Location = New System.Drawing.Point(283, 37)
        Me.txtTrYaku.Name = "txtTrYaku"
        Me.txtTrYaku.ReadOnly = True
        Me.txtTrYaku.Size = New System.Drawing.Size(67, 19)
        Me.txtTrYaku.TabIndex = 21
        Me.txtTrYaku.TabStop = False
        '
        'txtTrShime
        '
        Me.txtTrShime.BackColor = System.Drawing.SystemColors.Control
        Me.txtTrShime.Location = New System.Drawing.Point(283, 18)
        Me.txtTrShime.Name = "txtTrShime"
        Me.txtTrShime.ReadOnly = True
        Me.txtTrShime.Size = New System.Drawing.Size(67, 19)
        Me.txtTrShime.TabIndex = 20
        Me.txtTrShime.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(253, 40)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 12)
        Me.Label8.TabIndex = 34
        Me.Label8.Text = "約定"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(253, 21)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(29, 12)
        Me.Label9.TabIndex = 33
        Me.Label9.Text = "締日"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 21)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 12)
        Me.Label7.TabIndex = 32
        Me.Label7.Text = "コード"
        '
        'txtTrAdr
        '
        Me.txtTrAdr.BackColor = System.Drawing.SystemColors.Control
        Me.txtTrAdr.Location = New System.Drawing.Point(49, 76)
        Me.txtTrAdr.MaxLength = 30
        Me.txtTrAdr.Name = "txtTrAdr"
        Me.txtTrAdr.ReadOnly = True
        Me.txtTrAdr.Size = New System.Drawing.Size(301, 19)
        Me.txtTrAdr.TabIndex = 20
        Me.txtTrAdr.TabStop = False
        '
        'txtTrName
        '
        Me.txtTrName.BackColor = System.Drawing.SystemColors.Control
        Me.txtTrName.Location = New System.Drawing.Point(49, 37)
        Me.txtTrName.MaxLength = 15
        Me.txtTrName.Name = "txtTrName"
        Me.txtTrName.ReadOnly = True
        Me.txtTrName.Size = New System.Drawing.Size(178, 19)
        Me.txtTrName.TabIndex = 8
        Me.txtTrName.TabStop = False
        '
        'txtTrCode
        '
        Me.txtTrCode.BackColor = System.Drawing.Color.White
        Me.txtTrCode.Location = New System.Drawing.Point(49, 18)
        Me.txtTrCode.Name = "txtTrCode"
        Me.txtTrCode.Size = New System.Drawing.Size(103, 19)
        Me.txtTrCode.TabIndex = 3
        '
        'ToolStrip
        '
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(852, 25)
        Me.ToolStrip.TabIndex = 19
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(607, 268)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(29, 12)
        Me.Label46.TabIndex = 104
        Me.Label46.Text = "合計"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(596, 248)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(41, 12)
        Me.Label47.TabIndex = 103
        Me.Label47.Text = "消費税"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(608, 231)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(29, 12)
        Me.Label48.TabIndex = 102
        Me.Label48.Text = "小計"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(79, 248)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(29, 12)
        Me.Label49.TabIndex = 21
        Me.Label49.Text = "備考"
        '
        'TextBox1
        '
        Me.TextBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TextBox1.Location = New System.Drawing.Point(642, 265)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(67, 19)
        Me.TextBox1.TabIndex = 101
        Me.TextBox1.TabStop = False
        '
        'TextBox2
        '
        Me.TextBox2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TextBox2.Location = New System.Drawing.Point(114, 245)
        Me.TextBox2.MaxLength = 30
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(322, 19)
        Me.TextBox2.TabIndex = 64
        '
        'TextBox3
        '
        Me.TextBox3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TextBox3.Location = New System.Drawing.Point(643, 245)
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(67, 19)
        Me.TextBox3.TabIndex = 100
        Me.TextBox3.TabStop = False
        '
        'TextBox4
        '
        Me.TextBox4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TextBox4.Location = New System.Drawing.Point(643, 228)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(67, 19)
        Me.TextBox4.TabIndex = 99
        Me.TextBox4.TabStop = False
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(715, 15)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(17, 12)
        Me.Label52.TabIndex = 98
        Me.Label52.Text = "税"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(710, 209)
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(29, 19)
        Me.TextBox5.TabIndex = 97
        Me.TextBox5.TabStop = False
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(710, 189)
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(29, 19)
        Me.TextBox6.TabIndex = 96
        Me.TextBox6.TabStop = False
        '
        'TextBox7
        '
        Me.TextBox7.Location = New System.Drawing.Point(710, 169)
        Me.TextBox7.Name = "TextBox7"
        Me.TextBox7.Size = New System.Drawing.Size(29, 19)
        Me.TextBox7.TabIndex = 95
        Me.TextBox7.TabStop = False
        '
        'TextBox8
        '
        Me.TextBox8.Location = New System.Drawing.Point(710, 149)
        Me.TextBox8.Name = "TextBox8"
        Me.TextBox8.Size = New System.Drawing.Size(29, 19)
        Me.TextBox8.TabIndex = 94
        Me.TextBox8.TabStop = False
        '
        'TextBox9
        '
        Me.TextBox9.Location = New System.Drawing.Point(710, 129)
        Me.TextBox9.Name = "TextBox9"
        Me.TextBox9.Size = New System.Drawing.Size(29, 19)
        Me.TextBox9.TabIndex = 93
        Me.TextBox9.TabStop = False
        '
        'TextBox10
        '
        Me.TextBox10.Location = New System.Drawing.Point(710, 109)
        Me.TextBox10.Name = "TextBox10"
        Me.TextBox10.Size = New System.Drawing.Size(29, 19)
        Me.TextBox10.TabIndex = 92
        Me.TextBox10.TabStop = False
        '
        'TextBox11
        '
        Me.TextBox11.Location = New System.Drawing.Point(710, 89)
        Me.TextBox11.Name = "TextBox11"
        Me.TextBox11.Size = New System.Drawing.Size(29, 19)
        Me.TextBox11.TabIndex = 91
        Me.TextBox11.TabStop = False
        '
        'TextBox12
        '
        Me.TextBox12.Location = New System.Drawing.Point(710, 69)
        Me.TextBox12.Name = "TextBox12"
        Me.TextBox12.Size = New System.Drawing.Size(29, 19)
        Me.TextBox12.TabIndex = 90
        Me.TextBox12.TabStop = False
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(710, 49)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(29, 19)
        Me.TextBox13.TabIndex = 89
        Me.TextBox13.TabStop = False
        '
        'TextBox14
        '
        Me.TextBox14.Location = New System.Drawing.Point(710, 30)
        Me.TextBox14.Name = "TextBox14"
        Me.TextBox14.Size = New System.Drawing.Size(29, 19)
        Me.TextBox14.TabIndex = 88
        Me.TextBox14.TabStop = False
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(615, 15)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(29, 12)
        Me.Label54.TabIndex = 87
        Me.Label54.Text = "原価"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox15
        '
        Me.TextBox15.Location = New System.Drawing.Point(582, 209)
        Me.TextBox15.Name = "TextBox15"
        Me.TextBox15.Size = New System.Drawing.Size(62, 19)
        Me.TextBox15.TabIndex = 86
        Me.TextBox15.TabStop = False
        '
        'TextBox16
        '
        Me.TextBox16.Location = New System.Drawing.Point(582, 189)
        Me.TextBox16.Name = "TextBox16"
        Me.TextBox16.Size = New System.Drawing.Size(62, 19)
        Me.TextBox16.TabIndex = 85
        Me.TextBox16.TabStop = False
        '
        'TextBox17
        '
        Me.TextBox17.Location = New System.Drawing.Point(582, 169)
        Me.TextBox17.Name = "TextBox17"
        Me.TextBox17.Size = New System.Drawing.Size(62, 19)
        Me.TextBox17.TabIndex = 84
        Me.TextBox17.TabStop = False
        '
        'TextBox18
        '
        Me.TextBox18.Location = New System.Drawing.Point(582, 149)
        Me.TextBox18.Name = "TextBox18"
        Me.TextBox18.Size = New System.Drawing.Size(62, 19)
        Me.TextBox18.TabIndex = 83
        Me.TextBox18.TabStop = False
        '
        'TextBox19
        '
        Me.TextBox19.Location = New System.Drawing.Point(582, 129)
        Me.TextBox19.Name = "TextBox19"
        Me.TextBox19.Size = New System.Drawing.Size(62, 19)
        Me.TextBox19.TabIndex = 82
        Me.TextBox19.TabStop = False
        '
        'TextBox20
        '
        Me.TextBox20.Location = New System.Drawing.Point(582, 109)
        Me.TextBox20.Name = "TextBox20"
        Me.TextBox20.Size = New System.Drawing.Size(62, 19)
        Me.TextBox20.TabIndex = 81
        Me.TextBox20.TabStop = False
        '
        'TextBox21
        '
        Me.TextBox21.Location = New System.Drawing.Point(582, 89)
        Me.TextBox21.Name = "TextBox21"
        Me.TextBox21.Size = New System.Drawing.Size(62, 19)
        Me.TextBox21.TabIndex = 80
        Me.TextBox21.TabStop = False
        '
        'TextBox22
        '
        Me.TextBox22.Location = New System.Drawing.Point(582, 69)
        Me.TextBox22.Name = "TextBox22"
        Me.TextBox22.Size = New System.Drawing.Size(62, 19)
        Me.TextBox22.TabIndex = 79
        Me.TextBox22.TabStop = False
        '
        'TextBox23
        '
        Me.TextBox23.Location = New System.Drawing.Point(582, 49)
        Me.TextBox23.Name = "TextBox23"
        Me.TextBox23.Size = New System.Drawing.Size(62, 19)
        Me.TextBox23.TabIndex = 78
        Me.TextBox23.TabStop = False
        '
        'TextBox24
        '
        Me.TextBox24.Location = New System.Drawing.Point(582, 30)
        Me.TextBox24.Name = "TextBox24"
        Me.TextBox24.Size = New System.Drawing.Size(62, 19)
        Me.TextBox24.TabIndex = 67
        Me.TextBox24.TabStop = False
        '
        'TextBox25
        '
        Me.TextBox25.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TextBox25.Location = New System.Drawing.Point(643, 209)
        Me.TextBox25.Name = "TextBox25"
        Me.TextBox25.Size = New System.Drawing.Size(67, 19)
        Me.TextBox25.TabIndex = 63
        '
        'TextBox26
        '
        Me.TextBox26.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TextBox26.Location = New System.Drawing.Point(643, 189)
        Me.TextBox26.Name = "TextBox26"
        Me.TextBox26.Size = New System.Drawing.Size(67, 19)
        Me.TextBox26.TabIndex = 57
        '
        'TextBox27
        '
        Me.TextBox27.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TextBox27.Location = New System.Drawing.Point(643, 169)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(67, 19)
        Me.TextBox27.TabIndex = 51
        '
        'TextBox28
        '
        Me.TextBox28.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TextBox28.Location = New System.Drawing.Point(643, 149)
        Me.TextBox28.Name = "TextBox28"
        Me.TextBox28.Size = New System.Drawing.Size(67, 19)
        Me.TextBox28.TabIndex = 45
        '
        'TextBox29
        '
        Me.TextBox29.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TextBox29.Location = New System.Drawing.Point(643, 129)
        Me.TextBox29.Name = "TextBox29"
        Me.TextBox29.Size = New System.Drawing.Size(67, 19)
        Me.TextBox29.TabIndex = 39
        '
        'TextBox30
        '
        Me.TextBox30.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TextBox30.Location = New System.Drawing.Point(643, 109)
        Me.TextBox30.Name = "TextBox30"
        Me.TextBox30.Size = New System.Drawing.Size(67, 19)
        Me.TextBox30.TabIndex = 33
        '
        'TextBox31
        '
        Me.TextBox31.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TextBox31.Location = New System.Drawing.Point(643, 89)
        Me.TextBox31.Name = "TextBox31"
        Me.TextBox31.Size = New System.Drawing.Size(67, 19)
        Me.TextBox31.TabIndex = 27
        '
        'TextBox32
        '
        Me.TextBox32.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TextBox32.Location = New System.Drawing.Point(643, 69)
        Me.TextBox32.Name = "TextBox32"
        Me.TextBox32.Size = New System.Drawing.Size(67, 19)
        Me.TextBox32.TabIndex = 21
        '
        'TextBox33
        '
        Me.TextBox33.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TextBox33.Location = New System.Drawing.Point(643, 49)
        Me.TextBox33.Name = "TextBox33"
        Me.TextBox33.Size = New System.Drawing.Size(67, 19)
        Me.TextBox33.TabIndex = 15
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(680, 15)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(29, 12)
        Me.Label55.TabIndex = 77
        Me.Label55.Text = "金額"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox34
        '
        Me.TextBox34.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TextBox34.Location = New System.Drawing.Point(643, 30)
        Me.TextBox34.Name = "TextBox34"
        Me.TextBox34.Size = New System.Drawing.Size(67, 19)
        Me.TextBox34.TabIndex = 9
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(553, 15)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(29, 12)
        Me.Label56.TabIndex = 76
        Me.Label56.Text = "単価"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox35
        '
        Me.TextBox35.Location = New System.Drawing.Point(520, 209)
        Me.TextBox35.Name = "TextBox35"
        Me.TextBox35.Size = New System.Drawing.Size(62, 19)
        Me.TextBox35.TabIndex = 62
        Me.TextBox35.TabStop = False
        '
        'TextBox36
        '
        Me.TextBox36.Location = New System.Drawing.Point(520, 189)
        Me.TextBox36.Name = "TextBox36"
        Me.TextBox36.Size = New System.Drawing.Size(62, 19)
        Me.TextBox36.TabIndex = 56
        Me.TextBox36.TabStop = False
        '
        'TextBox37
        '
        Me.TextBox37.Location = New System.Drawing.Point(520, 169)
        Me.TextBox37.Name = "TextBox37"
        Me.TextBox37.Size = New System.Drawing.Size(62, 19)
        Me.TextBox37.TabIndex = 50
        Me.TextBox37.TabStop = False
        '
        'TextBox38
        '
        Me.TextBox38.Location = New System.Drawing.Point(520, 149)
        Me.TextBox38.Name = "TextBox38"
        Me.TextBox38.Size = New System.Drawing.Size(62, 19)
        Me.TextBox38.TabIndex = 44
        Me.TextBox38.TabStop = False
        '
        'TextBox39
        '
        Me.TextBox39.Location = New System.Drawing.Point(520, 129)
        Me.TextBox39.Name = "TextBox39"
        Me.TextBox39.Size = New System.Drawing.Size(62, 19)
        Me.TextBox39.TabIndex = 38
        Me.TextBox39.TabStop = False
        '
        'TextBox40
        '
        Me.TextBox40.Location = New System.Drawing.Point(520, 109)
        Me.TextBox40.Name = "TextBox40"
        Me.TextBox40.Size = New System.Drawing.Size(62, 19)
        Me.TextBox40.TabIndex = 32
        Me.TextBox40.TabStop = False
        '
        'TextBox41
        '
        Me.TextBox41.Location = New System.Drawing.Point(520, 89)
        Me.TextBox41.Name = "TextBox41"
        Me.TextBox41.Size = New System.Drawing.Size(62, 19)
        Me.TextBox41.TabIndex = 26
        Me.TextBox41.TabStop = False
        '
        'TextBox42
        '
        Me.TextBox42.Location = New System.Drawing.Point(520, 69)
        Me.TextBox42.Name = "TextBox42"
        Me.TextBox42.Size = New System.Drawing.Size(62, 19)
        Me.TextBox42.TabIndex = 20
        Me.TextBox42.TabStop = False
        '
        'TextBox43
        '
        Me.TextBox43.Location = New System.Drawing.Point(520, 49)
        Me.TextBox43.Name = "TextBox43"
        Me.TextBox43.Size = New System.Drawing.Size(62, 19)
        Me.TextBox43.TabIndex = 14
        Me.TextBox43.TabStop = False
        '
        'TextBox44
        '
        Me.TextBox44.Location = New System.Drawing.Point(520, 30)
        Me.TextBox44.Name = "TextBox44"
        Me.TextBox44.Size = New System.Drawing.Size(62, 19)
        Me.TextBox44.TabIndex = 8
        Me.TextBox44.TabStop = False
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(490, 15)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(29, 12)
        Me.Label57.TabIndex = 65
        Me.Label57.Text = "単位"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox45
        '
        Me.TextBox45.Location = New System.Drawing.Point(482, 209)
        Me.TextBox45.Name = "TextBox45"
        Me.TextBox45.Size = New System.Drawing.Size(39, 19)
        Me.TextBox45.TabIndex = 64
        Me.TextBox45.TabStop = False
        '
        'TextBox46
        '
        Me.TextBox46.Location = New System.Drawing.Point(482, 189)
        Me.TextBox46.Name = "TextBox46"
        Me.TextBox46.Size = New System.Drawing.Size(39, 19)
        Me.TextBox46.TabIndex = 63
        Me.TextBox46.TabStop = False
        '
        'TextBox47
        '
        Me.TextBox47.Location = New System.Drawing.Point(482, 169)
        Me.TextBox47.Name = "TextBox47"
        Me.TextBox47.Size = New System.Drawing.Size(39, 19)
        Me.TextBox47.TabIndex = 62
        Me.TextBox47.TabStop = False
        '
        'TextBox48
        '
        Me.TextBox48.Location = New System.Drawing.Point(482, 149)
        Me.TextBox48.Name = "TextBox48"
        Me.TextBox48.Size = New System.Drawing.Size(39, 19)
        Me.TextBox48.TabIndex = 61
        Me.TextBox48.TabStop = False
        '
        'TextBox49
        '
        Me.TextBox49.Location = New System.Drawing.Point(482, 129)
        Me.TextBox49.Name = "TextBox49"
        Me.TextBox49.Size = New System.Drawing.Size(39, 19)
        Me.TextBox49.TabIndex = 60
        Me.TextBox49.TabStop = False
        '
        'TextBox50
        '
        Me.TextBox50.Location = New System.Drawing.Point(482, 109)
        Me.TextBox50.Name = "TextBox50"
        Me.TextBox50.Size = New System.Drawing.Size(39, 19)
        Me.TextBox50.TabIndex = 59
        Me.TextBox50.TabStop = False
        '
        'TextBox51
        '
        Me.TextBox51.Location = New System.Drawing.Point(482, 89)
        Me.TextBox51.Name = "TextBox51"
        Me.TextBox51.Size = New System.Drawing.Size(39, 19)
        Me.TextBox51.TabIndex = 58
        Me.TextBox51.TabStop = False
        '
        'TextBox52
        '
        Me.TextBox52.Location = New System.Drawing.Point(482, 69)
        Me.TextBox52.Name = "TextBox52"
        Me.TextBox52.Size = New System.Drawing.Size(39, 19)
        Me.TextBox52.TabIndex = 57
        Me.TextBox52.TabStop = False
        '
        'TextBox53
        '
        Me.TextBox53.Location = New System.Drawing.Point(482, 49)
        Me.TextBox53.Name = "TextBox53"
        Me.TextBox53.Size = New System.Drawing.Size(39, 19)
        Me.TextBox53.TabIndex = 56
        Me.TextBox53.TabStop = False
        '
        'TextBox54
        '
        Me.TextBox54.Location = New System.Drawing.Point(482, 30)
        Me.TextBox54.Name = "TextBox54"
        Me.TextBox54.Size = New System.Drawing.Size(39, 19)
        Me.TextBox54.TabIndex = 55
        Me.TextBox54.TabStop = False
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(455, 15)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(29, 12)
        Me.Label58.TabIndex = 54
        Me.Label58.Text = "数量"
        '
        'TextBox55
        '
        Me.TextBox55.Location = New System.Drawing.Point(436, 209)
        Me.TextBox55.Name = "TextBox55"
        Me.TextBox55.Size = New System.Drawing.Size(46, 19)
        Me.TextBox55.TabIndex = 61
        Me.TextBox55.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox56
        '
        Me.TextBox56.Location = New System.Drawing.Point(436, 189)
        Me.TextBox56.Name = "TextBox56"
        Me.TextBox56.Size = New System.Drawing.Size(46, 19)
        Me.TextBox56.TabIndex = 55
        Me.TextBox56.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox57
        '
        Me.TextBox57.Location = New System.Drawing.Point(436, 169)
        Me.TextBox57.Name = "TextBox57"
        Me.TextBox57.Size = New System.Drawing.Size(46, 19)
        Me.TextBox57.TabIndex = 49
        Me.TextBox57.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox58
        '
        Me.TextBox58.Location = New System.Drawing.Point(436, 149)
        Me.TextBox58.Name = "TextBox58"
        Me.TextBox58.Size = New System.Drawing.Size(46, 19)
        Me.TextBox58.TabIndex = 43
        Me.TextBox58.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox59
        '
        Me.TextBox59.Location = New System.Drawing.Point(436, 129)
        Me.TextBox59.Name = "TextBox59"
        Me.TextBox59.Size = New System.Drawing.Size(46, 19)
        Me.TextBox59.TabIndex = 37
        Me.TextBox59.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox60
        '
        Me.TextBox60.Location = New System.Drawing.Point(436, 109)
        Me.TextBox60.Name = "TextBox60"
        Me.TextBox60.Size = New System.Drawing.Size(46, 19)
        Me.TextBox60.TabIndex = 31
        Me.TextBox60.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox61
        '
        Me.TextBox61.Location = New System.Drawing.Point(436, 89)
        Me.TextBox61.Name = "TextBox61"
        Me.TextBox61.Size = New System.Drawing.Size(46, 19)
        Me.TextBox61.TabIndex = 25
        Me.TextBox61.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox62
        '
        Me.TextBox62.Location = New System.Drawing.Point(436, 69)
        Me.TextBox62.Name = "TextBox62"
        Me.TextBox62.Size = New System.Drawing.Size(46, 19)
        Me.TextBox62.TabIndex = 19
        Me.TextBox62.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox63
        '
        Me.TextBox63.Location = New System.Drawing.Point(436, 49)
        Me.TextBox63.Name = "TextBox63"
        Me.TextBox63.Size = New System.Drawing.Size(46, 19)
        Me.TextBox63.TabIndex = 13
        Me.TextBox63.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox64
        '
        Me.TextBox64.Location = New System.Drawing.Point(436, 30)
        Me.TextBox64.Name = "TextBox64"
        Me.TextBox64.Size = New System.Drawing.Size(46, 19)
        Me.TextBox64.TabIndex = 7
        Me.TextBox64.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(6, 15)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(17, 12)
        Me.Label59.TabIndex = 43
        Me.Label59.Text = "行"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(329, 15)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(29, 12)
        Me.Label60.TabIndex = 42
        Me.Label60.Text = "規格"
        '
        'TextBox65
        '
        Me.TextBox65.Location = New System.Drawing.Point(323, 209)
        Me.TextBox65.Name = "TextBox65"
        Me.TextBox65.Size = New System.Drawing.Size(113, 19)
        Me.TextBox65.TabIndex = 60
        '
        'TextBox66
        '
        Me.TextBox66.Location = New System.Drawing.Point(323, 189)
        Me.TextBox66.Name = "TextBox66"
        Me.TextBox66.Size = New System.Drawing.Size(113, 19)
        Me.TextBox66.TabIndex = 54
        '
        'TextBox67
        '
        Me.TextBox67.Location = New System.Drawing.Point(323, 169)
        Me.TextBox67.Name = "TextBox67"
        Me.TextBox67.Size = New System.Drawing.Size(113, 19)
        Me.TextBox67.TabIndex = 48
        '
        'TextBox68
        '
        Me.TextBox68.Location = New System.Drawing.Point(323, 149)
        Me.TextBox68.Name = "TextBox68"
        Me.TextBox68.Size = New System.Drawing.Size(113, 19)
        Me.TextBox68.TabIndex = 42
        '
        'TextBox69
        '
        Me.TextBox69.Location = New System.Drawing.Point(323, 129)
        Me.TextBox69.Name = "TextBox69"
        Me.TextBox69.Size = New System.Drawing.Size(113, 19)
        Me.TextBox69.TabIndex = 36
        '
        'TextBox70
        '
        Me.TextBox70.Location = New System.Drawing.Point(323, 109)
        Me.TextBox70.Name = "TextBox70"
        Me.TextBox70.Size = New System.Drawing.Size(113, 19)
        Me.TextBox70.TabIndex = 30
        '
        'TextBox151
        '
        Me.TextBox151.Location = New System.Drawing.Point(323, 89)
        Me.TextBox151.Name = "TextBox151"
        Me.TextBox151.Size = New System.Drawing.Size(113, 19)
        Me.TextBox151.TabIndex = 24
        '
        'TextBox152
        '
        Me.TextBox152.Location = New System.Drawing.Point(323, 69)
        Me.TextBox152.Name = "TextBox152"
        Me.TextBox152.Size = New System.Drawing.Size(113, 19)
        Me.TextBox152.TabIndex = 18
        '
        'TextBox153
        '
        Me.TextBox153.Location = New System.Drawing.Point(323, 49)
        Me.TextBox153.Name = "TextBox153"
        Me.TextBox153.Size = New System.Drawing.Size(113, 19)
        Me.TextBox153.TabIndex = 12
        '
        'TextBox154
        '
        Me.TextBox154.Location = New System.Drawing.Point(323, 30)
        Me.TextBox154.Name = "TextBox154"
        Me.TextBox154.Size = New System.Drawing.Size(113, 19)
        Me.TextBox154.TabIndex = 6
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(120, 15)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(41, 12)
        Me.Label61.TabIndex = 31
        Me.Label61.Text = "商品名"
        '
        'TextBox155
        '
        Me.TextBox155.Location = New System.Drawing.Point(114, 209)
        Me.TextBox155.Name = "TextBox155"
        Me.TextBox155.Size = New System.Drawing.Size(209, 19)
        Me.TextBox155.TabIndex = 59
        '
        'TextBox156
        '
        Me.TextBox156.Location = New System.Drawing.Point(114, 189)
        Me.TextBox156.Name = "TextBox156"
        Me.TextBox156.Size = New System.Drawing.Size(209, 19)
        Me.TextBox156.TabIndex = 53
        '
        'TextBox157
        '
        Me.TextBox157.Location = New System.Drawing.Point(114, 169)
        Me.TextBox157.Name = "TextBox157"
        Me.TextBox157.Size = New System.Drawing.Size(209, 19)
        Me.TextBox157.TabIndex = 47
        '
        'TextBox158
        '
        Me.TextBox158.Location = New System.Drawing.Point(114, 149)
        Me.TextBox158.Name = "TextBox158"
        Me.TextBox158.Size = New System.Drawing.Size(209, 19)
        Me.TextBox158.TabIndex = 41
        '
        'TextBox159
        '
        Me.TextBox159.Location = New System.Drawing.Point(114, 129)
        Me.TextBox159.Name = "TextBox159"
        Me.TextBox159.Size = New System.Drawing.Size(209, 19)
        Me.TextBox159.TabIndex = 35
        '
        'TextBox160
        '
        Me.TextBox160.Location = New System.Drawing.Point(114, 109)
        Me.TextBox160.Name = "TextBox160"
        Me.TextBox160.Size = New System.Drawing.Size(209, 19)
        Me.TextBox160.TabIndex = 29
        '
        'TextBox161
        '
        Me.TextBox161.Location = New System.Drawing.Point(114, 89)
        Me.TextBox161.Name = "TextBox161"
        Me.TextBox161.Size = New System.Drawing.Size(209, 19)
        Me.TextBox161.TabIndex = 23
        '
        'TextBox162
        '
        Me.TextBox162.Location = New System.Drawing.Point(114, 69)
        Me.TextBox162.Name = "TextBox162"
        Me.TextBox162.Size = New System.Drawing.Size(209, 19)
        Me.TextBox162.TabIndex = 17
        '
        'TextBox163
        '
        Me.TextBox163.Location = New System.Drawing.Point(114, 49)
        Me.TextBox163.Name = "TextBox163"
        Me.TextBox163.Size = New System.Drawing.Size(209, 19)
        Me.TextBox163.TabIndex = 11
        '
        'TextBox164
        '
        Me.TextBox164.Location = New System.Drawing.Point(114, 30)
        Me.TextBox164.Name = "TextBox164"
        Me.TextBox164.Size = New System.Drawing.Size(209, 19)
        Me.TextBox164.TabIndex = 5
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Location = New System.Drawing.Point(6, 212)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(17, 12)
        Me.Label62.TabIndex = 20
        Me.Label62.Text = "10"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(6, 192)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(15, 12)
        Me.Label63.TabIndex = 19
        Me.Label63.Text = " 9"
        '
        'Label64
        '
        Me.Label64.AutoSize = True
        Me.Label64.Location = New System.Drawing.Point(6, 172)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(15, 12)
        Me.Label64.TabIndex = 18
        Me.Label64.Text = " 8"
        '
        'Label65
        '
        Me.Label65.AutoSize = True
        Me.Label65.Location = New System.Drawing.Point(6, 156)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(15, 12)
        Me.Label65.TabIndex = 17
        Me.Label65.Text = " 7"
        '
        'Label66
        '
        Me.Label66.AutoSize = True
        Me.Label66.Location = New System.Drawing.Point(6, 136)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(15, 12)
        Me.Label66.TabIndex = 16
        Me.Label66.Text = " 6"
        '
        'Label67
        '
        Me.Label67.AutoSize = True
        Me.Label67.Location = New System.Drawing.Point(6, 116)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(15, 12)
        Me.Label67.TabIndex = 15
        Me.Label67.Text = " 5"
        '
        'Label68
        '
        Me.Label68.AutoSize = True
        Me.Label68.Location = New System.Drawing.Point(6, 96)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(15, 12)
        Me.Label68.TabIndex = 14
        Me.Label68.Text = " 4"
        '
        'Label69
        '
        Me.Label69.AutoSize = True
        Me.Label69.Location = New System.Drawing.Point(6, 76)
        Me.Label69.Name = "Label69"
    End Sub
End Class
