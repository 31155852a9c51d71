<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTkSelect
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
        Me.tkTab = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.kenlist = New System.Windows.Forms.ListBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.kanalist = New System.Windows.Forms.ListBox
        Me.cmbKana = New System.Windows.Forms.ComboBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.tanlist = New System.Windows.Forms.ListBox
        Me.cmbTan = New System.Windows.Forms.ComboBox
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCan = New System.Windows.Forms.Button
        Me.chkTab = New System.Windows.Forms.CheckBox
        Me.tkTab.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'tkTab
        '
        Me.tkTab.Controls.Add(Me.TabPage1)
        Me.tkTab.Controls.Add(Me.TabPage2)
        Me.tkTab.Controls.Add(Me.TabPage3)
        Me.tkTab.Location = New System.Drawing.Point(4, 12)
        Me.tkTab.Name = "tkTab"
        Me.tkTab.SelectedIndex = 0
        Me.tkTab.Size = New System.Drawing.Size(295, 211)
        Me.tkTab.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.kenlist)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(287, 185)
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
        Me.TabPage2.Size = New System.Drawing.Size(287, 185)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "フリガナ"
        '
        'kanalist
        '
        Me.kanalist.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.kanalist.FormattingEnabled = True
        Me.kanalist.HorizontalScrollbar = True
        Me.kanalist.ItemHeight = 12
        Me.kanalist.Location = New System.Drawing.Point(8, 32)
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
        Me.TabPage3.Controls.Add(Me.tanlist)
        Me.TabPage3.Controls.Add(Me.cmbTan)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(287, 185)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "担当者"
        '
        'tanlist
        '
        Me.tanlist.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.tanlist.FormattingEnabled = True
        Me.tanlist.HorizontalScrollbar = True
        Me.tanlist.ItemHeight = 12
        Me.tanlist.Location = New System.Drawing.Point(8, 32)
        Me.tanlist.Name = "tanlist"
        Me.tanlist.Size = New System.Drawing.Size(270, 148)
        Me.tanlist.TabIndex = 2
        '
        'cmbTan
        '
        Me.cmbTan.DropDownHeight = 88
        Me.cmbTan.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTan.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbTan.FormattingEnabled = True
        Me.cmbTan.IntegralHeight = False
        Me.cmbTan.Location = New System.Drawing.Point(10, 6)
        Me.cmbTan.Name = "cmbTan"
        Me.cmbTan.Size = New System.Drawing.Size(173, 20)
        Me.cmbTan.TabIndex = 1
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(125, 227)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(84, 25)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCan
        '
        Me.btnCan.Location = New System.Drawing.Point(215, 227)
        Me.btnCan.Name = "btnCan"
        Me.btnCan.Size = New System.Drawing.Size(84, 25)
        Me.btnCan.TabIndex = 4
        Me.btnCan.Text = "閉じる(&C)"
        Me.btnCan.UseVisualStyleBackColor = True
        '
        'chkTab
        '
        Me.chkTab.AutoSize = True
        Me.chkTab.Location = New System.Drawing.Point(16, 232)
        Me.chkTab.Name = "chkTab"
        Me.chkTab.Size = New System.Drawing.Size(98, 16)
        Me.chkTab.TabIndex = 5
        Me.chkTab.Text = "タブ選択を維持"
        Me.chkTab.UseVisualStyleBackColor = True
        '
        'frmTkSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(306, 260)
        Me.Controls.Add(Me.chkTab)
        Me.Controls.Add(Me.btnCan)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.tkTab)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTkSelect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.tkTab.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tkTab As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents kenlist As System.Windows.Forms.ListBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents kanalist As System.Windows.Forms.ListBox
    Friend WithEvents cmbKana As System.Windows.Forms.ComboBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents tanlist As System.Windows.Forms.ListBox
    Friend WithEvents cmbTan As System.Windows.Forms.ComboBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCan As System.Windows.Forms.Button
    Friend WithEvents chkTab As System.Windows.Forms.CheckBox
End Class
