<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMT30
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.opdel = New System.Windows.Forms.RadioButton
        Me.opsyu = New System.Windows.Forms.RadioButton
        Me.opent = New System.Windows.Forms.RadioButton
        Me.selTab = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.kenlist = New System.Windows.Forms.ListBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbkana = New System.Windows.Forms.ComboBox
        Me.kanalist = New System.Windows.Forms.ListBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.cmbbun = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.bunlist = New System.Windows.Forms.ListBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.sycode = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbbuncode = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.syname = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.furigana = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.kikaku = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.tani = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.shitan = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.cmbtana = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.uritan = New System.Windows.Forms.TextBox
        Me.cmbzei = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.cmbZaiko = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.page = New System.Windows.Forms.TabControl
        Me.dataPage = New System.Windows.Forms.TabPage
        Me.printPage = New System.Windows.Forms.TabPage
        Me.printView = New System.Windows.Forms.ListView
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.GroupBox1.SuspendLayout()
        Me.selTab.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.page.SuspendLayout()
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
        Me.GroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(196, 46)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "処理選択"
        '
        'opdel
        '
        Me.opdel.AutoSize = True
        Me.opdel.ForeColor = System.Drawing.Color.Black
        Me.opdel.Location = New System.Drawing.Point(131, 18)
        Me.opdel.Name = "opdel"
        Me.opdel.Size = New System.Drawing.Size(47, 16)
        Me.opdel.TabIndex = 1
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
        Me.opsyu.TabIndex = 1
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
        Me.opent.TabIndex = 0
        Me.opent.TabStop = True
        Me.opent.Text = "登録"
        Me.opent.UseVisualStyleBackColor = True
        '
        'selTab
        '
        Me.selTab.Controls.Add(Me.TabPage1)
        Me.selTab.Controls.Add(Me.TabPage2)
        Me.selTab.Controls.Add(Me.TabPage3)
        Me.selTab.Location = New System.Drawing.Point(3, 58)
        Me.selTab.Name = "selTab"
        Me.selTab.SelectedIndex = 0
        Me.selTab.Size = New System.Drawing.Size(216, 220)
        Me.selTab.TabIndex = 1
        Me.selTab.TabStop = False
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.kenlist)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(208, 194)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "コード"
        '
        'kenlist
        '
        Me.kenlist.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.kenlist.FormattingEnabled = True
        Me.kenlist.HorizontalScrollbar = True
        Me.kenlist.ItemHeight = 12
        Me.kenlist.Location = New System.Drawing.Point(5, 6)
        Me.kenlist.Name = "kenlist"
        Me.kenlist.Size = New System.Drawing.Size(196, 184)
        Me.kenlist.TabIndex = 20
        Me.kenlist.TabStop = False
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.cmbkana)
        Me.TabPage2.Controls.Add(Me.kanalist)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(208, 194)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "フリガナ"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "条件"
        '
        'cmbkana
        '
        Me.cmbkana.DropDownHeight = 88
        Me.cmbkana.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbkana.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbkana.FormattingEnabled = True
        Me.cmbkana.IntegralHeight = False
        Me.cmbkana.Location = New System.Drawing.Point(67, 15)
        Me.cmbkana.Name = "cmbkana"
        Me.cmbkana.Size = New System.Drawing.Size(111, 20)
        Me.cmbkana.TabIndex = 2
        '
        'kanalist
        '
        Me.kanalist.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.kanalist.FormattingEnabled = True
        Me.kanalist.HorizontalScrollbar = True
        Me.kanalist.ItemHeight = 12
        Me.kanalist.Location = New System.Drawing.Point(5, 41)
        Me.kanalist.Name = "kanalist"
        Me.kanalist.Size = New System.Drawing.Size(196, 148)
        Me.kanalist.TabIndex = 21
        Me.kanalist.TabStop = False
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.cmbbun)
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Controls.Add(Me.bunlist)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(208, 194)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "分類"
        '
        'cmbbun
        '
        Me.cmbbun.DropDownHeight = 88
        Me.cmbbun.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbbun.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbbun.FormattingEnabled = True
        Me.cmbbun.IntegralHeight = False
        Me.cmbbun.Location = New System.Drawing.Point(67, 15)
        Me.cmbbun.Name = "cmbbun"
        Me.cmbbun.Size = New System.Drawing.Size(111, 20)
        Me.cmbbun.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(23, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "条件"
        '
        'bunlist
        '
        Me.bunlist.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.bunlist.FormattingEnabled = True
        Me.bunlist.HorizontalScrollbar = True
        Me.bunlist.ItemHeight = 12
        Me.bunlist.Location = New System.Drawing.Point(5, 41)
        Me.bunlist.Name = "bunlist"
        Me.bunlist.Size = New System.Drawing.Size(196, 148)
        Me.bunlist.TabIndex = 22
        Me.bunlist.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(24, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "条件"
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.ItemHeight = 12
        Me.ListBox1.Location = New System.Drawing.Point(6, 41)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(196, 136)
        Me.ListBox1.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Navy
        Me.Label4.Location = New System.Drawing.Point(243, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 12)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "商品コード"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'sycode
        '
        Me.sycode.Location = New System.Drawing.Point(305, 37)
        Me.sycode.MaxLength = 13
        Me.sycode.Name = "sycode"
        Me.sycode.Size = New System.Drawing.Size(91, 19)
        Me.sycode.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Navy
        Me.Label5.Location = New System.Drawing.Point(510, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 12)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "分類コード"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbbuncode
        '
        Me.cmbbuncode.DropDownHeight = 88
        Me.cmbbuncode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbbuncode.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbbuncode.FormattingEnabled = True
        Me.cmbbuncode.IntegralHeight = False
        Me.cmbbuncode.Location = New System.Drawing.Point(576, 29)
        Me.cmbbuncode.Name = "cmbbuncode"
        Me.cmbbuncode.Size = New System.Drawing.Size(126, 20)
        Me.cmbbuncode.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Navy
        Me.Label6.Location = New System.Drawing.Point(258, 65)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(41, 12)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "商品名"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'syname
        '
        Me.syname.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.syname.Location = New System.Drawing.Point(305, 62)
        Me.syname.MaxLength = 25
        Me.syname.Name = "syname"
        Me.syname.Size = New System.Drawing.Size(261, 19)
        Me.syname.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Navy
        Me.Label7.Location = New System.Drawing.Point(258, 90)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 12)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "フリガナ"
        '
        'furigana
        '
        Me.furigana.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.furigana.Location = New System.Drawing.Point(305, 87)
        Me.furigana.MaxLength = 15
        Me.furigana.Name = "furigana"
        Me.furigana.Size = New System.Drawing.Size(158, 19)
        Me.furigana.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(269, 115)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 12)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "規格"
        '
        'kikaku
        '
        Me.kikaku.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.kikaku.Location = New System.Drawing.Point(305, 112)
        Me.kikaku.MaxLength = 15
        Me.kikaku.Name = "kikaku"
        Me.kikaku.Size = New System.Drawing.Size(158, 19)
        Me.kikaku.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(269, 140)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(29, 12)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "単位"
        '
        'tani
        '
        Me.tani.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.tani.Location = New System.Drawing.Point(305, 137)
        Me.tani.MaxLength = 6
        Me.tani.Name = "tani"
        Me.tani.Size = New System.Drawing.Size(104, 19)
        Me.tani.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(243, 190)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(53, 12)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "仕入単価"
        '
        'shitan
        '
        Me.shitan.Location = New System.Drawing.Point(305, 187)
        Me.shitan.Name = "shitan"
        Me.shitan.Size = New System.Drawing.Size(104, 19)
        Me.shitan.TabIndex = 10
        Me.shitan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(267, 245)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 12)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "棚番"
        '
        'cmbtana
        '
        Me.cmbtana.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbtana.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbtana.FormattingEnabled = True
        Me.cmbtana.Location = New System.Drawing.Point(305, 242)
        Me.cmbtana.Name = "cmbtana"
        Me.cmbtana.Size = New System.Drawing.Size(104, 20)
        Me.cmbtana.TabIndex = 12
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(243, 165)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(53, 12)
        Me.Label12.TabIndex = 23
        Me.Label12.Text = "売上単価"
        '
        'uritan
        '
        Me.uritan.Location = New System.Drawing.Point(305, 162)
        Me.uritan.Name = "uritan"
        Me.uritan.Size = New System.Drawing.Size(104, 19)
        Me.uritan.TabIndex = 9
        Me.uritan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbzei
        '
        Me.cmbzei.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbzei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbzei.FormattingEnabled = True
        Me.cmbzei.Location = New System.Drawing.Point(305, 212)
        Me.cmbzei.Name = "cmbzei"
        Me.cmbzei.Size = New System.Drawing.Size(104, 20)
        Me.cmbzei.TabIndex = 11
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Navy
        Me.Label13.Location = New System.Drawing.Point(243, 215)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(53, 12)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = "課税区分"
        '
        'cmbZaiko
        '
        Me.cmbZaiko.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbZaiko.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbZaiko.FormattingEnabled = True
        Me.cmbZaiko.Location = New System.Drawing.Point(305, 273)
        Me.cmbZaiko.Name = "cmbZaiko"
        Me.cmbZaiko.Size = New System.Drawing.Size(104, 20)
        Me.cmbZaiko.TabIndex = 13
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Navy
        Me.Label14.Location = New System.Drawing.Point(243, 276)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(53, 12)
        Me.Label14.TabIndex = 28
        Me.Label14.Text = "在庫区分"
        '
        'page
        '
        Me.page.Controls.Add(Me.dataPage)
        Me.page.Controls.Add(Me.printPage)
        Me.page.Location = New System.Drawing.Point(12, 27)
        Me.page.Name = "page"
        Me.page.SelectedIndex = 0
        Me.page.Size = New System.Drawing.Size(725, 338)
        Me.page.TabIndex = 30
        '
        'dataPage
        '
        Me.dataPage.BackColor = System.Drawing.SystemColors.Control
        Me.dataPage.Controls.Add(Me.selTab)
        Me.dataPage.Controls.Add(Me.Label5)
        Me.dataPage.Controls.Add(Me.cmbbuncode)
        Me.dataPage.Controls.Add(Me.cmbZaiko)
        Me.dataPage.Controls.Add(Me.Label14)
        Me.dataPage.Controls.Add(Me.GroupBox1)
        Me.dataPage.Controls.Add(Me.Label4)
        Me.dataPage.Controls.Add(Me.cmbtana)
        Me.dataPage.Controls.Add(Me.Label13)
        Me.dataPage.Controls.Add(Me.Label11)
        Me.dataPage.Controls.Add(Me.sycode)
        Me.dataPage.Controls.Add(Me.cmbzei)
        Me.dataPage.Controls.Add(Me.syname)
        Me.dataPage.Controls.Add(Me.uritan)
        Me.dataPage.Controls.Add(Me.Label12)
        Me.dataPage.Controls.Add(Me.Label10)
        Me.dataPage.Controls.Add(Me.shitan)
        Me.dataPage.Controls.Add(Me.Label6)
        Me.dataPage.Controls.Add(Me.furigana)
        Me.dataPage.Controls.Add(Me.Label7)
        Me.dataPage.Controls.Add(Me.kikaku)
        Me.dataPage.Controls.Add(Me.Label8)
        Me.dataPage.Controls.Add(Me.tani)
        Me.dataPage.Controls.Add(Me.Label9)
        Me.dataPage.Location = New System.Drawing.Point(4, 22)
        Me.dataPage.Name = "dataPage"
        Me.dataPage.Padding = New System.Windows.Forms.Padding(3)
        Me.dataPage.Size = New System.Drawing.Size(717, 312)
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
        Me.printPage.Size = New System.Drawing.Size(717, 312)
        Me.printPage.TabIndex = 1
        Me.printPage.Text = "印刷"
        '
        'printView
        '
        Me.printView.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.printView.Location = New System.Drawing.Point(6, 9)
        Me.printView.Name = "printView"
        Me.printView.Size = New System.Drawing.Size(662, 300)
        Me.printView.TabIndex = 1
        Me.printView.UseCompatibleStateImageBehavior = False
        '
        'ToolStrip
        '
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(745, 25)
        Me.ToolStrip.TabIndex = 40
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'frmMT30
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(745, 374)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.page)
        Me.MaximizeBox = False
        Me.Name = "frmMT30"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "商品設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.selTab.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.page.ResumeLayout(False)
        Me.dataPage.ResumeLayout(False)
        Me.dataPage.PerformLayout()
        Me.printPage.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents opdel As System.Windows.Forms.RadioButton
    Friend WithEvents opsyu As System.Windows.Forms.RadioButton
    Friend WithEvents opent As System.Windows.Forms.RadioButton
    Friend WithEvents selTab As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents kenlist As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbkana As System.Windows.Forms.ComboBox
    Friend WithEvents kanalist As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents bunlist As System.Windows.Forms.ListBox
    Friend WithEvents cmbbun As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents sycode As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbbuncode As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents syname As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents furigana As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents kikaku As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents tani As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents shitan As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbtana As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents uritan As System.Windows.Forms.TextBox
    Friend WithEvents cmbzei As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmbZaiko As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents page As System.Windows.Forms.TabControl
    Friend WithEvents dataPage As System.Windows.Forms.TabPage
    Friend WithEvents printPage As System.Windows.Forms.TabPage
    Friend WithEvents printView As System.Windows.Forms.ListView
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip

End Class
