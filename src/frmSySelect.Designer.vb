<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSySelect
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

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.syTab = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.kenlist = New System.Windows.Forms.ListBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.kanalist = New System.Windows.Forms.ListBox
        Me.cmbKana = New System.Windows.Forms.ComboBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.bunlist = New System.Windows.Forms.ListBox
        Me.cmbBun = New System.Windows.Forms.ComboBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.cmbTk = New System.Windows.Forms.ComboBox
        Me.tklist = New System.Windows.Forms.ListBox
        Me.chkTab = New System.Windows.Forms.CheckBox
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCan = New System.Windows.Forms.Button
        Me.syTab.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'syTab
        '
        Me.syTab.Controls.Add(Me.TabPage1)
        Me.syTab.Controls.Add(Me.TabPage2)
        Me.syTab.Controls.Add(Me.TabPage3)
        Me.syTab.Controls.Add(Me.TabPage4)
        Me.syTab.Location = New System.Drawing.Point(4, 12)
        Me.syTab.Name = "syTab"
        Me.syTab.SelectedIndex = 0
        Me.syTab.Size = New System.Drawing.Size(295, 214)
        Me.syTab.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.kenlist)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(287, 188)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "コード"
        '
        'kenlist
        '
        Me.kenlist.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.kenlist.FormattingEnabled = True
        Me.kenlist.HorizontalScrollbar = True
        Me.kenlist.ItemHeight = 12
        Me.kenlist.Location = New System.Drawing.Point(8, 6)
        Me.kenlist.Name = "kenlist"
        Me.kenlist.Size = New System.Drawing.Size(270, 172)
        Me.kenlist.TabIndex = 0
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.kanalist)
        Me.TabPage2.Controls.Add(Me.cmbKana)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(287, 188)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "フリガナ"
        '
        'kanalist
        '
        Me.kanalist.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.kanalist.FormattingEnabled = True
        Me.kanalist.HorizontalScrollbar = True
        Me.kanalist.ItemHeight = 12
        Me.kanalist.Location = New System.Drawing.Point(8, 37)
        Me.kanalist.Name = "kanalist"
        Me.kanalist.Size = New System.Drawing.Size(270, 148)
        Me.kanalist.TabIndex = 1
        '
        'cmbKana
        '
        Me.cmbKana.DropDownHeight = 88
        Me.cmbKana.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKana.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbKana.FormattingEnabled = True
        Me.cmbKana.IntegralHeight = False
        Me.cmbKana.Location = New System.Drawing.Point(10, 6)
        Me.cmbKana.Name = "cmbKana"
        Me.cmbKana.Size = New System.Drawing.Size(173, 20)
        Me.cmbKana.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.bunlist)
        Me.TabPage3.Controls.Add(Me.cmbBun)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(287, 188)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "分類"
        '
        'bunlist
        '
        Me.bunlist.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.bunlist.FormattingEnabled = True
        Me.bunlist.HorizontalScrollbar = True
        Me.bunlist.ItemHeight = 12
        Me.bunlist.Location = New System.Drawing.Point(8, 32)
        Me.bunlist.Name = "bunlist"
        Me.bunlist.Size = New System.Drawing.Size(270, 148)
        Me.bunlist.TabIndex = 2
        '
        'cmbBun
        '
        Me.cmbBun.DropDownHeight = 88
        Me.cmbBun.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBun.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbBun.FormattingEnabled = True
        Me.cmbBun.IntegralHeight = False
        Me.cmbBun.Location = New System.Drawing.Point(10, 6)
        Me.cmbBun.Name = "cmbBun"
        Me.cmbBun.Size = New System.Drawing.Size(173, 20)
        Me.cmbBun.TabIndex = 1
        '
        'TabPage4
        '
        Me.TabPage4.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage4.Controls.Add(Me.cmbTk)
        Me.TabPage4.Controls.Add(Me.tklist)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(287, 188)
        Me.TabPage4.TabIndex = 3
        '
        'cmbTk
        '
        Me.cmbTk.DropDownHeight = 88
        Me.cmbTk.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTk.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbTk.FormattingEnabled = True
        Me.cmbTk.IntegralHeight = False
        Me.cmbTk.Location = New System.Drawing.Point(10, 6)
        Me.cmbTk.Name = "cmbTk"
        Me.cmbTk.Size = New System.Drawing.Size(173, 20)
        Me.cmbTk.TabIndex = 4
        '
        'tklist
        '
        Me.tklist.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tklist.FormattingEnabled = True
        Me.tklist.HorizontalScrollbar = True
        Me.tklist.ItemHeight = 12
        Me.tklist.Location = New System.Drawing.Point(8, 32)
        Me.tklist.Name = "tklist"
        Me.tklist.Size = New System.Drawing.Size(270, 148)
        Me.tklist.TabIndex = 3
        '
        'chkTab
        '
        Me.chkTab.AutoSize = True
        Me.chkTab.Location = New System.Drawing.Point(16, 233)
        Me.chkTab.Name = "chkTab"
        Me.chkTab.Size = New System.Drawing.Size(98, 16)
        Me.chkTab.TabIndex = 1
        Me.chkTab.Text = "タブ選択を維持"
        Me.chkTab.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(125, 227)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(84, 25)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCan
        '
        Me.btnCan.Location = New System.Drawing.Point(215, 228)
        Me.btnCan.Name = "btnCan"
        Me.btnCan.Size = New System.Drawing.Size(84, 25)
        Me.btnCan.TabIndex = 3
        Me.btnCan.Text = "キャンセル(&C)"
        Me.btnCan.UseVisualStyleBackColor = True
        '
        'frmSySelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(306, 261)
        Me.Controls.Add(Me.btnCan)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.chkTab)
        Me.Controls.Add(Me.syTab)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSySelect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "商品検索"
        Me.syTab.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents syTab As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents kenlist As System.Windows.Forms.ListBox
    Friend WithEvents kanalist As System.Windows.Forms.ListBox
    Friend WithEvents cmbKana As System.Windows.Forms.ComboBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents bunlist As System.Windows.Forms.ListBox
    Friend WithEvents cmbBun As System.Windows.Forms.ComboBox
    Friend WithEvents chkTab As System.Windows.Forms.CheckBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCan As System.Windows.Forms.Button
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents cmbTk As System.Windows.Forms.ComboBox
    Friend WithEvents tklist As System.Windows.Forms.ListBox
End Class
