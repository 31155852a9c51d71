<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUriBunseki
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
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbMonth = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbNen = New System.Windows.Forms.ComboBox
        Me.uriBunPage = New System.Windows.Forms.TabControl
        Me.abcPage = New System.Windows.Forms.TabPage
        Me.abcView = New System.Windows.Forms.ListView
        Me.jyuniPage = New System.Windows.Forms.TabPage
        Me.jyuniView = New System.Windows.Forms.ListView
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.opArari = New System.Windows.Forms.RadioButton
        Me.opUriage = New System.Windows.Forms.RadioButton
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbLimit = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.GroupBox1.SuspendLayout()
        Me.uriBunPage.SuspendLayout()
        Me.abcPage.SuspendLayout()
        Me.jyuniPage.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cmbMonth)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cmbNen)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox1.Location = New System.Drawing.Point(14, 26)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(194, 47)
        Me.GroupBox1.TabIndex = 9
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "処理年月"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(151, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 12)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "月"
        '
        'cmbMonth
        '
        Me.cmbMonth.DropDownHeight = 88
        Me.cmbMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMonth.FormattingEnabled = True
        Me.cmbMonth.IntegralHeight = False
        Me.cmbMonth.Location = New System.Drawing.Point(107, 17)
        Me.cmbMonth.Name = "cmbMonth"
        Me.cmbMonth.Size = New System.Drawing.Size(38, 20)
        Me.cmbMonth.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(84, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "年"
        '
        'cmbNen
        '
        Me.cmbNen.DropDownHeight = 88
        Me.cmbNen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNen.FormattingEnabled = True
        Me.cmbNen.IntegralHeight = False
        Me.cmbNen.Location = New System.Drawing.Point(25, 17)
        Me.cmbNen.Name = "cmbNen"
        Me.cmbNen.Size = New System.Drawing.Size(53, 20)
        Me.cmbNen.TabIndex = 0
        '
        'uriBunPage
        '
        Me.uriBunPage.Controls.Add(Me.abcPage)
        Me.uriBunPage.Controls.Add(Me.jyuniPage)
        Me.uriBunPage.Location = New System.Drawing.Point(12, 78)
        Me.uriBunPage.Name = "uriBunPage"
        Me.uriBunPage.SelectedIndex = 0
        Me.uriBunPage.Size = New System.Drawing.Size(769, 393)
        Me.uriBunPage.TabIndex = 14
        '
        'abcPage
        '
        Me.abcPage.BackColor = System.Drawing.SystemColors.Control
        Me.abcPage.Controls.Add(Me.abcView)
        Me.abcPage.Location = New System.Drawing.Point(4, 22)
        Me.abcPage.Name = "abcPage"
        Me.abcPage.Padding = New System.Windows.Forms.Padding(3)
        Me.abcPage.Size = New System.Drawing.Size(761, 367)
        Me.abcPage.TabIndex = 0
        Me.abcPage.Text = "商品ABC分析表"
        '
        'abcView
        '
        Me.abcView.Location = New System.Drawing.Point(6, 6)
        Me.abcView.Name = "abcView"
        Me.abcView.Size = New System.Drawing.Size(645, 348)
        Me.abcView.TabIndex = 1
        Me.abcView.UseCompatibleStateImageBehavior = False
        '
        'jyuniPage
        '
        Me.jyuniPage.BackColor = System.Drawing.SystemColors.Control
        Me.jyuniPage.Controls.Add(Me.jyuniView)
        Me.jyuniPage.Location = New System.Drawing.Point(4, 22)
        Me.jyuniPage.Name = "jyuniPage"
        Me.jyuniPage.Padding = New System.Windows.Forms.Padding(3)
        Me.jyuniPage.Size = New System.Drawing.Size(761, 367)
        Me.jyuniPage.TabIndex = 1
        Me.jyuniPage.Text = "得意先順位表"
        '
        'jyuniView
        '
        Me.jyuniView.Location = New System.Drawing.Point(6, 6)
        Me.jyuniView.Name = "jyuniView"
        Me.jyuniView.Size = New System.Drawing.Size(645, 348)
        Me.jyuniView.TabIndex = 2
        Me.jyuniView.UseCompatibleStateImageBehavior = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.opArari)
        Me.GroupBox2.Controls.Add(Me.opUriage)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox2.Location = New System.Drawing.Point(270, 26)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(160, 47)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "出力選択"
        '
        'opArari
        '
        Me.opArari.AutoSize = True
        Me.opArari.ForeColor = System.Drawing.Color.Black
        Me.opArari.Location = New System.Drawing.Point(80, 19)
        Me.opArari.Name = "opArari"
        Me.opArari.Size = New System.Drawing.Size(59, 16)
        Me.opArari.TabIndex = 16
        Me.opArari.TabStop = True
        Me.opArari.Text = "粗利順"
        Me.opArari.UseVisualStyleBackColor = True
        '
        'opUriage
        '
        Me.opUriage.AutoSize = True
        Me.opUriage.ForeColor = System.Drawing.Color.Black
        Me.opUriage.Location = New System.Drawing.Point(15, 20)
        Me.opUriage.Name = "opUriage"
        Me.opUriage.Size = New System.Drawing.Size(59, 16)
        Me.opUriage.TabIndex = 0
        Me.opUriage.TabStop = True
        Me.opUriage.Text = "売上順"
        Me.opUriage.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.cmbLimit)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox3.Location = New System.Drawing.Point(460, 26)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(170, 47)
        Me.GroupBox3.TabIndex = 16
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "出力範囲"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(111, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 12)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "位まで"
        '
        'cmbLimit
        '
        Me.cmbLimit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbLimit.FormattingEnabled = True
        Me.cmbLimit.Location = New System.Drawing.Point(50, 14)
        Me.cmbLimit.Name = "cmbLimit"
        Me.cmbLimit.Size = New System.Drawing.Size(55, 20)
        Me.cmbLimit.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(15, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "上位"
        '
        'ToolStrip
        '
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(786, 25)
        Me.ToolStrip.TabIndex = 42
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'frmUriBunseki
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(786, 476)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.uriBunPage)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.Name = "frmUriBunseki"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "売上分析"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.uriBunPage.ResumeLayout(False)
        Me.abcPage.ResumeLayout(False)
        Me.jyuniPage.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbNen As System.Windows.Forms.ComboBox
    Friend WithEvents uriBunPage As System.Windows.Forms.TabControl
    Friend WithEvents abcPage As System.Windows.Forms.TabPage
    Friend WithEvents abcView As System.Windows.Forms.ListView
    Friend WithEvents jyuniPage As System.Windows.Forms.TabPage
    Friend WithEvents jyuniView As System.Windows.Forms.ListView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents opArari As System.Windows.Forms.RadioButton
    Friend WithEvents opUriage As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbLimit As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
End Class
