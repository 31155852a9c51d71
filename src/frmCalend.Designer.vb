<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCalend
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
        Me.dtpDenDate = New System.Windows.Forms.DateTimePicker
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCan = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'dtpDenDate
        '
        Me.dtpDenDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dtpDenDate.Location = New System.Drawing.Point(12, 12)
        Me.dtpDenDate.Name = "dtpDenDate"
        Me.dtpDenDate.Size = New System.Drawing.Size(186, 19)
        Me.dtpDenDate.TabIndex = 1
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(12, 43)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(84, 25)
        Me.btnOk.TabIndex = 4
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCan
        '
        Me.btnCan.Location = New System.Drawing.Point(114, 43)
        Me.btnCan.Name = "btnCan"
        Me.btnCan.Size = New System.Drawing.Size(84, 25)
        Me.btnCan.TabIndex = 5
        Me.btnCan.Text = "閉じる(&C)"
        Me.btnCan.UseVisualStyleBackColor = True
        '
        'frmCalend
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(210, 75)
        Me.Controls.Add(Me.btnCan)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.dtpDenDate)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCalend"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "カレンダー"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dtpDenDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCan As System.Windows.Forms.Button
End Class
