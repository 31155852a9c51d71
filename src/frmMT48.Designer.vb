<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMT48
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.opdel = New System.Windows.Forms.RadioButton
        Me.opsyu = New System.Windows.Forms.RadioButton
        Me.opent = New System.Windows.Forms.RadioButton
        Me.selTab = New System.Windows.Forms.TabControl
        Me.uriPage = New System.Windows.Forms.TabPage
        Me.urilist = New System.Windows.Forms.ListBox
        Me.uribikoh = New System.Windows.Forms.TextBox
        Me.nyuPage = New System.Windows.Forms.TabPage
        Me.nyulist = New System.Windows.Forms.ListBox
        Me.nyubikoh = New System.Windows.Forms.TextBox
        Me.shiPage = New System.Windows.Forms.TabPage
        Me.shilist = New System.Windows.Forms.ListBox
        Me.shibikoh = New System.Windows.Forms.TextBox
        Me.harPage = New System.Windows.Forms.TabPage
        Me.harlist = New System.Windows.Forms.ListBox
        Me.harbikoh = New System.Windows.Forms.TextBox
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.GroupBox1.SuspendLayout()
        Me.selTab.SuspendLayout()
        Me.uriPage.SuspendLayout()
        Me.nyuPage.SuspendLayout()
        Me.shiPage.SuspendLayout()
        Me.harPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.opdel)
        Me.GroupBox1.Controls.Add(Me.opsyu)
        Me.GroupBox1.Controls.Add(Me.opent)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox1.Location = New System.Drawing.Point(19, 27)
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
        Me.selTab.Controls.Add(Me.uriPage)
        Me.selTab.Controls.Add(Me.nyuPage)
        Me.selTab.Controls.Add(Me.shiPage)
        Me.selTab.Controls.Add(Me.harPage)
        Me.selTab.Location = New System.Drawing.Point(6, 79)
        Me.selTab.Name = "selTab"
        Me.selTab.SelectedIndex = 0
        Me.selTab.Size = New System.Drawing.Size(237, 193)
        Me.selTab.TabIndex = 3
        '
        'uriPage
        '
        Me.uriPage.BackColor = System.Drawing.SystemColors.Control
        Me.uriPage.Controls.Add(Me.urilist)
        Me.uriPage.Controls.Add(Me.uribikoh)
        Me.uriPage.Location = New System.Drawing.Point(4, 22)
        Me.uriPage.Name = "uriPage"
        Me.uriPage.Padding = New System.Windows.Forms.Padding(3)
        Me.uriPage.Size = New System.Drawing.Size(229, 167)
        Me.uriPage.TabIndex = 0
        Me.uriPage.Text = "売上"
        '
        'urilist
        '
        Me.urilist.FormattingEnabled = True
        Me.urilist.HorizontalScrollbar = True
        Me.urilist.ItemHeight = 12
        Me.urilist.Location = New System.Drawing.Point(9, 67)
        Me.urilist.Name = "urilist"
        Me.urilist.Size = New System.Drawing.Size(214, 88)
        Me.urilist.TabIndex = 1
        '
        'uribikoh
        '
        Me.uribikoh.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uribikoh.Location = New System.Drawing.Point(9, 12)
        Me.uribikoh.MaxLength = 20
        Me.uribikoh.Multiline = True
        Me.uribikoh.Name = "uribikoh"
        Me.uribikoh.Size = New System.Drawing.Size(214, 49)
        Me.uribikoh.TabIndex = 0
        '
        'nyuPage
        '
        Me.nyuPage.BackColor = System.Drawing.SystemColors.Control
        Me.nyuPage.Controls.Add(Me.nyulist)
        Me.nyuPage.Controls.Add(Me.nyubikoh)
        Me.nyuPage.Location = New System.Drawing.Point(4, 22)
        Me.nyuPage.Name = "nyuPage"
        Me.nyuPage.Padding = New System.Windows.Forms.Padding(3)
        Me.nyuPage.Size = New System.Drawing.Size(229, 167)
        Me.nyuPage.TabIndex = 1
        Me.nyuPage.Text = "入金"
        '
        'nyulist
        '
        Me.nyulist.FormattingEnabled = True
        Me.nyulist.HorizontalScrollbar = True
        Me.nyulist.ItemHeight = 12
        Me.nyulist.Location = New System.Drawing.Point(9, 67)
        Me.nyulist.Name = "nyulist"
        Me.nyulist.Size = New System.Drawing.Size(214, 88)
        Me.nyulist.TabIndex = 2
        '
        'nyubikoh
        '
        Me.nyubikoh.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.nyubikoh.Location = New System.Drawing.Point(9, 12)
        Me.nyubikoh.MaxLength = 20
        Me.nyubikoh.Multiline = True
        Me.nyubikoh.Name = "nyubikoh"
        Me.nyubikoh.Size = New System.Drawing.Size(214, 49)
        Me.nyubikoh.TabIndex = 1
        '
        'shiPage
        '
        Me.shiPage.BackColor = System.Drawing.SystemColors.Control
        Me.shiPage.Controls.Add(Me.shilist)
        Me.shiPage.Controls.Add(Me.shibikoh)
        Me.shiPage.Location = New System.Drawing.Point(4, 22)
        Me.shiPage.Name = "shiPage"
        Me.shiPage.Padding = New System.Windows.Forms.Padding(3)
        Me.shiPage.Size = New System.Drawing.Size(229, 167)
        Me.shiPage.TabIndex = 2
        Me.shiPage.Text = "仕入"
        '
        'shilist
        '
        Me.shilist.FormattingEnabled = True
        Me.shilist.HorizontalScrollbar = True
        Me.shilist.ItemHeight = 12
        Me.shilist.Location = New System.Drawing.Point(9, 67)
        Me.shilist.Name = "shilist"
        Me.shilist.Size = New System.Drawing.Size(214, 88)
        Me.shilist.TabIndex = 3
        '
        'shibikoh
        '
        Me.shibikoh.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shibikoh.Location = New System.Drawing.Point(9, 12)
        Me.shibikoh.MaxLength = 20
        Me.shibikoh.Multiline = True
        Me.shibikoh.Name = "shibikoh"
        Me.shibikoh.Size = New System.Drawing.Size(214, 49)
        Me.shibikoh.TabIndex = 2
        '
        'harPage
        '
        Me.harPage.BackColor = System.Drawing.SystemColors.Control
        Me.harPage.Controls.Add(Me.harlist)
        Me.harPage.Controls.Add(Me.harbikoh)
        Me.harPage.Location = New System.Drawing.Point(4, 22)
        Me.harPage.Name = "harPage"
        Me.harPage.Padding = New System.Windows.Forms.Padding(3)
        Me.harPage.Size = New System.Drawing.Size(229, 167)
        Me.harPage.TabIndex = 3
        Me.harPage.Text = "支払"
        '
        'harlist
        '
        Me.harlist.FormattingEnabled = True
        Me.harlist.HorizontalScrollbar = True
        Me.harlist.ItemHeight = 12
        Me.harlist.Location = New System.Drawing.Point(9, 67)
        Me.harlist.Name = "harlist"
        Me.harlist.Size = New System.Drawing.Size(214, 88)
        Me.harlist.TabIndex = 4
        '
        'harbikoh
        '
        Me.harbikoh.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.harbikoh.Location = New System.Drawing.Point(9, 12)
        Me.harbikoh.MaxLength = 20
        Me.harbikoh.Multiline = True
        Me.harbikoh.Name = "harbikoh"
        Me.harbikoh.Size = New System.Drawing.Size(214, 49)
        Me.harbikoh.TabIndex = 3
        '
        'ToolStrip
        '
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(251, 25)
        Me.ToolStrip.TabIndex = 40
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'frmMT48
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(251, 281)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.selTab)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.Name = "frmMT48"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "備考設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.selTab.ResumeLayout(False)
        Me.uriPage.ResumeLayout(False)
        Me.uriPage.PerformLayout()
        Me.nyuPage.ResumeLayout(False)
        Me.nyuPage.PerformLayout()
        Me.shiPage.ResumeLayout(False)
        Me.shiPage.PerformLayout()
        Me.harPage.ResumeLayout(False)
        Me.harPage.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents opdel As System.Windows.Forms.RadioButton
    Friend WithEvents opsyu As System.Windows.Forms.RadioButton
    Friend WithEvents opent As System.Windows.Forms.RadioButton
    Friend WithEvents selTab As System.Windows.Forms.TabControl
    Friend WithEvents uriPage As System.Windows.Forms.TabPage
    Friend WithEvents nyuPage As System.Windows.Forms.TabPage
    Friend WithEvents urilist As System.Windows.Forms.ListBox
    Friend WithEvents uribikoh As System.Windows.Forms.TextBox
    Friend WithEvents nyulist As System.Windows.Forms.ListBox
    Friend WithEvents nyubikoh As System.Windows.Forms.TextBox
    Friend WithEvents shiPage As System.Windows.Forms.TabPage
    Friend WithEvents shilist As System.Windows.Forms.ListBox
    Friend WithEvents shibikoh As System.Windows.Forms.TextBox
    Friend WithEvents harPage As System.Windows.Forms.TabPage
    Friend WithEvents harlist As System.Windows.Forms.ListBox
    Friend WithEvents harbikoh As System.Windows.Forms.TextBox
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
End Class
