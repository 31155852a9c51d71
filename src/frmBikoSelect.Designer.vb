<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBikoSelect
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
        Me.biklist = New System.Windows.Forms.ListBox
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCan = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'biklist
        '
        Me.biklist.FormattingEnabled = True
        Me.biklist.HorizontalScrollbar = True
        Me.biklist.ItemHeight = 12
        Me.biklist.Location = New System.Drawing.Point(8, 9)
        Me.biklist.Name = "biklist"
        Me.biklist.Size = New System.Drawing.Size(213, 136)
        Me.biklist.TabIndex = 0
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(12, 151)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(84, 25)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCan
        '
        Me.btnCan.Location = New System.Drawing.Point(114, 151)
        Me.btnCan.Name = "btnCan"
        Me.btnCan.Size = New System.Drawing.Size(84, 25)
        Me.btnCan.TabIndex = 4
        Me.btnCan.Text = "閉じる(&C)"
        Me.btnCan.UseVisualStyleBackColor = True
        '
        'frmBikoSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(228, 179)
        Me.Controls.Add(Me.btnCan)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.biklist)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBikoSelect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "備考選択"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents biklist As System.Windows.Forms.ListBox
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCan As System.Windows.Forms.Button
End Class
