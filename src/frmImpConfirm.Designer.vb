<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImpConfirm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImpConfirm))
        Me.lbName1 = New System.Windows.Forms.Label
        Me.lbName2 = New System.Windows.Forms.Label
        Me.lbName3 = New System.Windows.Forms.Label
        Me.lbName4 = New System.Windows.Forms.Label
        Me.lbName5 = New System.Windows.Forms.Label
        Me.lbName6 = New System.Windows.Forms.Label
        Me.lbName7 = New System.Windows.Forms.Label
        Me.lbName8 = New System.Windows.Forms.Label
        Me.lbMsg = New System.Windows.Forms.Label
        Me.lbSkip = New System.Windows.Forms.Label
        Me.txtVal1 = New System.Windows.Forms.TextBox
        Me.txtVal2 = New System.Windows.Forms.TextBox
        Me.txtVal3 = New System.Windows.Forms.TextBox
        Me.txtVal4 = New System.Windows.Forms.TextBox
        Me.txtVal5 = New System.Windows.Forms.TextBox
        Me.txtVal6 = New System.Windows.Forms.TextBox
        Me.txtVal7 = New System.Windows.Forms.TextBox
        Me.txtVal8 = New System.Windows.Forms.TextBox
        Me.lbName9 = New System.Windows.Forms.Label
        Me.txtVal9 = New System.Windows.Forms.TextBox
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.toolstripUpd = New System.Windows.Forms.ToolStripButton
        Me.toolstripEnd = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbName1
        '
        Me.lbName1.AutoSize = True
        Me.lbName1.Location = New System.Drawing.Point(12, 54)
        Me.lbName1.Name = "lbName1"
        Me.lbName1.Size = New System.Drawing.Size(49, 12)
        Me.lbName1.TabIndex = 0
        Me.lbName1.Text = "lbName1"
        '
        'lbName2
        '
        Me.lbName2.AutoSize = True
        Me.lbName2.Location = New System.Drawing.Point(12, 79)
        Me.lbName2.Name = "lbName2"
        Me.lbName2.Size = New System.Drawing.Size(49, 12)
        Me.lbName2.TabIndex = 1
        Me.lbName2.Text = "lbName2"
        '
        'lbName3
        '
        Me.lbName3.AutoSize = True
        Me.lbName3.Location = New System.Drawing.Point(12, 104)
        Me.lbName3.Name = "lbName3"
        Me.lbName3.Size = New System.Drawing.Size(49, 12)
        Me.lbName3.TabIndex = 2
        Me.lbName3.Text = "lbName3"
        '
        'lbName4
        '
        Me.lbName4.AutoSize = True
        Me.lbName4.Location = New System.Drawing.Point(12, 129)
        Me.lbName4.Name = "lbName4"
        Me.lbName4.Size = New System.Drawing.Size(49, 12)
        Me.lbName4.TabIndex = 3
        Me.lbName4.Text = "lbName4"
        '
        'lbName5
        '
        Me.lbName5.AutoSize = True
        Me.lbName5.Location = New System.Drawing.Point(12, 154)
        Me.lbName5.Name = "lbName5"
        Me.lbName5.Size = New System.Drawing.Size(49, 12)
        Me.lbName5.TabIndex = 4
        Me.lbName5.Text = "lbName5"
        '
        'lbName6
        '
        Me.lbName6.AutoSize = True
        Me.lbName6.Location = New System.Drawing.Point(12, 179)
        Me.lbName6.Name = "lbName6"
        Me.lbName6.Size = New System.Drawing.Size(49, 12)
        Me.lbName6.TabIndex = 5
        Me.lbName6.Text = "lbName6"
        '
        'lbName7
        '
        Me.lbName7.AutoSize = True
        Me.lbName7.Location = New System.Drawing.Point(12, 204)
        Me.lbName7.Name = "lbName7"
        Me.lbName7.Size = New System.Drawing.Size(49, 12)
        Me.lbName7.TabIndex = 6
        Me.lbName7.Text = "lbName7"
        '
        'lbName8
        '
        Me.lbName8.AutoSize = True
        Me.lbName8.Location = New System.Drawing.Point(12, 229)
        Me.lbName8.Name = "lbName8"
        Me.lbName8.Size = New System.Drawing.Size(49, 12)
        Me.lbName8.TabIndex = 7
        Me.lbName8.Text = "lbName8"
        '
        'lbMsg
        '
        Me.lbMsg.AutoSize = True
        Me.lbMsg.ForeColor = System.Drawing.Color.Navy
        Me.lbMsg.Location = New System.Drawing.Point(12, 286)
        Me.lbMsg.Name = "lbMsg"
        Me.lbMsg.Size = New System.Drawing.Size(38, 12)
        Me.lbMsg.TabIndex = 16
        Me.lbMsg.Text = "Label1"
        '
        'lbSkip
        '
        Me.lbSkip.AutoSize = True
        Me.lbSkip.Location = New System.Drawing.Point(12, 33)
        Me.lbSkip.Name = "lbSkip"
        Me.lbSkip.Size = New System.Drawing.Size(38, 12)
        Me.lbSkip.TabIndex = 19
        Me.lbSkip.Text = "Label1"
        '
        'txtVal1
        '
        Me.txtVal1.BackColor = System.Drawing.SystemColors.Control
        Me.txtVal1.Location = New System.Drawing.Point(137, 51)
        Me.txtVal1.Name = "txtVal1"
        Me.txtVal1.Size = New System.Drawing.Size(120, 19)
        Me.txtVal1.TabIndex = 20
        Me.txtVal1.TabStop = False
        '
        'txtVal2
        '
        Me.txtVal2.BackColor = System.Drawing.SystemColors.Control
        Me.txtVal2.Location = New System.Drawing.Point(137, 76)
        Me.txtVal2.Name = "txtVal2"
        Me.txtVal2.Size = New System.Drawing.Size(120, 19)
        Me.txtVal2.TabIndex = 21
        Me.txtVal2.TabStop = False
        '
        'txtVal3
        '
        Me.txtVal3.BackColor = System.Drawing.SystemColors.Control
        Me.txtVal3.Location = New System.Drawing.Point(137, 101)
        Me.txtVal3.Name = "txtVal3"
        Me.txtVal3.Size = New System.Drawing.Size(120, 19)
        Me.txtVal3.TabIndex = 22
        Me.txtVal3.TabStop = False
        '
        'txtVal4
        '
        Me.txtVal4.BackColor = System.Drawing.SystemColors.Control
        Me.txtVal4.Location = New System.Drawing.Point(137, 126)
        Me.txtVal4.Name = "txtVal4"
        Me.txtVal4.Size = New System.Drawing.Size(120, 19)
        Me.txtVal4.TabIndex = 23
        Me.txtVal4.TabStop = False
        '
        'txtVal5
        '
        Me.txtVal5.BackColor = System.Drawing.SystemColors.Control
        Me.txtVal5.Location = New System.Drawing.Point(137, 151)
        Me.txtVal5.Name = "txtVal5"
        Me.txtVal5.Size = New System.Drawing.Size(120, 19)
        Me.txtVal5.TabIndex = 24
        Me.txtVal5.TabStop = False
        '
        'txtVal6
        '
        Me.txtVal6.BackColor = System.Drawing.SystemColors.Control
        Me.txtVal6.Location = New System.Drawing.Point(137, 176)
        Me.txtVal6.Name = "txtVal6"
        Me.txtVal6.Size = New System.Drawing.Size(120, 19)
        Me.txtVal6.TabIndex = 25
        Me.txtVal6.TabStop = False
        '
        'txtVal7
        '
        Me.txtVal7.BackColor = System.Drawing.SystemColors.Control
        Me.txtVal7.Location = New System.Drawing.Point(137, 201)
        Me.txtVal7.Name = "txtVal7"
        Me.txtVal7.Size = New System.Drawing.Size(120, 19)
        Me.txtVal7.TabIndex = 26
        Me.txtVal7.TabStop = False
        '
        'txtVal8
        '
        Me.txtVal8.BackColor = System.Drawing.SystemColors.Control
        Me.txtVal8.Location = New System.Drawing.Point(137, 226)
        Me.txtVal8.Name = "txtVal8"
        Me.txtVal8.Size = New System.Drawing.Size(120, 19)
        Me.txtVal8.TabIndex = 27
        Me.txtVal8.TabStop = False
        '
        'lbName9
        '
        Me.lbName9.AutoSize = True
        Me.lbName9.Location = New System.Drawing.Point(12, 257)
        Me.lbName9.Name = "lbName9"
        Me.lbName9.Size = New System.Drawing.Size(49, 12)
        Me.lbName9.TabIndex = 29
        Me.lbName9.Text = "lbName9"
        '
        'txtVal9
        '
        Me.txtVal9.BackColor = System.Drawing.SystemColors.Control
        Me.txtVal9.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtVal9.Location = New System.Drawing.Point(137, 254)
        Me.txtVal9.Name = "txtVal9"
        Me.txtVal9.Size = New System.Drawing.Size(120, 19)
        Me.txtVal9.TabIndex = 30
        Me.txtVal9.TabStop = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.toolstripUpd, Me.toolstripEnd})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(269, 25)
        Me.ToolStrip1.TabIndex = 41
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'toolstripUpd
        '
        Me.toolstripUpd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolstripUpd.Image = CType(resources.GetObject("toolstripUpd.Image"), System.Drawing.Image)
        Me.toolstripUpd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolstripUpd.Name = "toolstripUpd"
        Me.toolstripUpd.Size = New System.Drawing.Size(23, 22)
        Me.toolstripUpd.Text = "更新"
        '
        'toolstripEnd
        '
        Me.toolstripEnd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.toolstripEnd.Image = CType(resources.GetObject("toolstripEnd.Image"), System.Drawing.Image)
        Me.toolstripEnd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.toolstripEnd.Name = "toolstripEnd"
        Me.toolstripEnd.Size = New System.Drawing.Size(23, 22)
        Me.toolstripEnd.Text = "閉じる"
        '
        'frmImpConfirm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(269, 313)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.txtVal9)
        Me.Controls.Add(Me.lbName9)
        Me.Controls.Add(Me.txtVal8)
        Me.Controls.Add(Me.txtVal7)
        Me.Controls.Add(Me.txtVal6)
        Me.Controls.Add(Me.txtVal5)
        Me.Controls.Add(Me.txtVal4)
        Me.Controls.Add(Me.txtVal3)
        Me.Controls.Add(Me.txtVal2)
        Me.Controls.Add(Me.txtVal1)
        Me.Controls.Add(Me.lbSkip)
        Me.Controls.Add(Me.lbMsg)
        Me.Controls.Add(Me.lbName8)
        Me.Controls.Add(Me.lbName7)
        Me.Controls.Add(Me.lbName6)
        Me.Controls.Add(Me.lbName5)
        Me.Controls.Add(Me.lbName4)
        Me.Controls.Add(Me.lbName3)
        Me.Controls.Add(Me.lbName2)
        Me.Controls.Add(Me.lbName1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImpConfirm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbName1 As System.Windows.Forms.Label
    Friend WithEvents lbName2 As System.Windows.Forms.Label
    Friend WithEvents lbName3 As System.Windows.Forms.Label
    Friend WithEvents lbName4 As System.Windows.Forms.Label
    Friend WithEvents lbName5 As System.Windows.Forms.Label
    Friend WithEvents lbName6 As System.Windows.Forms.Label
    Friend WithEvents lbName7 As System.Windows.Forms.Label
    Friend WithEvents lbName8 As System.Windows.Forms.Label
    Friend WithEvents lbMsg As System.Windows.Forms.Label
    Friend WithEvents lbSkip As System.Windows.Forms.Label
    Friend WithEvents txtVal1 As System.Windows.Forms.TextBox
    Friend WithEvents txtVal2 As System.Windows.Forms.TextBox
    Friend WithEvents txtVal3 As System.Windows.Forms.TextBox
    Friend WithEvents txtVal4 As System.Windows.Forms.TextBox
    Friend WithEvents txtVal5 As System.Windows.Forms.TextBox
    Friend WithEvents txtVal6 As System.Windows.Forms.TextBox
    Friend WithEvents txtVal7 As System.Windows.Forms.TextBox
    Friend WithEvents txtVal8 As System.Windows.Forms.TextBox
    Friend WithEvents lbName9 As System.Windows.Forms.Label
    Friend WithEvents txtVal9 As System.Windows.Forms.TextBox
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents toolstripUpd As System.Windows.Forms.ToolStripButton
    Friend WithEvents toolstripEnd As System.Windows.Forms.ToolStripButton
End Class
