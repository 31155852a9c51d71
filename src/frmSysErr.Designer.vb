<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSysErr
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
        Me.txtErrData = New System.Windows.Forms.TextBox()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtErrData
        '
        Me.txtErrData.Location = New System.Drawing.Point(4, 6)
        Me.txtErrData.Multiline = True
        Me.txtErrData.Name = "txtErrData"
        Me.txtErrData.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtErrData.Size = New System.Drawing.Size(239, 152)
        Me.txtErrData.TabIndex = 0
        Me.txtErrData.TabStop = False
        '
        'btnCopy
        '
        Me.btnCopy.Location = New System.Drawing.Point(4, 166)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(239, 37)
        Me.btnCopy.TabIndex = 1
        Me.btnCopy.Text = "エラー情報をコピーする"
        Me.btnCopy.UseVisualStyleBackColor = True
        '
        'frmSysErr
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(249, 206)
        Me.Controls.Add(Me.btnCopy)
        Me.Controls.Add(Me.txtErrData)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSysErr"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ARTeMisのエラー情報"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtErrData As System.Windows.Forms.TextBox
    Friend WithEvents btnCopy As System.Windows.Forms.Button
End Class
