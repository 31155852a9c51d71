<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmsysEnv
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
        Me.selTab = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lbMsg = New System.Windows.Forms.Label
        Me.txtMdb = New System.Windows.Forms.TextBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbDate = New System.Windows.Forms.ComboBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lbCnt = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.opKai = New System.Windows.Forms.RadioButton
        Me.opUri = New System.Windows.Forms.RadioButton
        Me.chk手形 = New System.Windows.Forms.CheckBox
        Me.btnCompress = New System.Windows.Forms.Button
        Me.MenuStrip = New System.Windows.Forms.MenuStrip
        Me.selTab.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'selTab
        '
        Me.selTab.Controls.Add(Me.TabPage1)
        Me.selTab.Controls.Add(Me.TabPage2)
        Me.selTab.Location = New System.Drawing.Point(5, 38)
        Me.selTab.Name = "selTab"
        Me.selTab.SelectedIndex = 0
        Me.selTab.Size = New System.Drawing.Size(319, 176)
        Me.selTab.TabIndex = 3
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(311, 150)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "データベース最適化"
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
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.cmbDate)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Controls.Add(Me.chk手形)
        Me.TabPage2.Controls.Add(Me.btnCompress)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(311, 150)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "伝票データ圧縮"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(126, 71)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(143, 12)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "以前の伝票データを圧縮する"
        '
        'cmbDate
        '
        Me.cmbDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDate.FormattingEnabled = True
        Me.cmbDate.Location = New System.Drawing.Point(6, 68)
        Me.cmbDate.Name = "cmbDate"
        Me.cmbDate.Size = New System.Drawing.Size(114, 20)
        Me.cmbDate.TabIndex = 7
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.lbCnt)
        Me.GroupBox3.Location = New System.Drawing.Point(173, 7)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(120, 47)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "圧縮条件"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(76, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "件以上"
        '
        'lbCnt
        '
        Me.lbCnt.AutoSize = True
        Me.lbCnt.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lbCnt.Location = New System.Drawing.Point(32, 23)
        Me.lbCnt.Name = "lbCnt"
        Me.lbCnt.Size = New System.Drawing.Size(38, 12)
        Me.lbCnt.TabIndex = 0
        Me.lbCnt.Text = "Label1"
        Me.lbCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.opKai)
        Me.GroupBox2.Controls.Add(Me.opUri)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox2.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(161, 48)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "圧縮データ選択"
        '
        'opKai
        '
        Me.opKai.AutoSize = True
        Me.opKai.ForeColor = System.Drawing.Color.Black
        Me.opKai.Location = New System.Drawing.Point(85, 19)
        Me.opKai.Name = "opKai"
        Me.opKai.Size = New System.Drawing.Size(71, 16)
        Me.opKai.TabIndex = 1
        Me.opKai.Text = "買掛伝票"
        Me.opKai.UseVisualStyleBackColor = True
        '
        'opUri
        '
        Me.opUri.AutoSize = True
        Me.opUri.Checked = True
        Me.opUri.ForeColor = System.Drawing.Color.Black
        Me.opUri.Location = New System.Drawing.Point(8, 19)
        Me.opUri.Name = "opUri"
        Me.opUri.Size = New System.Drawing.Size(71, 16)
        Me.opUri.TabIndex = 0
        Me.opUri.TabStop = True
        Me.opUri.Text = "売掛伝票"
        Me.opUri.UseVisualStyleBackColor = True
        '
        'chk手形
        '
        Me.chk手形.AutoSize = True
        Me.chk手形.Location = New System.Drawing.Point(14, 103)
        Me.chk手形.Name = "chk手形"
        Me.chk手形.Size = New System.Drawing.Size(153, 16)
        Me.chk手形.TabIndex = 4
        Me.chk手形.Text = "未決済手形のチェックを行う"
        Me.chk手形.UseVisualStyleBackColor = True
        '
        'btnCompress
        '
        Me.btnCompress.ForeColor = System.Drawing.Color.Black
        Me.btnCompress.Location = New System.Drawing.Point(173, 95)
        Me.btnCompress.Name = "btnCompress"
        Me.btnCompress.Size = New System.Drawing.Size(116, 31)
        Me.btnCompress.TabIndex = 3
        Me.btnCompress.Text = "データ圧縮開始"
        Me.btnCompress.UseVisualStyleBackColor = True
        '
        'MenuStrip
        '
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(332, 24)
        Me.MenuStrip.TabIndex = 4
        Me.MenuStrip.Text = "MenuStrip1"
        '
        'frmsysEnv
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(332, 220)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.selTab)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmsysEnv"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "データベース最適化"
        Me.selTab.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents selTab As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lbMsg As System.Windows.Forms.Label
    Friend WithEvents txtMdb As System.Windows.Forms.TextBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents chk手形 As System.Windows.Forms.CheckBox
    Friend WithEvents btnCompress As System.Windows.Forms.Button
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents opUri As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbDate As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lbCnt As System.Windows.Forms.Label
    Friend WithEvents opKai As System.Windows.Forms.RadioButton
End Class
