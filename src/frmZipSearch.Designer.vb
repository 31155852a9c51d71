<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmZipSearch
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
        Me.cmbKen = New System.Windows.Forms.ComboBox
        Me.cmbShi = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtZipNo = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.listCho = New System.Windows.Forms.ListBox
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdEnd = New System.Windows.Forms.Button
        Me.chkCopy = New System.Windows.Forms.CheckBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbKen
        '
        Me.cmbKen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKen.FormattingEnabled = True
        Me.cmbKen.Location = New System.Drawing.Point(87, 12)
        Me.cmbKen.Name = "cmbKen"
        Me.cmbKen.Size = New System.Drawing.Size(123, 20)
        Me.cmbKen.TabIndex = 0
        '
        'cmbShi
        '
        Me.cmbShi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShi.FormattingEnabled = True
        Me.cmbShi.Location = New System.Drawing.Point(87, 38)
        Me.cmbShi.Name = "cmbShi"
        Me.cmbShi.Size = New System.Drawing.Size(123, 20)
        Me.cmbShi.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(28, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "都道府県"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(28, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "市区名"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtZipNo)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.listCho)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox1.Location = New System.Drawing.Point(12, 64)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(265, 138)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "町名"
        '
        'txtZipNo
        '
        Me.txtZipNo.Location = New System.Drawing.Point(75, 102)
        Me.txtZipNo.Name = "txtZipNo"
        Me.txtZipNo.Size = New System.Drawing.Size(108, 19)
        Me.txtZipNo.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(16, 105)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "郵便番号"
        '
        'listCho
        '
        Me.listCho.FormattingEnabled = True
        Me.listCho.ItemHeight = 12
        Me.listCho.Location = New System.Drawing.Point(7, 16)
        Me.listCho.Name = "listCho"
        Me.listCho.Size = New System.Drawing.Size(252, 76)
        Me.listCho.TabIndex = 0
        '
        'cmdOk
        '
        Me.cmdOk.Location = New System.Drawing.Point(19, 230)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(112, 29)
        Me.cmdOk.TabIndex = 5
        Me.cmdOk.Text = "OK"
        Me.cmdOk.UseVisualStyleBackColor = True
        '
        'cmdEnd
        '
        Me.cmdEnd.Location = New System.Drawing.Point(148, 230)
        Me.cmdEnd.Name = "cmdEnd"
        Me.cmdEnd.Size = New System.Drawing.Size(112, 29)
        Me.cmdEnd.TabIndex = 6
        Me.cmdEnd.Text = "閉じる"
        Me.cmdEnd.UseVisualStyleBackColor = True
        '
        'chkCopy
        '
        Me.chkCopy.AutoSize = True
        Me.chkCopy.Location = New System.Drawing.Point(30, 208)
        Me.chkCopy.Name = "chkCopy"
        Me.chkCopy.Size = New System.Drawing.Size(132, 16)
        Me.chkCopy.TabIndex = 7
        Me.chkCopy.Text = "検索結果を貼り付ける"
        Me.chkCopy.UseVisualStyleBackColor = True
        '
        'frmZipSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(286, 266)
        Me.Controls.Add(Me.chkCopy)
        Me.Controls.Add(Me.cmdEnd)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbShi)
        Me.Controls.Add(Me.cmbKen)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmZipSearch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "郵便番号検索処理"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbKen As System.Windows.Forms.ComboBox
    Friend WithEvents cmbShi As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtZipNo As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents listCho As System.Windows.Forms.ListBox
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents cmdEnd As System.Windows.Forms.Button
    Friend WithEvents chkCopy As System.Windows.Forms.CheckBox
End Class
