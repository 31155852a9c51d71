<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmZipIns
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
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdEnd = New System.Windows.Forms.Button
        Me.prgBar = New System.Windows.Forms.ProgressBar
        Me.lbCnt = New System.Windows.Forms.Label
        Me.chkKill = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(10, 32)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(134, 29)
        Me.cmdOk.TabIndex = 0
        Me.cmdOk.Text = "インポート開始"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdEnd
        '
        Me.cmdEnd.Location = New System.Drawing.Point(156, 32)
        Me.cmdEnd.Name = "cmdEnd"
        Me.cmdEnd.Size = New System.Drawing.Size(134, 29)
        Me.cmdEnd.TabIndex = 1
        Me.cmdEnd.Text = "閉じる"
        Me.cmdEnd.UseVisualStyleBackColor = True
        '
        'prgBar
        '
        Me.prgBar.Location = New System.Drawing.Point(10, 67)
        Me.prgBar.Name = "prgBar"
        Me.prgBar.Size = New System.Drawing.Size(155, 16)
        Me.prgBar.TabIndex = 2
        '
        'lbCnt
        '
        Me.lbCnt.AutoSize = True
        Me.lbCnt.Location = New System.Drawing.Point(187, 71)
        Me.lbCnt.Name = "lbCnt"
        Me.lbCnt.Size = New System.Drawing.Size(15, 12)
        Me.lbCnt.TabIndex = 3
        Me.lbCnt.Text = "....."
        Me.lbCnt.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkKill
        '
        Me.chkKill.AutoSize = True
        Me.chkKill.Location = New System.Drawing.Point(10, 10)
        Me.chkKill.Name = "chkKill"
        Me.chkKill.Size = New System.Drawing.Size(192, 16)
        Me.chkKill.TabIndex = 4
        Me.chkKill.Text = "終了時にKEN_ALL.CSVを削除する"
        Me.chkKill.UseVisualStyleBackColor = True
        '
        'frmZipIns
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(302, 97)
        Me.Controls.Add(Me.chkKill)
        Me.Controls.Add(Me.lbCnt)
        Me.Controls.Add(Me.prgBar)
        Me.Controls.Add(Me.cmdEnd)
        Me.Controls.Add(Me.cmdOk)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmZipIns"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "郵便番号データインポート"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdEnd As System.Windows.Forms.Button
    Friend WithEvents prgBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lbCnt As System.Windows.Forms.Label
    Friend WithEvents chkKill As System.Windows.Forms.CheckBox

End Class
