<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDbOpt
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
        Me.lbMsg = New System.Windows.Forms.Label
        Me.txtMdb = New System.Windows.Forms.TextBox
        Me.MenuStrip = New System.Windows.Forms.MenuStrip
        Me.selTab = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.chk手形 = New System.Windows.Forms.CheckBox
        Me.btnUriExe = New System.Windows.Forms.Button
        Me.btnKaiExe = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lbCom = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.selTab.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbMsg)
        Me.GroupBox1.Controls.Add(Me.txtMdb)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(16, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(278, 133)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "データベース最適化"
        '
        'lbMsg
        '
        Me.lbMsg.AutoSize = True
        Me.lbMsg.ForeColor = System.Drawing.Color.Navy
        Me.lbMsg.Location = New System.Drawing.Point(15, 19)
        Me.lbMsg.Name = "lbMsg"
        Me.lbMsg.Size = New System.Drawing.Size(38, 12)
        Me.lbMsg.TabIndex = 2
        Me.lbMsg.Text = "Label1"
        '
        'txtMdb
        '
        Me.txtMdb.Location = New System.Drawing.Point(17, 34)
        Me.txtMdb.Multiline = True
        Me.txtMdb.Name = "txtMdb"
        Me.txtMdb.Size = New System.Drawing.Size(228, 87)
        Me.txtMdb.TabIndex = 0
        Me.txtMdb.TabStop = False
        '
        'MenuStrip
        '
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(377, 24)
        Me.MenuStrip.TabIndex = 1
        Me.MenuStrip.Text = "MenuStrip1"
        '
        'selTab
        '
        Me.selTab.Controls.Add(Me.TabPage1)
        Me.selTab.Controls.Add(Me.TabPage2)
        Me.selTab.Location = New System.Drawing.Point(12, 36)
        Me.selTab.Name = "selTab"
        Me.selTab.SelectedIndex = 0
        Me.selTab.Size = New System.Drawing.Size(360, 185)
        Me.selTab.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(352, 159)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "データベース最適化"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.chk手形)
        Me.TabPage2.Controls.Add(Me.btnUriExe)
        Me.TabPage2.Controls.Add(Me.btnKaiExe)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(352, 159)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "伝票データ圧縮"
        '
        'chk手形
        '
        Me.chk手形.AutoSize = True
        Me.chk手形.Location = New System.Drawing.Point(18, 139)
        Me.chk手形.Name = "chk手形"
        Me.chk手形.Size = New System.Drawing.Size(153, 16)
        Me.chk手形.TabIndex = 4
        Me.chk手形.Text = "未決済手形のチェックを行う"
        Me.chk手形.UseVisualStyleBackColor = True
        '
        'btnUriExe
        '
        Me.btnUriExe.ForeColor = System.Drawing.Color.Black
        Me.btnUriExe.Location = New System.Drawing.Point(14, 103)
        Me.btnUriExe.Name = "btnUriExe"
        Me.btnUriExe.Size = New System.Drawing.Size(146, 31)
        Me.btnUriExe.TabIndex = 3
        Me.btnUriExe.Text = "売掛データ圧縮"
        Me.btnUriExe.UseVisualStyleBackColor = True
        '
        'btnKaiExe
        '
        Me.btnKaiExe.ForeColor = System.Drawing.Color.Black
        Me.btnKaiExe.Location = New System.Drawing.Point(166, 103)
        Me.btnKaiExe.Name = "btnKaiExe"
        Me.btnKaiExe.Size = New System.Drawing.Size(146, 31)
        Me.btnKaiExe.TabIndex = 3
        Me.btnKaiExe.Text = "買掛圧縮"
        Me.btnKaiExe.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lbCom)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox2.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(340, 89)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "伝票データ圧縮の概要"
        '
        'lbCom
        '
        Me.lbCom.AutoSize = True
        Me.lbCom.ForeColor = System.Drawing.Color.Black
        Me.lbCom.Location = New System.Drawing.Point(6, 17)
        Me.lbCom.Name = "lbCom"
        Me.lbCom.Size = New System.Drawing.Size(38, 12)
        Me.lbCom.TabIndex = 0
        Me.lbCom.Text = "Label1"
        '
        'frmDbOpt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(377, 226)
        Me.Controls.Add(Me.selTab)
        Me.Controls.Add(Me.MenuStrip)
        Me.MainMenuStrip = Me.MenuStrip
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDbOpt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "データベース最適化"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.selTab.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtMdb As System.Windows.Forms.TextBox
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents lbMsg As System.Windows.Forms.Label
    Friend WithEvents selTab As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents lbCom As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnUriExe As System.Windows.Forms.Button
    Friend WithEvents btnKaiExe As System.Windows.Forms.Button
    Friend WithEvents chk手形 As System.Windows.Forms.CheckBox
End Class
