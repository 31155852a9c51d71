<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTana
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
        Me.tanaView = New System.Windows.Forms.ListView()
        Me.opTana = New System.Windows.Forms.RadioButton()
        Me.opBun = New System.Windows.Forms.RadioButton()
        Me.opCode = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lbCode = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtJitsu = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtTanka = New System.Windows.Forms.TextBox()
        Me.lbCnt = New System.Windows.Forms.Label()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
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
        'tanaView
        '
        Me.tanaView.Location = New System.Drawing.Point(5, 101)
        Me.tanaView.Name = "tanaView"
        Me.tanaView.Size = New System.Drawing.Size(765, 331)
        Me.tanaView.TabIndex = 26
        Me.tanaView.UseCompatibleStateImageBehavior = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lbCode)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtJitsu)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txtTanka)
        Me.GroupBox1.Controls.Add(Me.lbCnt)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox1.Location = New System.Drawing.Point(9, 436)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(761, 44)
        Me.GroupBox1.TabIndex = 27
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "棚卸入力"
        '
        'lbCode
        '
        Me.lbCode.AutoSize = False
        Me.lbCode.ForeColor = System.Drawing.Color.Black
        Me.lbCode.Location = New System.Drawing.Point(6, 20)
        Me.lbCode.Name = "lbCode"
        Me.lbCode.Size = New System.Drawing.Size(300, 12)
        Me.lbCode.TabIndex = 0
        Me.lbCode.Text = ""
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(312, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 12)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "実棚数"
        '
        'txtJitsu
        '
        Me.txtJitsu.Location = New System.Drawing.Point(359, 16)
        Me.txtJitsu.Name = "txtJitsu"
        Me.txtJitsu.Size = New System.Drawing.Size(80, 19)
        Me.txtJitsu.TabIndex = 2
        Me.txtJitsu.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(451, 20)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 12)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "単価"
        '
        'txtTanka
        '
        Me.txtTanka.Location = New System.Drawing.Point(486, 16)
        Me.txtTanka.Name = "txtTanka"
        Me.txtTanka.Size = New System.Drawing.Size(80, 19)
        Me.txtTanka.TabIndex = 4
        Me.txtTanka.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbCnt
        '
        Me.lbCnt.AutoSize = False
        Me.lbCnt.ForeColor = System.Drawing.Color.Black
        Me.lbCnt.Location = New System.Drawing.Point(580, 20)
        Me.lbCnt.Name = "lbCnt"
        Me.lbCnt.Size = New System.Drawing.Size(175, 12)
        Me.lbCnt.TabIndex = 5
        Me.lbCnt.Text = ""
        '
        'frmTana
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(795, 489)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.tanaView)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbMonth)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbNen)
        Me.MaximizeBox = False
        Me.Name = "frmTana"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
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
    Friend WithEvents tanaView As System.Windows.Forms.ListView
    Friend WithEvents opTana As System.Windows.Forms.RadioButton
    Friend WithEvents opBun As System.Windows.Forms.RadioButton
    Friend WithEvents opCode As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lbCode As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtJitsu As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtTanka As System.Windows.Forms.TextBox
    Friend WithEvents lbCnt As System.Windows.Forms.Label
End Class
