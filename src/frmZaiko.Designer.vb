<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmZaiko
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
        Me.cmbNen = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbMonth = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbEnd = New System.Windows.Forms.ComboBox()
        Me.chkAll = New System.Windows.Forms.CheckBox()
        Me.cmbStart = New System.Windows.Forms.ComboBox()
        Me.zaiView = New System.Windows.Forms.ListView()
        Me.opTana = New System.Windows.Forms.RadioButton()
        Me.opBun = New System.Windows.Forms.RadioButton()
        Me.opCode = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.chkAllData = New System.Windows.Forms.CheckBox()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbNen
        '
        Me.cmbNen.DropDownHeight = 88
        Me.cmbNen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNen.FormattingEnabled = True
        Me.cmbNen.IntegralHeight = False
        Me.cmbNen.Location = New System.Drawing.Point(16, 29)
        Me.cmbNen.Name = "cmbNen"
        Me.cmbNen.Size = New System.Drawing.Size(53, 20)
        Me.cmbNen.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(75, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "年"
        '
        'cmbMonth
        '
        Me.cmbMonth.DropDownHeight = 88
        Me.cmbMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMonth.FormattingEnabled = True
        Me.cmbMonth.IntegralHeight = False
        Me.cmbMonth.Location = New System.Drawing.Point(98, 29)
        Me.cmbMonth.Name = "cmbMonth"
        Me.cmbMonth.Size = New System.Drawing.Size(38, 20)
        Me.cmbMonth.TabIndex = 22
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(142, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 12)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "月"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.cmbEnd)
        Me.GroupBox3.Controls.Add(Me.chkAll)
        Me.GroupBox3.Controls.Add(Me.cmbStart)
        Me.GroupBox3.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox3.Location = New System.Drawing.Point(240, 55)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(530, 41)
        Me.GroupBox3.TabIndex = 25
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "範囲指定"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(280, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 12)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "～"
        '
        'cmbEnd
        '
        Me.cmbEnd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEnd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbEnd.FormattingEnabled = True
        Me.cmbEnd.Location = New System.Drawing.Point(303, 16)
        Me.cmbEnd.Name = "cmbEnd"
        Me.cmbEnd.Size = New System.Drawing.Size(221, 20)
        Me.cmbEnd.TabIndex = 2
        '
        'chkAll
        '
        Me.chkAll.AutoSize = True
        Me.chkAll.ForeColor = System.Drawing.Color.Black
        Me.chkAll.Location = New System.Drawing.Point(6, 18)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(45, 16)
        Me.chkAll.TabIndex = 1
        Me.chkAll.Text = "全て"
        Me.chkAll.UseVisualStyleBackColor = True
        '
        'cmbStart
        '
        Me.cmbStart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStart.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbStart.FormattingEnabled = True
        Me.cmbStart.Location = New System.Drawing.Point(53, 15)
        Me.cmbStart.Name = "cmbStart"
        Me.cmbStart.Size = New System.Drawing.Size(221, 20)
        Me.cmbStart.TabIndex = 0
        '
        'opTana
        '
        Me.opTana.AutoSize = True
        Me.opTana.ForeColor = System.Drawing.Color.Black
        Me.opTana.Location = New System.Drawing.Point(153, 17)
        Me.opTana.Name = "opTana"
        Me.opTana.Size = New System.Drawing.Size(59, 16)
        Me.opTana.TabIndex = 0
        Me.opTana.TabStop = True
        Me.opTana.Text = "棚番順"
        Me.opTana.UseVisualStyleBackColor = True
        '
        'opBun
        '
        Me.opBun.AutoSize = True
        Me.opBun.ForeColor = System.Drawing.Color.Black
        Me.opBun.Location = New System.Drawing.Point(88, 17)
        Me.opBun.Name = "opBun"
        Me.opBun.Size = New System.Drawing.Size(59, 16)
        Me.opBun.TabIndex = 1
        Me.opBun.TabStop = True
        Me.opBun.Text = "分類順"
        Me.opBun.UseVisualStyleBackColor = True
        '
        'opCode
        '
        Me.opCode.AutoSize = True
        Me.opCode.ForeColor = System.Drawing.Color.Black
        Me.opCode.Location = New System.Drawing.Point(24, 17)
        Me.opCode.Name = "opCode"
        Me.opCode.Size = New System.Drawing.Size(58, 16)
        Me.opCode.TabIndex = 2
        Me.opCode.TabStop = True
        Me.opCode.Text = "ｺｰﾄﾞ順"
        Me.opCode.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.opCode)
        Me.GroupBox2.Controls.Add(Me.opBun)
        Me.GroupBox2.Controls.Add(Me.opTana)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox2.Location = New System.Drawing.Point(9, 55)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(225, 41)
        Me.GroupBox2.TabIndex = 24
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "パターン選択"
        '
        'ToolStrip
        '
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(795, 25)
        Me.ToolStrip.TabIndex = 43
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'zaiView
        '
        Me.zaiView.Location = New System.Drawing.Point(5, 101)
        Me.zaiView.Name = "zaiView"
        Me.zaiView.Size = New System.Drawing.Size(765, 379)
        Me.zaiView.TabIndex = 26
        Me.zaiView.UseCompatibleStateImageBehavior = False
        '
        'chkAllData
        '
        Me.chkAllData.AutoSize = True
        Me.chkAllData.Location = New System.Drawing.Point(246, 31)
        Me.chkAllData.Name = "chkAllData"
        Me.chkAllData.Size = New System.Drawing.Size(112, 16)
        Me.chkAllData.TabIndex = 46
        Me.chkAllData.Text = "全商品を出力する"
        Me.chkAllData.UseVisualStyleBackColor = True
        '
        'frmZaiko
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(795, 489)
        Me.Controls.Add(Me.chkAllData)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.zaiView)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbMonth)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbNen)
        Me.MaximizeBox = False
        Me.Name = "frmZaiko"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbNen As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbEnd As System.Windows.Forms.ComboBox
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Friend WithEvents cmbStart As System.Windows.Forms.ComboBox
    Friend WithEvents zaiView As System.Windows.Forms.ListView
    Friend WithEvents opTana As System.Windows.Forms.RadioButton
    Friend WithEvents opBun As System.Windows.Forms.RadioButton
    Friend WithEvents opCode As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents chkAllData As System.Windows.Forms.CheckBox
End Class
