<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMT41Moku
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
        Me.mokGp = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtm1 = New System.Windows.Forms.TextBox()
        Me.araKei = New System.Windows.Forms.TextBox()
        Me.txtm11 = New System.Windows.Forms.TextBox()
        Me.txtm9 = New System.Windows.Forms.TextBox()
        Me.txtm7 = New System.Windows.Forms.TextBox()
        Me.txtm5 = New System.Windows.Forms.TextBox()
        Me.txtm4 = New System.Windows.Forms.TextBox()
        Me.txtm3 = New System.Windows.Forms.TextBox()
        Me.mara11 = New System.Windows.Forms.TextBox()
        Me.muri11 = New System.Windows.Forms.TextBox()
        Me.mara6 = New System.Windows.Forms.TextBox()
        Me.muri6 = New System.Windows.Forms.TextBox()
        Me.mara5 = New System.Windows.Forms.TextBox()
        Me.muri5 = New System.Windows.Forms.TextBox()
        Me.mara4 = New System.Windows.Forms.TextBox()
        Me.muri4 = New System.Windows.Forms.TextBox()
        Me.mara3 = New System.Windows.Forms.TextBox()
        Me.muri1 = New System.Windows.Forms.TextBox()
        Me.muri3 = New System.Windows.Forms.TextBox()
        Me.uriKei = New System.Windows.Forms.TextBox()
        Me.mara1 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.mara12 = New System.Windows.Forms.TextBox()
        Me.mara10 = New System.Windows.Forms.TextBox()
        Me.muri12 = New System.Windows.Forms.TextBox()
        Me.mara8 = New System.Windows.Forms.TextBox()
        Me.txtm12 = New System.Windows.Forms.TextBox()
        Me.muri10 = New System.Windows.Forms.TextBox()
        Me.txtm10 = New System.Windows.Forms.TextBox()
        Me.muri8 = New System.Windows.Forms.TextBox()
        Me.muri7 = New System.Windows.Forms.TextBox()
        Me.txtm8 = New System.Windows.Forms.TextBox()
        Me.mara7 = New System.Windows.Forms.TextBox()
        Me.muri9 = New System.Windows.Forms.TextBox()
        Me.mara9 = New System.Windows.Forms.TextBox()
        Me.txtm6 = New System.Windows.Forms.TextBox()
        Me.mara2 = New System.Windows.Forms.TextBox()
        Me.txtm2 = New System.Windows.Forms.TextBox()
        Me.muri2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.tanaName = New System.Windows.Forms.TextBox()
        Me.cmdEnd = New System.Windows.Forms.Button()
        Me.mokGp.SuspendLayout()
        Me.SuspendLayout()
        '
        'mokGp
        '
        Me.mokGp.Controls.Add(Me.Label7)
        Me.mokGp.Controls.Add(Me.Label8)
        Me.mokGp.Controls.Add(Me.Label6)
        Me.mokGp.Controls.Add(Me.Label10)
        Me.mokGp.Controls.Add(Me.Label5)
        Me.mokGp.Controls.Add(Me.txtm1)
        Me.mokGp.Controls.Add(Me.araKei)
        Me.mokGp.Controls.Add(Me.txtm11)
        Me.mokGp.Controls.Add(Me.txtm9)
        Me.mokGp.Controls.Add(Me.txtm7)
        Me.mokGp.Controls.Add(Me.txtm5)
        Me.mokGp.Controls.Add(Me.txtm4)
        Me.mokGp.Controls.Add(Me.txtm3)
        Me.mokGp.Controls.Add(Me.mara11)
        Me.mokGp.Controls.Add(Me.muri11)
        Me.mokGp.Controls.Add(Me.mara6)
        Me.mokGp.Controls.Add(Me.muri6)
        Me.mokGp.Controls.Add(Me.mara5)
        Me.mokGp.Controls.Add(Me.muri5)
        Me.mokGp.Controls.Add(Me.mara4)
        Me.mokGp.Controls.Add(Me.muri4)
        Me.mokGp.Controls.Add(Me.mara3)
        Me.mokGp.Controls.Add(Me.muri1)
        Me.mokGp.Controls.Add(Me.muri3)
        Me.mokGp.Controls.Add(Me.uriKei)
        Me.mokGp.Controls.Add(Me.mara1)
        Me.mokGp.Controls.Add(Me.Label4)
        Me.mokGp.Controls.Add(Me.Label1)
        Me.mokGp.Controls.Add(Me.mara12)
        Me.mokGp.Controls.Add(Me.mara10)
        Me.mokGp.Controls.Add(Me.muri12)
        Me.mokGp.Controls.Add(Me.mara8)
        Me.mokGp.Controls.Add(Me.txtm12)
        Me.mokGp.Controls.Add(Me.muri10)
        Me.mokGp.Controls.Add(Me.txtm10)
        Me.mokGp.Controls.Add(Me.muri8)
        Me.mokGp.Controls.Add(Me.muri7)
        Me.mokGp.Controls.Add(Me.txtm8)
        Me.mokGp.Controls.Add(Me.mara7)
        Me.mokGp.Controls.Add(Me.muri9)
        Me.mokGp.Controls.Add(Me.mara9)
        Me.mokGp.Controls.Add(Me.txtm6)
        Me.mokGp.Controls.Add(Me.mara2)
        Me.mokGp.Controls.Add(Me.txtm2)
        Me.mokGp.Controls.Add(Me.muri2)
        Me.mokGp.ForeColor = System.Drawing.Color.Navy
        Me.mokGp.Location = New System.Drawing.Point(13, 41)
        Me.mokGp.Name = "mokGp"
        Me.mokGp.Size = New System.Drawing.Size(345, 179)
        Me.mokGp.TabIndex = 41
        Me.mokGp.TabStop = False
        Me.mokGp.Text = "売上・粗利目標"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(300, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 12)
        Me.Label7.TabIndex = 92
        Me.Label7.Text = "粗利"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(174, 147)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 12)
        Me.Label8.TabIndex = 93
        Me.Label8.Text = "合計"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(237, 15)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 12)
        Me.Label6.TabIndex = 91
        Me.Label6.Text = "売上"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(17, 15)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(17, 12)
        Me.Label10.TabIndex = 44
        Me.Label10.Text = "月"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(186, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 12)
        Me.Label5.TabIndex = 90
        Me.Label5.Text = "月"
        '
        'txtm1
        '
        Me.txtm1.BackColor = System.Drawing.SystemColors.Control
        Me.txtm1.Location = New System.Drawing.Point(6, 30)
        Me.txtm1.MaxLength = 13
        Me.txtm1.Name = "txtm1"
        Me.txtm1.Size = New System.Drawing.Size(28, 19)
        Me.txtm1.TabIndex = 3
        Me.txtm1.TabStop = False
        Me.txtm1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'araKei
        '
        Me.araKei.BackColor = System.Drawing.Color.White
        Me.araKei.Enabled = False
        Me.araKei.Location = New System.Drawing.Point(266, 144)
        Me.araKei.MaxLength = 13
        Me.araKei.Name = "araKei"
        Me.araKei.Size = New System.Drawing.Size(63, 19)
        Me.araKei.TabIndex = 87
        Me.araKei.TabStop = False
        Me.araKei.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtm11
        '
        Me.txtm11.BackColor = System.Drawing.SystemColors.Control
        Me.txtm11.Location = New System.Drawing.Point(175, 106)
        Me.txtm11.MaxLength = 13
        Me.txtm11.Name = "txtm11"
        Me.txtm11.Size = New System.Drawing.Size(28, 19)
        Me.txtm11.TabIndex = 33
        Me.txtm11.TabStop = False
        Me.txtm11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtm9
        '
        Me.txtm9.BackColor = System.Drawing.SystemColors.Control
        Me.txtm9.Location = New System.Drawing.Point(175, 68)
        Me.txtm9.MaxLength = 13
        Me.txtm9.Name = "txtm9"
        Me.txtm9.Size = New System.Drawing.Size(28, 19)
        Me.txtm9.TabIndex = 27
        Me.txtm9.TabStop = False
        Me.txtm9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtm7
        '
        Me.txtm7.BackColor = System.Drawing.SystemColors.Control
        Me.txtm7.Location = New System.Drawing.Point(175, 30)
        Me.txtm7.MaxLength = 13
        Me.txtm7.Name = "txtm7"
        Me.txtm7.Size = New System.Drawing.Size(28, 19)
        Me.txtm7.TabIndex = 21
        Me.txtm7.TabStop = False
        Me.txtm7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtm5
        '
        Me.txtm5.BackColor = System.Drawing.SystemColors.Control
        Me.txtm5.Location = New System.Drawing.Point(6, 106)
        Me.txtm5.MaxLength = 13
        Me.txtm5.Name = "txtm5"
        Me.txtm5.Size = New System.Drawing.Size(28, 19)
        Me.txtm5.TabIndex = 15
        Me.txtm5.TabStop = False
        Me.txtm5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtm4
        '
        Me.txtm4.BackColor = System.Drawing.SystemColors.Control
        Me.txtm4.Location = New System.Drawing.Point(6, 87)
        Me.txtm4.MaxLength = 13
        Me.txtm4.Name = "txtm4"
        Me.txtm4.Size = New System.Drawing.Size(28, 19)
        Me.txtm4.TabIndex = 12
        Me.txtm4.TabStop = False
        Me.txtm4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtm3
        '
        Me.txtm3.BackColor = System.Drawing.SystemColors.Control
        Me.txtm3.Location = New System.Drawing.Point(6, 68)
        Me.txtm3.MaxLength = 13
        Me.txtm3.Name = "txtm3"
        Me.txtm3.Size = New System.Drawing.Size(28, 19)
        Me.txtm3.TabIndex = 9
        Me.txtm3.TabStop = False
        Me.txtm3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'mara11
        '
        Me.mara11.BackColor = System.Drawing.Color.White
        Me.mara11.Location = New System.Drawing.Point(266, 106)
        Me.mara11.MaxLength = 13
        Me.mara11.Name = "mara11"
        Me.mara11.Size = New System.Drawing.Size(63, 19)
        Me.mara11.TabIndex = 23
        Me.mara11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'muri11
        '
        Me.muri11.BackColor = System.Drawing.Color.White
        Me.muri11.Location = New System.Drawing.Point(203, 106)
        Me.muri11.MaxLength = 13
        Me.muri11.Name = "muri11"
        Me.muri11.Size = New System.Drawing.Size(63, 19)
        Me.muri11.TabIndex = 22
        Me.muri11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'mara6
        '
        Me.mara6.BackColor = System.Drawing.Color.White
        Me.mara6.Location = New System.Drawing.Point(97, 125)
        Me.mara6.MaxLength = 13
        Me.mara6.Name = "mara6"
        Me.mara6.Size = New System.Drawing.Size(63, 19)
        Me.mara6.TabIndex = 13
        Me.mara6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'muri6
        '
        Me.muri6.BackColor = System.Drawing.Color.White
        Me.muri6.Location = New System.Drawing.Point(34, 125)
        Me.muri6.MaxLength = 13
        Me.muri6.Name = "muri6"
        Me.muri6.Size = New System.Drawing.Size(63, 19)
        Me.muri6.TabIndex = 12
        Me.muri6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'mara5
        '
        Me.mara5.BackColor = System.Drawing.Color.White
        Me.mara5.Location = New System.Drawing.Point(97, 106)
        Me.mara5.MaxLength = 13
        Me.mara5.Name = "mara5"
        Me.mara5.Size = New System.Drawing.Size(63, 19)
        Me.mara5.TabIndex = 11
        Me.mara5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'muri5
        '
        Me.muri5.BackColor = System.Drawing.Color.White
        Me.muri5.Location = New System.Drawing.Point(34, 106)
        Me.muri5.MaxLength = 13
        Me.muri5.Name = "muri5"
        Me.muri5.Size = New System.Drawing.Size(63, 19)
        Me.muri5.TabIndex = 10
        Me.muri5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'mara4
        '
        Me.mara4.BackColor = System.Drawing.Color.White
        Me.mara4.Location = New System.Drawing.Point(97, 87)
        Me.mara4.MaxLength = 13
        Me.mara4.Name = "mara4"
        Me.mara4.Size = New System.Drawing.Size(63, 19)
        Me.mara4.TabIndex = 9
        Me.mara4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'muri4
        '
        Me.muri4.BackColor = System.Drawing.Color.White
        Me.muri4.Location = New System.Drawing.Point(34, 87)
        Me.muri4.MaxLength = 13
        Me.muri4.Name = "muri4"
        Me.muri4.Size = New System.Drawing.Size(63, 19)
        Me.muri4.TabIndex = 8
        Me.muri4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'mara3
        '
        Me.mara3.BackColor = System.Drawing.Color.White
        Me.mara3.Location = New System.Drawing.Point(97, 68)
        Me.mara3.MaxLength = 13
        Me.mara3.Name = "mara3"
        Me.mara3.Size = New System.Drawing.Size(63, 19)
        Me.mara3.TabIndex = 7
        Me.mara3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'muri1
        '
        Me.muri1.BackColor = System.Drawing.Color.White
        Me.muri1.Location = New System.Drawing.Point(34, 30)
        Me.muri1.MaxLength = 13
        Me.muri1.Name = "muri1"
        Me.muri1.Size = New System.Drawing.Size(63, 19)
        Me.muri1.TabIndex = 2
        Me.muri1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'muri3
        '
        Me.muri3.BackColor = System.Drawing.Color.White
        Me.muri3.Location = New System.Drawing.Point(34, 68)
        Me.muri3.MaxLength = 13
        Me.muri3.Name = "muri3"
        Me.muri3.Size = New System.Drawing.Size(63, 19)
        Me.muri3.TabIndex = 6
        Me.muri3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriKei
        '
        Me.uriKei.BackColor = System.Drawing.Color.White
        Me.uriKei.Enabled = False
        Me.uriKei.Location = New System.Drawing.Point(203, 144)
        Me.uriKei.MaxLength = 13
        Me.uriKei.Name = "uriKei"
        Me.uriKei.Size = New System.Drawing.Size(63, 19)
        Me.uriKei.TabIndex = 86
        Me.uriKei.TabStop = False
        Me.uriKei.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'mara1
        '
        Me.mara1.BackColor = System.Drawing.Color.White
        Me.mara1.Location = New System.Drawing.Point(97, 30)
        Me.mara1.MaxLength = 13
        Me.mara1.Name = "mara1"
        Me.mara1.Size = New System.Drawing.Size(63, 19)
        Me.mara1.TabIndex = 3
        Me.mara1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(131, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 12)
        Me.Label4.TabIndex = 89
        Me.Label4.Text = "粗利"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(68, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 88
        Me.Label1.Text = "売上"
        '
        'mara12
        '
        Me.mara12.BackColor = System.Drawing.Color.White
        Me.mara12.Location = New System.Drawing.Point(266, 125)
        Me.mara12.MaxLength = 13
        Me.mara12.Name = "mara12"
        Me.mara12.Size = New System.Drawing.Size(63, 19)
        Me.mara12.TabIndex = 25
        Me.mara12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'mara10
        '
        Me.mara10.BackColor = System.Drawing.Color.White
        Me.mara10.Location = New System.Drawing.Point(266, 87)
        Me.mara10.MaxLength = 13
        Me.mara10.Name = "mara10"
        Me.mara10.Size = New System.Drawing.Size(63, 19)
        Me.mara10.TabIndex = 21
        Me.mara10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'muri12
        '
        Me.muri12.BackColor = System.Drawing.Color.White
        Me.muri12.Location = New System.Drawing.Point(203, 125)
        Me.muri12.MaxLength = 13
        Me.muri12.Name = "muri12"
        Me.muri12.Size = New System.Drawing.Size(63, 19)
        Me.muri12.TabIndex = 24
        Me.muri12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'mara8
        '
        Me.mara8.BackColor = System.Drawing.Color.White
        Me.mara8.Location = New System.Drawing.Point(266, 49)
        Me.mara8.MaxLength = 13
        Me.mara8.Name = "mara8"
        Me.mara8.Size = New System.Drawing.Size(63, 19)
        Me.mara8.TabIndex = 17
        Me.mara8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtm12
        '
        Me.txtm12.BackColor = System.Drawing.SystemColors.Control
        Me.txtm12.Location = New System.Drawing.Point(175, 125)
        Me.txtm12.MaxLength = 13
        Me.txtm12.Name = "txtm12"
        Me.txtm12.Size = New System.Drawing.Size(28, 19)
        Me.txtm12.TabIndex = 36
        Me.txtm12.TabStop = False
        Me.txtm12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'muri10
        '
        Me.muri10.BackColor = System.Drawing.Color.White
        Me.muri10.Location = New System.Drawing.Point(203, 87)
        Me.muri10.MaxLength = 13
        Me.muri10.Name = "muri10"
        Me.muri10.Size = New System.Drawing.Size(63, 19)
        Me.muri10.TabIndex = 20
        Me.muri10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtm10
        '
        Me.txtm10.BackColor = System.Drawing.SystemColors.Control
        Me.txtm10.Location = New System.Drawing.Point(176, 87)
        Me.txtm10.MaxLength = 13
        Me.txtm10.Name = "txtm10"
        Me.txtm10.Size = New System.Drawing.Size(28, 19)
        Me.txtm10.TabIndex = 30
        Me.txtm10.TabStop = False
        Me.txtm10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'muri8
        '
        Me.muri8.BackColor = System.Drawing.Color.White
        Me.muri8.Location = New System.Drawing.Point(203, 49)
        Me.muri8.MaxLength = 13
        Me.muri8.Name = "muri8"
        Me.muri8.Size = New System.Drawing.Size(63, 19)
        Me.muri8.TabIndex = 16
        Me.muri8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'muri7
        '
        Me.muri7.BackColor = System.Drawing.Color.White
        Me.muri7.Location = New System.Drawing.Point(203, 30)
        Me.muri7.MaxLength = 13
        Me.muri7.Name = "muri7"
        Me.muri7.Size = New System.Drawing.Size(63, 19)
        Me.muri7.TabIndex = 14
        Me.muri7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtm8
        '
        Me.txtm8.BackColor = System.Drawing.SystemColors.Control
        Me.txtm8.Location = New System.Drawing.Point(176, 49)
        Me.txtm8.MaxLength = 13
        Me.txtm8.Name = "txtm8"
        Me.txtm8.Size = New System.Drawing.Size(28, 19)
        Me.txtm8.TabIndex = 24
        Me.txtm8.TabStop = False
        Me.txtm8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'mara7
        '
        Me.mara7.BackColor = System.Drawing.Color.White
        Me.mara7.Location = New System.Drawing.Point(266, 30)
        Me.mara7.MaxLength = 13
        Me.mara7.Name = "mara7"
        Me.mara7.Size = New System.Drawing.Size(63, 19)
        Me.mara7.TabIndex = 15
        Me.mara7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'muri9
        '
        Me.muri9.BackColor = System.Drawing.Color.White
        Me.muri9.Location = New System.Drawing.Point(203, 68)
        Me.muri9.MaxLength = 13
        Me.muri9.Name = "muri9"
        Me.muri9.Size = New System.Drawing.Size(63, 19)
        Me.muri9.TabIndex = 18
        Me.muri9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'mara9
        '
        Me.mara9.BackColor = System.Drawing.Color.White
        Me.mara9.Location = New System.Drawing.Point(266, 68)
        Me.mara9.MaxLength = 13
        Me.mara9.Name = "mara9"
        Me.mara9.Size = New System.Drawing.Size(63, 19)
        Me.mara9.TabIndex = 19
        Me.mara9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtm6
        '
        Me.txtm6.BackColor = System.Drawing.SystemColors.Control
        Me.txtm6.Location = New System.Drawing.Point(6, 125)
        Me.txtm6.MaxLength = 13
        Me.txtm6.Name = "txtm6"
        Me.txtm6.Size = New System.Drawing.Size(28, 19)
        Me.txtm6.TabIndex = 18
        Me.txtm6.TabStop = False
        Me.txtm6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'mara2
        '
        Me.mara2.BackColor = System.Drawing.Color.White
        Me.mara2.Location = New System.Drawing.Point(97, 49)
        Me.mara2.MaxLength = 13
        Me.mara2.Name = "mara2"
        Me.mara2.Size = New System.Drawing.Size(63, 19)
        Me.mara2.TabIndex = 5
        Me.mara2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtm2
        '
        Me.txtm2.BackColor = System.Drawing.SystemColors.Control
        Me.txtm2.Location = New System.Drawing.Point(6, 49)
        Me.txtm2.MaxLength = 13
        Me.txtm2.Name = "txtm2"
        Me.txtm2.Size = New System.Drawing.Size(28, 19)
        Me.txtm2.TabIndex = 6
        Me.txtm2.TabStop = False
        Me.txtm2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'muri2
        '
        Me.muri2.BackColor = System.Drawing.Color.White
        Me.muri2.Location = New System.Drawing.Point(34, 49)
        Me.muri2.MaxLength = 13
        Me.muri2.Name = "muri2"
        Me.muri2.Size = New System.Drawing.Size(63, 19)
        Me.muri2.TabIndex = 4
        Me.muri2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(12, 15)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 42
        Me.Label3.Text = "担当者名"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tanaName
        '
        Me.tanaName.BackColor = System.Drawing.Color.White
        Me.tanaName.Enabled = False
        Me.tanaName.Location = New System.Drawing.Point(69, 12)
        Me.tanaName.MaxLength = 13
        Me.tanaName.Name = "tanaName"
        Me.tanaName.Size = New System.Drawing.Size(163, 19)
        Me.tanaName.TabIndex = 87
        Me.tanaName.TabStop = False
        '
        'cmdEnd
        '
        Me.cmdEnd.Location = New System.Drawing.Point(245, 7)
        Me.cmdEnd.Name = "cmdEnd"
        Me.cmdEnd.Size = New System.Drawing.Size(111, 28)
        Me.cmdEnd.TabIndex = 88
        Me.cmdEnd.Text = "閉じる"
        Me.cmdEnd.UseVisualStyleBackColor = True
        '
        'frmMT41Moku
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(370, 228)
        Me.Controls.Add(Me.cmdEnd)
        Me.Controls.Add(Me.tanaName)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.mokGp)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMT41Moku"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "担当者目標"
        Me.mokGp.ResumeLayout(False)
        Me.mokGp.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mokGp As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtm1 As System.Windows.Forms.TextBox
    Friend WithEvents araKei As System.Windows.Forms.TextBox
    Friend WithEvents txtm11 As System.Windows.Forms.TextBox
    Friend WithEvents txtm9 As System.Windows.Forms.TextBox
    Friend WithEvents txtm7 As System.Windows.Forms.TextBox
    Friend WithEvents txtm5 As System.Windows.Forms.TextBox
    Friend WithEvents txtm4 As System.Windows.Forms.TextBox
    Friend WithEvents txtm3 As System.Windows.Forms.TextBox
    Friend WithEvents mara11 As System.Windows.Forms.TextBox
    Friend WithEvents muri11 As System.Windows.Forms.TextBox
    Friend WithEvents mara6 As System.Windows.Forms.TextBox
    Friend WithEvents muri6 As System.Windows.Forms.TextBox
    Friend WithEvents mara5 As System.Windows.Forms.TextBox
    Friend WithEvents muri5 As System.Windows.Forms.TextBox
    Friend WithEvents mara4 As System.Windows.Forms.TextBox
    Friend WithEvents muri4 As System.Windows.Forms.TextBox
    Friend WithEvents mara3 As System.Windows.Forms.TextBox
    Friend WithEvents muri1 As System.Windows.Forms.TextBox
    Friend WithEvents muri3 As System.Windows.Forms.TextBox
    Friend WithEvents uriKei As System.Windows.Forms.TextBox
    Friend WithEvents mara1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents mara12 As System.Windows.Forms.TextBox
    Friend WithEvents mara10 As System.Windows.Forms.TextBox
    Friend WithEvents muri12 As System.Windows.Forms.TextBox
    Friend WithEvents mara8 As System.Windows.Forms.TextBox
    Friend WithEvents txtm12 As System.Windows.Forms.TextBox
    Friend WithEvents muri10 As System.Windows.Forms.TextBox
    Friend WithEvents txtm10 As System.Windows.Forms.TextBox
    Friend WithEvents muri8 As System.Windows.Forms.TextBox
    Friend WithEvents muri7 As System.Windows.Forms.TextBox
    Friend WithEvents txtm8 As System.Windows.Forms.TextBox
    Friend WithEvents mara7 As System.Windows.Forms.TextBox
    Friend WithEvents muri9 As System.Windows.Forms.TextBox
    Friend WithEvents mara9 As System.Windows.Forms.TextBox
    Friend WithEvents txtm6 As System.Windows.Forms.TextBox
    Friend WithEvents mara2 As System.Windows.Forms.TextBox
    Friend WithEvents txtm2 As System.Windows.Forms.TextBox
    Friend WithEvents muri2 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents tanaName As System.Windows.Forms.TextBox
    Friend WithEvents cmdEnd As System.Windows.Forms.Button
End Class
