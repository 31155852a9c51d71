<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImportFS30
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
        Me.txtCsv = New System.Windows.Forms.TextBox
        Me.cmdImp = New System.Windows.Forms.Button
        Me.chkSkip = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbSyCode = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbSyName = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.cmbKana = New System.Windows.Forms.ComboBox
        Me.cmbBun = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbTani = New System.Windows.Forms.ComboBox
        Me.cmbKikaku = New System.Windows.Forms.ComboBox
        Me.cmbUriTan = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbZei = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.tabpage = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmbShiTan = New System.Windows.Forms.ComboBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.dataView = New System.Windows.Forms.ListView
        Me.GroupBox1.SuspendLayout()
        Me.tabpage.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtCsv)
        Me.GroupBox1.Controls.Add(Me.cmdImp)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(340, 68)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "インポートファイル名"
        '
        'txtCsv
        '
        Me.txtCsv.Location = New System.Drawing.Point(103, 18)
        Me.txtCsv.Multiline = True
        Me.txtCsv.Name = "txtCsv"
        Me.txtCsv.Size = New System.Drawing.Size(217, 40)
        Me.txtCsv.TabIndex = 1
        '
        'cmdImp
        '
        Me.cmdImp.ForeColor = System.Drawing.Color.Black
        Me.cmdImp.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmdImp.Location = New System.Drawing.Point(9, 28)
        Me.cmdImp.Name = "cmdImp"
        Me.cmdImp.Size = New System.Drawing.Size(88, 27)
        Me.cmdImp.TabIndex = 0
        Me.cmdImp.Text = "csv指定"
        Me.cmdImp.UseVisualStyleBackColor = True
        '
        'chkSkip
        '
        Me.chkSkip.AutoSize = True
        Me.chkSkip.Location = New System.Drawing.Point(29, 80)
        Me.chkSkip.Name = "chkSkip"
        Me.chkSkip.Size = New System.Drawing.Size(182, 16)
        Me.chkSkip.TabIndex = 21
        Me.chkSkip.TabStop = False
        Me.chkSkip.Text = "一行目を見出しとしてスキップする"
        Me.chkSkip.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(27, 126)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 12)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "商品コード"
        '
        'cmbSyCode
        '
        Me.cmbSyCode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSyCode.FormattingEnabled = True
        Me.cmbSyCode.Location = New System.Drawing.Point(104, 123)
        Me.cmbSyCode.Name = "cmbSyCode"
        Me.cmbSyCode.Size = New System.Drawing.Size(107, 20)
        Me.cmbSyCode.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Navy
        Me.Label3.Location = New System.Drawing.Point(41, 176)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "商品名"
        '
        'cmbSyName
        '
        Me.cmbSyName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSyName.FormattingEnabled = True
        Me.cmbSyName.Location = New System.Drawing.Point(104, 173)
        Me.cmbSyName.Name = "cmbSyName"
        Me.cmbSyName.Size = New System.Drawing.Size(243, 20)
        Me.cmbSyName.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(54, 202)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 12)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "フリガナ"
        '
        'cmbKana
        '
        Me.cmbKana.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKana.FormattingEnabled = True
        Me.cmbKana.Location = New System.Drawing.Point(103, 199)
        Me.cmbKana.Name = "cmbKana"
        Me.cmbKana.Size = New System.Drawing.Size(243, 20)
        Me.cmbKana.TabIndex = 3
        '
        'cmbBun
        '
        Me.cmbBun.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBun.FormattingEnabled = True
        Me.cmbBun.Location = New System.Drawing.Point(104, 149)
        Me.cmbBun.Name = "cmbBun"
        Me.cmbBun.Size = New System.Drawing.Size(107, 20)
        Me.cmbBun.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(26, 152)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 12)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "分類コード"
        '
        'cmbTani
        '
        Me.cmbTani.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTani.FormattingEnabled = True
        Me.cmbTani.Location = New System.Drawing.Point(103, 251)
        Me.cmbTani.Name = "cmbTani"
        Me.cmbTani.Size = New System.Drawing.Size(107, 20)
        Me.cmbTani.TabIndex = 5
        '
        'cmbKikaku
        '
        Me.cmbKikaku.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKikaku.FormattingEnabled = True
        Me.cmbKikaku.Location = New System.Drawing.Point(103, 225)
        Me.cmbKikaku.Name = "cmbKikaku"
        Me.cmbKikaku.Size = New System.Drawing.Size(243, 20)
        Me.cmbKikaku.TabIndex = 4
        '
        'cmbUriTan
        '
        Me.cmbUriTan.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUriTan.FormattingEnabled = True
        Me.cmbUriTan.Location = New System.Drawing.Point(103, 277)
        Me.cmbUriTan.Name = "cmbUriTan"
        Me.cmbUriTan.Size = New System.Drawing.Size(107, 20)
        Me.cmbUriTan.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(41, 228)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "規格"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(57, 254)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(37, 12)
        Me.Label5.TabIndex = 30
        Me.Label5.Text = "単位"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(57, 280)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(37, 12)
        Me.Label6.TabIndex = 31
        Me.Label6.Text = "売上単価"
        '
        'cmbZei
        '
        Me.cmbZei.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbZei.FormattingEnabled = True
        Me.cmbZei.Location = New System.Drawing.Point(103, 330)
        Me.cmbZei.Name = "cmbZei"
        Me.cmbZei.Size = New System.Drawing.Size(107, 20)
        Me.cmbZei.TabIndex = 8
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(41, 333)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(53, 12)
        Me.Label8.TabIndex = 33
        Me.Label8.Text = "課税区分"
        '
        'ToolStrip
        '
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(768, 25)
        Me.ToolStrip.TabIndex = 34
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'tabpage
        '
        Me.tabpage.Controls.Add(Me.TabPage1)
        Me.tabpage.Controls.Add(Me.TabPage2)
        Me.tabpage.Location = New System.Drawing.Point(12, 28)
        Me.tabpage.Name = "tabpage"
        Me.tabpage.SelectedIndex = 0
        Me.tabpage.Size = New System.Drawing.Size(749, 430)
        Me.tabpage.TabIndex = 35
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.cmbShiTan)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.chkSkip)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.cmbZei)
        Me.TabPage1.Controls.Add(Me.Label6)
        Me.TabPage1.Controls.Add(Me.cmbSyCode)
        Me.TabPage1.Controls.Add(Me.Label5)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.cmbUriTan)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.cmbTani)
        Me.TabPage1.Controls.Add(Me.cmbBun)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.cmbKikaku)
        Me.TabPage1.Controls.Add(Me.cmbSyName)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label7)
        Me.TabPage1.Controls.Add(Me.cmbKana)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(741, 404)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "商品インポート"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(65, 306)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(29, 12)
        Me.Label9.TabIndex = 34
        Me.Label9.Text = "仕入単価"
        '
        'cmbShiTan
        '
        Me.cmbShiTan.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShiTan.FormattingEnabled = True
        Me.cmbShiTan.Location = New System.Drawing.Point(104, 303)
        Me.cmbShiTan.Name = "cmbShiTan"
        Me.cmbShiTan.Size = New System.Drawing.Size(107, 20)
        Me.cmbShiTan.TabIndex = 7
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.dataView)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(741, 404)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "インポートデータ表示"
        '
        'dataView
        '
        Me.dataView.Location = New System.Drawing.Point(6, 6)
        Me.dataView.Name = "dataView"
        Me.dataView.Size = New System.Drawing.Size(267, 384)
        Me.dataView.TabIndex = 3
        Me.dataView.UseCompatibleStateImageBehavior = False
        '
        'frmImportFS30
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(768, 460)
        Me.Controls.Add(Me.tabpage)
        Me.Controls.Add(Me.ToolStrip)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImportFS30"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "商品インポート"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tabpage.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCsv As System.Windows.Forms.TextBox
    Friend WithEvents cmdImp As System.Windows.Forms.Button
    Friend WithEvents chkSkip As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbSyCode As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbSyName As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cmbKana As System.Windows.Forms.ComboBox
    Friend WithEvents cmbBun As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbTani As System.Windows.Forms.ComboBox
    Friend WithEvents cmbKikaku As System.Windows.Forms.ComboBox
    Friend WithEvents cmbUriTan As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbZei As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents tabpage As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents dataView As System.Windows.Forms.ListView
    Friend WithEvents cmbShiTan As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
