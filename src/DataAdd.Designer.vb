<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataAdd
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.uri = New System.Windows.Forms.RadioButton()
        Me.nyu = New System.Windows.Forms.RadioButton()
        Me.shi = New System.Windows.Forms.RadioButton()
        Me.har = New System.Windows.Forms.RadioButton()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(28, 64)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(200, 45)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "月間データ作成"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(28, 115)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(200, 45)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "年間データ作成"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'uri
        '
        Me.uri.AutoSize = True
        Me.uri.Checked = True
        Me.uri.Location = New System.Drawing.Point(13, 14)
        Me.uri.Name = "uri"
        Me.uri.Size = New System.Drawing.Size(47, 16)
        Me.uri.TabIndex = 2
        Me.uri.TabStop = True
        Me.uri.Text = "売上"
        Me.uri.UseVisualStyleBackColor = True
        '
        'nyu
        '
        Me.nyu.AutoSize = True
        Me.nyu.Location = New System.Drawing.Point(66, 14)
        Me.nyu.Name = "nyu"
        Me.nyu.Size = New System.Drawing.Size(47, 16)
        Me.nyu.TabIndex = 3
        Me.nyu.TabStop = True
        Me.nyu.Text = "入金"
        Me.nyu.UseVisualStyleBackColor = True
        '
        'shi
        '
        Me.shi.AutoSize = True
        Me.shi.Location = New System.Drawing.Point(119, 14)
        Me.shi.Name = "shi"
        Me.shi.Size = New System.Drawing.Size(47, 16)
        Me.shi.TabIndex = 4
        Me.shi.TabStop = True
        Me.shi.Text = "仕入"
        Me.shi.UseVisualStyleBackColor = True
        '
        'har
        '
        Me.har.AutoSize = True
        Me.har.Location = New System.Drawing.Point(172, 14)
        Me.har.Name = "har"
        Me.har.Size = New System.Drawing.Size(47, 16)
        Me.har.TabIndex = 5
        Me.har.TabStop = True
        Me.har.Text = "支払"
        Me.har.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(28, 176)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(200, 45)
        Me.Button3.TabIndex = 6
        Me.Button3.Text = "日付変換処理"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(28, 235)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(200, 45)
        Me.Button4.TabIndex = 7
        Me.Button4.Text = "年間データ作成(<>*)"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'DataAdd
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(267, 292)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.har)
        Me.Controls.Add(Me.shi)
        Me.Controls.Add(Me.nyu)
        Me.Controls.Add(Me.uri)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Name = "DataAdd"
        Me.Text = "DataAdd"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents uri As System.Windows.Forms.RadioButton
    Friend WithEvents nyu As System.Windows.Forms.RadioButton
    Friend WithEvents shi As System.Windows.Forms.RadioButton
    Friend WithEvents har As System.Windows.Forms.RadioButton
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
End Class
