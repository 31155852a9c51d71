<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDenSearch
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtDenNo = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbNen = New System.Windows.Forms.ComboBox()
        Me.cmbMonth = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.dlist = New System.Windows.Forms.ListBox()
        Me.chkCopy = New System.Windows.Forms.CheckBox()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.selPage = New System.Windows.Forms.TabControl()
        Me.datePage = New System.Windows.Forms.TabPage()
        Me.tkpage = New System.Windows.Forms.TabPage()
        Me.tklist = New System.Windows.Forms.ListBox()
        Me.cmbSel = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbDay = New System.Windows.Forms.ComboBox()
        Me.chkDay = New System.Windows.Forms.CheckBox()
        Me.kensaku = New System.Windows.Forms.GroupBox()
        Me.GroupBox1.SuspendLayout()
        Me.selPage.SuspendLayout()
        Me.datePage.SuspendLayout()
        Me.tkpage.SuspendLayout()
        Me.kensaku.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnSearch)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtDenNo)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox1.Location = New System.Drawing.Point(8, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(299, 47)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "伝票番号検索"
        '
        'btnSearch
        '
        Me.btnSearch.ForeColor = System.Drawing.Color.Black
        Me.btnSearch.Location = New System.Drawing.Point(194, 14)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(88, 25)
        Me.btnSearch.TabIndex = 3
        Me.btnSearch.Text = "OK"
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(21, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "伝票番号"
        '
        'txtDenNo
        '
        Me.txtDenNo.Location = New System.Drawing.Point(80, 17)
        Me.txtDenNo.Name = "txtDenNo"
        Me.txtDenNo.Size = New System.Drawing.Size(101, 19)
        Me.txtDenNo.TabIndex = 0
        Me.txtDenNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(84, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "年"
        '
        'cmbNen
        '
        Me.cmbNen.DropDownHeight = 88
        Me.cmbNen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNen.FormattingEnabled = True
        Me.cmbNen.IntegralHeight = False
        Me.cmbNen.Location = New System.Drawing.Point(25, 16)
        Me.cmbNen.Name = "cmbNen"
        Me.cmbNen.Size = New System.Drawing.Size(53, 20)
        Me.cmbNen.TabIndex = 5
        '
        'cmbMonth
        '
        Me.cmbMonth.DropDownHeight = 88
        Me.cmbMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMonth.FormattingEnabled = True
        Me.cmbMonth.IntegralHeight = False
        Me.cmbMonth.Location = New System.Drawing.Point(107, 16)
        Me.cmbMonth.Name = "cmbMonth"
        Me.cmbMonth.Size = New System.Drawing.Size(38, 20)
        Me.cmbMonth.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(151, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 12)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "月"
        '
        'dlist
        '
        Me.dlist.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dlist.FormattingEnabled = True
        Me.dlist.HorizontalScrollbar = True
        Me.dlist.ItemHeight = 12
        Me.dlist.Location = New System.Drawing.Point(7, 6)
        Me.dlist.Name = "dlist"
        Me.dlist.Size = New System.Drawing.Size(279, 136)
        Me.dlist.TabIndex = 8
        '
        'chkCopy
        '
        Me.chkCopy.AutoSize = True
        Me.chkCopy.Location = New System.Drawing.Point(19, 295)
        Me.chkCopy.Name = "chkCopy"
        Me.chkCopy.Size = New System.Drawing.Size(72, 16)
        Me.chkCopy.TabIndex = 9
        Me.chkCopy.Text = "伝票複写"
        Me.chkCopy.UseVisualStyleBackColor = True
        '
        'btnEnd
        '
        Me.btnEnd.Location = New System.Drawing.Point(202, 290)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(88, 25)
        Me.btnEnd.TabIndex = 10
        Me.btnEnd.Text = "閉じる(&C)"
        Me.btnEnd.UseVisualStyleBackColor = True
        '
        'selPage
        '
        Me.selPage.Controls.Add(Me.datePage)
        Me.selPage.Controls.Add(Me.tkpage)
        Me.selPage.Location = New System.Drawing.Point(8, 108)
        Me.selPage.Name = "selPage"
        Me.selPage.SelectedIndex = 0
        Me.selPage.Size = New System.Drawing.Size(301, 176)
        Me.selPage.TabIndex = 11
        '
        'datePage
        '
        Me.datePage.BackColor = System.Drawing.SystemColors.Control
        Me.datePage.Controls.Add(Me.dlist)
        Me.datePage.Location = New System.Drawing.Point(4, 22)
        Me.datePage.Name = "datePage"
        Me.datePage.Padding = New System.Windows.Forms.Padding(3)
        Me.datePage.Size = New System.Drawing.Size(293, 150)
        Me.datePage.TabIndex = 0
        Me.datePage.Text = "日付順"
        '
        'tkpage
        '
        Me.tkpage.BackColor = System.Drawing.SystemColors.Control
        Me.tkpage.Controls.Add(Me.tklist)
        Me.tkpage.Controls.Add(Me.cmbSel)
        Me.tkpage.Controls.Add(Me.Label5)
        Me.tkpage.Location = New System.Drawing.Point(4, 22)
        Me.tkpage.Name = "tkpage"
        Me.tkpage.Padding = New System.Windows.Forms.Padding(3)
        Me.tkpage.Size = New System.Drawing.Size(293, 150)
        Me.tkpage.TabIndex = 1
        Me.tkpage.Text = "取引先順"
        '
        'tklist
        '
        Me.tklist.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tklist.FormattingEnabled = True
        Me.tklist.HorizontalScrollbar = True
        Me.tklist.ItemHeight = 12
        Me.tklist.Location = New System.Drawing.Point(7, 32)
        Me.tklist.Name = "tklist"
        Me.tklist.Size = New System.Drawing.Size(279, 112)
        Me.tklist.TabIndex = 9
        '
        'cmbSel
        '
        Me.cmbSel.DropDownHeight = 88
        Me.cmbSel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSel.FormattingEnabled = True
        Me.cmbSel.IntegralHeight = False
        Me.cmbSel.Location = New System.Drawing.Point(62, 7)
        Me.cmbSel.Name = "cmbSel"
        Me.cmbSel.Size = New System.Drawing.Size(210, 20)
        Me.cmbSel.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(15, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 12)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "取引先"
        '
        'cmbDay
        '
        Me.cmbDay.DropDownHeight = 88
        Me.cmbDay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDay.FormattingEnabled = True
        Me.cmbDay.IntegralHeight = False
        Me.cmbDay.Location = New System.Drawing.Point(174, 16)
        Me.cmbDay.Name = "cmbDay"
        Me.cmbDay.Size = New System.Drawing.Size(38, 20)
        Me.cmbDay.TabIndex = 12
        '
        'chkDay
        '
        Me.chkDay.AutoSize = True
        Me.chkDay.ForeColor = System.Drawing.Color.Black
        Me.chkDay.Location = New System.Drawing.Point(218, 18)
        Me.chkDay.Name = "chkDay"
        Me.chkDay.Size = New System.Drawing.Size(60, 16)
        Me.chkDay.TabIndex = 14
        Me.chkDay.Text = "日有効"
        Me.chkDay.UseVisualStyleBackColor = True
        '
        'kensaku
        '
        Me.kensaku.Controls.Add(Me.cmbNen)
        Me.kensaku.Controls.Add(Me.chkDay)
        Me.kensaku.Controls.Add(Me.Label3)
        Me.kensaku.Controls.Add(Me.cmbMonth)
        Me.kensaku.Controls.Add(Me.cmbDay)
        Me.kensaku.Controls.Add(Me.Label4)
        Me.kensaku.ForeColor = System.Drawing.Color.Navy
        Me.kensaku.Location = New System.Drawing.Point(12, 56)
        Me.kensaku.Name = "kensaku"
        Me.kensaku.Size = New System.Drawing.Size(295, 46)
        Me.kensaku.TabIndex = 15
        Me.kensaku.TabStop = False
        Me.kensaku.Text = "検索年月"
        '
        'frmDenSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(316, 322)
        Me.Controls.Add(Me.kensaku)
        Me.Controls.Add(Me.selPage)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.chkCopy)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.Name = "frmDenSearch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "伝票検索"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.selPage.ResumeLayout(False)
        Me.datePage.ResumeLayout(False)
        Me.tkpage.ResumeLayout(False)
        Me.tkpage.PerformLayout()
        Me.kensaku.ResumeLayout(False)
        Me.kensaku.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDenNo As System.Windows.Forms.TextBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbNen As System.Windows.Forms.ComboBox
    Friend WithEvents cmbMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents dlist As System.Windows.Forms.ListBox
    Friend WithEvents chkCopy As System.Windows.Forms.CheckBox
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents selPage As System.Windows.Forms.TabControl
    Friend WithEvents datePage As System.Windows.Forms.TabPage
    Friend WithEvents tkpage As System.Windows.Forms.TabPage
    Friend WithEvents tklist As System.Windows.Forms.ListBox
    Friend WithEvents cmbSel As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbDay As System.Windows.Forms.ComboBox
    Friend WithEvents chkDay As System.Windows.Forms.CheckBox
    Friend WithEvents kensaku As System.Windows.Forms.GroupBox
End Class
