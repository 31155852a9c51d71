<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMT49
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.opdel = New System.Windows.Forms.RadioButton()
        Me.opent = New System.Windows.Forms.RadioButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tanacode = New System.Windows.Forms.TextBox()
        Me.kenlist = New System.Windows.Forms.ListBox()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.opdel)
        Me.GroupBox1.Controls.Add(Me.opent)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox1.Location = New System.Drawing.Point(12, 27)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(184, 46)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "処理選択"
        '
        'opdel
        '
        Me.opdel.AutoSize = True
        Me.opdel.ForeColor = System.Drawing.Color.Black
        Me.opdel.Location = New System.Drawing.Point(72, 18)
        Me.opdel.Name = "opdel"
        Me.opdel.Size = New System.Drawing.Size(47, 16)
        Me.opdel.TabIndex = 4
        Me.opdel.Text = "削除"
        Me.opdel.UseVisualStyleBackColor = True
        '
        'opent
        '
        Me.opent.AutoSize = True
        Me.opent.Checked = True
        Me.opent.ForeColor = System.Drawing.Color.Black
        Me.opent.Location = New System.Drawing.Point(19, 18)
        Me.opent.Name = "opent"
        Me.opent.Size = New System.Drawing.Size(47, 16)
        Me.opent.TabIndex = 3
        Me.opent.TabStop = True
        Me.opent.Text = "登録"
        Me.opent.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Navy
        Me.Label5.Location = New System.Drawing.Point(38, 87)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 12)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "棚番"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tanacode
        '
        Me.tanacode.Location = New System.Drawing.Point(74, 84)
        Me.tanacode.MaxLength = 10
        Me.tanacode.Name = "tanacode"
        Me.tanacode.Size = New System.Drawing.Size(104, 19)
        Me.tanacode.TabIndex = 0
        '
        'kenlist
        '
        Me.kenlist.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.kenlist.FormattingEnabled = True
        Me.kenlist.HorizontalScrollbar = True
        Me.kenlist.ItemHeight = 12
        Me.kenlist.Location = New System.Drawing.Point(12, 109)
        Me.kenlist.Name = "kenlist"
        Me.kenlist.Size = New System.Drawing.Size(178, 100)
        Me.kenlist.TabIndex = 2
        '
        'ToolStrip
        '
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(213, 25)
        Me.ToolStrip.TabIndex = 40
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'frmMT49
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(213, 219)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.kenlist)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.tanacode)
        Me.Controls.Add(Me.Label5)
        Me.MaximizeBox = False
        Me.Name = "frmMT49"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "棚番設定"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents opdel As System.Windows.Forms.RadioButton
    Friend WithEvents opent As System.Windows.Forms.RadioButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tanacode As System.Windows.Forms.TextBox
    Friend WithEvents kenlist As System.Windows.Forms.ListBox
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
End Class
