Partial Class frmSeikyu
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbDay = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbMonth = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbNen = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkAll = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbEcode = New System.Windows.Forms.ComboBox()
        Me.cmbScode = New System.Windows.Forms.ComboBox()
        Me.seiPage = New System.Windows.Forms.TabControl()
        Me.seiIchiran = New System.Windows.Forms.TabPage()
        Me.chkTanto = New System.Windows.Forms.CheckBox()
        Me.seiView = New System.Windows.Forms.ListView()
        Me.seikyu = New System.Windows.Forms.TabPage()
        Me.seikyu_meisai = New System.Windows.Forms.ListView()
        Me.seikyu_header = New System.Windows.Forms.ListView()
        Me.nyukin = New System.Windows.Forms.TabPage()
        Me.chkSort = New System.Windows.Forms.CheckBox()
        Me.nyuView = New System.Windows.Forms.ListView()
        Me.seikyuReigai = New System.Windows.Forms.TabPage()
        Me.sei_r_meisai = New System.Windows.Forms.ListView()
        Me.sei_r_header = New System.Windows.Forms.ListView()
        Me.cmbRtoDay = New System.Windows.Forms.ComboBox()
        Me.cmbRtoMonth = New System.Windows.Forms.ComboBox()
        Me.cmbRtoNen = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbRDay = New System.Windows.Forms.ComboBox()
        Me.cmbRMonth = New System.Windows.Forms.ComboBox()
        Me.cmbRNen = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.opkikan = New System.Windows.Forms.RadioButton()
        Me.optsudo = New System.Windows.Forms.RadioButton()
        Me.chkCopy = New System.Windows.Forms.CheckBox()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.seiPage.SuspendLayout()
        Me.seiIchiran.SuspendLayout()
        Me.seikyu.SuspendLayout()
        Me.nyukin.SuspendLayout()
        Me.seikyuReigai.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.cmbDay)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cmbMonth)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cmbNen)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox1.Location = New System.Drawing.Point(8, 27)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(240, 47)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "締日指定"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(206, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 12)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "日締"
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
        Me.cmbDay.TabIndex = 3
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
        Me.cmbMonth.TabIndex = 2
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
        Me.cmbNen.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkAll)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cmbEcode)
        Me.GroupBox2.Controls.Add(Me.cmbScode)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox2.Location = New System.Drawing.Point(254, 28)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(426, 45)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "範囲指定"
        '
        'chkAll
        '
        Me.chkAll.AutoSize = True
        Me.chkAll.Location = New System.Drawing.Point(6, 19)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(45, 16)
        Me.chkAll.TabIndex = 10
        Me.chkAll.Text = "全て"
        Me.chkAll.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(223, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 12)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "～"
        '
        'cmbEcode
        '
        Me.cmbEcode.DropDownHeight = 88
        Me.cmbEcode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEcode.FormattingEnabled = True
        Me.cmbEcode.IntegralHeight = False
        Me.cmbEcode.Location = New System.Drawing.Point(246, 15)
        Me.cmbEcode.Name = "cmbEcode"
        Me.cmbEcode.Size = New System.Drawing.Size(164, 20)
        Me.cmbEcode.TabIndex = 9
        '
        'cmbScode
        '
        Me.cmbScode.DropDownHeight = 88
        Me.cmbScode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbScode.FormattingEnabled = True
        Me.cmbScode.IntegralHeight = False
        Me.cmbScode.Location = New System.Drawing.Point(53, 15)
        Me.cmbScode.Name = "cmbScode"
        Me.cmbScode.Size = New System.Drawing.Size(164, 20)
        Me.cmbScode.TabIndex = 8
        '
        'seiPage
        '
        Me.seiPage.Controls.Add(Me.seiIchiran)
        Me.seiPage.Controls.Add(Me.seikyu)
        Me.seiPage.Controls.Add(Me.nyukin)
        Me.seiPage.Controls.Add(Me.seikyuReigai)
        Me.seiPage.Location = New System.Drawing.Point(12, 78)
        Me.seiPage.Name = "seiPage"
        Me.seiPage.SelectedIndex = 0
        Me.seiPage.Size = New System.Drawing.Size(729, 414)
        Me.seiPage.TabIndex = 8
        '
        'seiIchiran
        '
        Me.seiIchiran.BackColor = System.Drawing.SystemColors.Control
        Me.seiIchiran.Controls.Add(Me.chkTanto)
        Me.seiIchiran.Controls.Add(Me.seiView)
        Me.seiIchiran.Location = New System.Drawing.Point(4, 22)
        Me.seiIchiran.Name = "seiIchiran"
        Me.seiIchiran.Padding = New System.Windows.Forms.Padding(3)
        Me.seiIchiran.Size = New System.Drawing.Size(721, 388)
        Me.seiIchiran.TabIndex = 0
        Me.seiIchiran.Text = "請求一覧表"
        '
        'chkTanto
        '
        Me.chkTanto.AutoSize = True
        Me.chkTanto.Location = New System.Drawing.Point(10, 8)
        Me.chkTanto.Name = "chkTanto"
        Me.chkTanto.Size = New System.Drawing.Size(124, 16)
        Me.chkTanto.TabIndex = 11
        Me.chkTanto.Text = "担当者順に並び替え"
        Me.chkTanto.UseVisualStyleBackColor = True
        '
        'seiView
        '
        Me.seiView.Location = New System.Drawing.Point(6, 28)
        Me.seiView.Name = "seiView"
        Me.seiView.Size = New System.Drawing.Size(645, 348)
        Me.seiView.TabIndex = 0
        Me.seiView.UseCompatibleStateImageBehavior = False
        '
        'seikyu
        '
        Me.seikyu.BackColor = System.Drawing.SystemColors.Control
        Me.seikyu.Controls.Add(Me.seikyu_meisai)
        Me.seikyu.Controls.Add(Me.seikyu_header)
        Me.seikyu.Location = New System.Drawing.Point(4, 22)
        Me.seikyu.Name = "seikyu"
        Me.seikyu.Padding = New System.Windows.Forms.Padding(3)
        Me.seikyu.Size = New System.Drawing.Size(721, 388)
        Me.seikyu.TabIndex = 1
        Me.seikyu.Text = "請求書"
        '
        'seikyu_meisai
        '
        Me.seikyu_meisai.Location = New System.Drawing.Point(6, 115)
        Me.seikyu_meisai.Name = "seikyu_meisai"
        Me.seikyu_meisai.Size = New System.Drawing.Size(645, 269)
        Me.seikyu_meisai.TabIndex = 1
        Me.seikyu_meisai.UseCompatibleStateImageBehavior = False
        '
        'seikyu_header
        '
        Me.seikyu_header.Location = New System.Drawing.Point(6, 6)
        Me.seikyu_header.Name = "seikyu_header"
        Me.seikyu_header.Size = New System.Drawing.Size(645, 107)
        Me.seikyu_header.TabIndex = 0
        Me.seikyu_header.UseCompatibleStateImageBehavior = False
        '
        'nyukin
        '
        Me.nyukin.BackColor = System.Drawing.SystemColors.Control
        Me.nyukin.Controls.Add(Me.chkSort)
        Me.nyukin.Controls.Add(Me.nyuView)
        Me.nyukin.Location = New System.Drawing.Point(4, 22)
        Me.nyukin.Name = "nyukin"
        Me.nyukin.Padding = New System.Windows.Forms.Padding(3)
        Me.nyukin.Size = New System.Drawing.Size(721, 388)
        Me.nyukin.TabIndex = 2
        Me.nyukin.Text = "入金予定表"
        '
        'chkSort
        '
        Me.chkSort.AutoSize = True
        Me.chkSort.Location = New System.Drawing.Point(10, 8)
        Me.chkSort.Name = "chkSort"
        Me.chkSort.Size = New System.Drawing.Size(148, 16)
        Me.chkSort.TabIndex = 12
        Me.chkSort.Text = "入金予定日順に並び替え"
        Me.chkSort.UseVisualStyleBackColor = True
        '
        'nyuView
        '
        Me.nyuView.Location = New System.Drawing.Point(6, 28)
        Me.nyuView.Name = "nyuView"
        Me.nyuView.Size = New System.Drawing.Size(632, 354)
        Me.nyuView.TabIndex = 0
        Me.nyuView.UseCompatibleStateImageBehavior = False
        '
        'seikyuReigai
        '
        Me.seikyuReigai.BackColor = System.Drawing.SystemColors.Control
        Me.seikyuReigai.Controls.Add(Me.sei_r_meisai)
        Me.seikyuReigai.Controls.Add(Me.sei_r_header)
        Me.seikyuReigai.Controls.Add(Me.cmbRtoDay)
        Me.seikyuReigai.Controls.Add(Me.cmbRtoMonth)
        Me.seikyuReigai.Controls.Add(Me.cmbRtoNen)
        Me.seikyuReigai.Controls.Add(Me.Label2)
        Me.seikyuReigai.Controls.Add(Me.cmbRDay)
        Me.seikyuReigai.Controls.Add(Me.cmbRMonth)
        Me.seikyuReigai.Controls.Add(Me.cmbRNen)
        Me.seikyuReigai.Controls.Add(Me.Panel1)
        Me.seikyuReigai.Location = New System.Drawing.Point(4, 22)
        Me.seikyuReigai.Name = "seikyuReigai"
        Me.seikyuReigai.Padding = New System.Windows.Forms.Padding(3)
        Me.seikyuReigai.Size = New System.Drawing.Size(721, 388)
        Me.seikyuReigai.TabIndex = 3
        Me.seikyuReigai.Text = "請求書例外処理"
        '
        'sei_r_meisai
        '
        Me.sei_r_meisai.Location = New System.Drawing.Point(6, 149)
        Me.sei_r_meisai.Name = "sei_r_meisai"
        Me.sei_r_meisai.Size = New System.Drawing.Size(645, 235)
        Me.sei_r_meisai.TabIndex = 9
        Me.sei_r_meisai.UseCompatibleStateImageBehavior = False
        '
        'sei_r_header
        '
        Me.sei_r_header.Location = New System.Drawing.Point(6, 40)
        Me.sei_r_header.Name = "sei_r_header"
        Me.sei_r_header.Size = New System.Drawing.Size(645, 107)
        Me.sei_r_header.TabIndex = 0
        Me.sei_r_header.UseCompatibleStateImageBehavior = False
        '
        'cmbRtoDay
        '
        Me.cmbRtoDay.DropDownHeight = 88
        Me.cmbRtoDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRtoDay.FormattingEnabled = True
        Me.cmbRtoDay.IntegralHeight = False
        Me.cmbRtoDay.Location = New System.Drawing.Point(446, 10)
        Me.cmbRtoDay.Name = "cmbRtoDay"
        Me.cmbRtoDay.Size = New System.Drawing.Size(38, 20)
        Me.cmbRtoDay.TabIndex = 7
        '
        'cmbRtoMonth
        '
        Me.cmbRtoMonth.DropDownHeight = 88
        Me.cmbRtoMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRtoMonth.FormattingEnabled = True
        Me.cmbRtoMonth.IntegralHeight = False
        Me.cmbRtoMonth.Location = New System.Drawing.Point(406, 10)
        Me.cmbRtoMonth.Name = "cmbRtoMonth"
        Me.cmbRtoMonth.Size = New System.Drawing.Size(38, 20)
        Me.cmbRtoMonth.TabIndex = 6
        '
        'cmbRtoNen
        '
        Me.cmbRtoNen.DropDownHeight = 88
        Me.cmbRtoNen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRtoNen.FormattingEnabled = True
        Me.cmbRtoNen.IntegralHeight = False
        Me.cmbRtoNen.Location = New System.Drawing.Point(351, 10)
        Me.cmbRtoNen.Name = "cmbRtoNen"
        Me.cmbRtoNen.Size = New System.Drawing.Size(53, 20)
        Me.cmbRtoNen.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(328, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(17, 12)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "～"
        '
        'cmbRDay
        '
        Me.cmbRDay.DropDownHeight = 88
        Me.cmbRDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRDay.FormattingEnabled = True
        Me.cmbRDay.IntegralHeight = False
        Me.cmbRDay.Location = New System.Drawing.Point(284, 10)
        Me.cmbRDay.Name = "cmbRDay"
        Me.cmbRDay.Size = New System.Drawing.Size(38, 20)
        Me.cmbRDay.TabIndex = 3
        '
        'cmbRMonth
        '
        Me.cmbRMonth.DropDownHeight = 88
        Me.cmbRMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRMonth.FormattingEnabled = True
        Me.cmbRMonth.IntegralHeight = False
        Me.cmbRMonth.Location = New System.Drawing.Point(244, 10)
        Me.cmbRMonth.Name = "cmbRMonth"
        Me.cmbRMonth.Size = New System.Drawing.Size(38, 20)
        Me.cmbRMonth.TabIndex = 2
        '
        'cmbRNen
        '
        Me.cmbRNen.DropDownHeight = 88
        Me.cmbRNen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRNen.FormattingEnabled = True
        Me.cmbRNen.IntegralHeight = False
        Me.cmbRNen.Location = New System.Drawing.Point(190, 10)
        Me.cmbRNen.Name = "cmbRNen"
        Me.cmbRNen.Size = New System.Drawing.Size(53, 20)
        Me.cmbRNen.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.opkikan)
        Me.Panel1.Controls.Add(Me.optsudo)
        Me.Panel1.Location = New System.Drawing.Point(10, 6)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(174, 28)
        Me.Panel1.TabIndex = 0
        '
        'opkikan
        '
        Me.opkikan.AutoSize = True
        Me.opkikan.Location = New System.Drawing.Point(84, 5)
        Me.opkikan.Name = "opkikan"
        Me.opkikan.Size = New System.Drawing.Size(71, 16)
        Me.opkikan.TabIndex = 1
        Me.opkikan.TabStop = True
        Me.opkikan.Text = "期間請求"
        Me.opkikan.UseVisualStyleBackColor = True
        '
        'optsudo
        '
        Me.optsudo.AutoSize = True
        Me.optsudo.Checked = True
        Me.optsudo.Location = New System.Drawing.Point(7, 5)
        Me.optsudo.Name = "optsudo"
        Me.optsudo.Size = New System.Drawing.Size(71, 16)
        Me.optsudo.TabIndex = 0
        Me.optsudo.TabStop = True
        Me.optsudo.Text = "都度請求"
        Me.optsudo.UseVisualStyleBackColor = True
        '
        'chkCopy
        '
        Me.chkCopy.AutoSize = True
        Me.chkCopy.Location = New System.Drawing.Point(687, 45)
        Me.chkCopy.Name = "chkCopy"
        Me.chkCopy.Size = New System.Drawing.Size(60, 16)
        Me.chkCopy.TabIndex = 9
        Me.chkCopy.Text = "控印刷"
        Me.chkCopy.UseVisualStyleBackColor = True
        '
        'ToolStrip
        '
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(751, 25)
        Me.ToolStrip.TabIndex = 42
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'frmSeikyu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(751, 498)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.chkCopy)
        Me.Controls.Add(Me.seiPage)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.Name = "frmSeikyu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "請求書"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.seiPage.ResumeLayout(False)
        Me.seiIchiran.ResumeLayout(False)
        Me.seiIchiran.PerformLayout()
        Me.seikyu.ResumeLayout(False)
        Me.nyukin.ResumeLayout(False)
        Me.nyukin.PerformLayout()
        Me.seikyuReigai.ResumeLayout(False)
        Me.seikyuReigai.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbDay As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbNen As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbEcode As System.Windows.Forms.ComboBox
    Friend WithEvents cmbScode As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Friend WithEvents seiPage As System.Windows.Forms.TabControl
    Friend WithEvents seiIchiran As System.Windows.Forms.TabPage
    Friend WithEvents seikyu As System.Windows.Forms.TabPage
    Friend WithEvents nyukin As System.Windows.Forms.TabPage

End Class
