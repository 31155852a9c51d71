Partial Class frmInpDen
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        '
        'lbNyuGyo8
        '
        Me.lbNyuGyo8.Name = "lbNyuGyo8"
        Me.lbNyuGyo8.Size = New System.Drawing.Size(15, 12)
        Me.lbNyuGyo8.TabIndex = 62
        Me.lbNyuGyo8.Text = " 8"
        '
        'lbNyuGyo7
        '
        Me.lbNyuGyo7.AutoSize = True
        Me.lbNyuGyo7.Location = New System.Drawing.Point(6, 156)
        Me.lbNyuGyo7.Name = "lbNyuGyo7"
        Me.lbNyuGyo7.Size = New System.Drawing.Size(15, 12)
        Me.lbNyuGyo7.TabIndex = 61
        Me.lbNyuGyo7.Text = " 7"
        '
        'lbNyuGyo6
        '
        Me.lbNyuGyo6.AutoSize = True
        Me.lbNyuGyo6.Location = New System.Drawing.Point(6, 136)
        Me.lbNyuGyo6.Name = "lbNyuGyo6"
        Me.lbNyuGyo6.Size = New System.Drawing.Size(15, 12)
        Me.lbNyuGyo6.TabIndex = 60
        Me.lbNyuGyo6.Text = " 6"
        '
        'lbNyuGyo5
        '
        Me.lbNyuGyo5.AutoSize = True
        Me.lbNyuGyo5.Location = New System.Drawing.Point(6, 116)
        Me.lbNyuGyo5.Name = "lbNyuGyo5"
        Me.lbNyuGyo5.Size = New System.Drawing.Size(15, 12)
        Me.lbNyuGyo5.TabIndex = 59
        Me.lbNyuGyo5.Text = " 5"
        '
        'lbNyuGyo4
        '
        Me.lbNyuGyo4.AutoSize = True
        Me.lbNyuGyo4.Location = New System.Drawing.Point(6, 96)
        Me.lbNyuGyo4.Name = "lbNyuGyo4"
        Me.lbNyuGyo4.Size = New System.Drawing.Size(15, 12)
        Me.lbNyuGyo4.TabIndex = 58
        Me.lbNyuGyo4.Text = " 4"
        '
        'lbNyuGyo3
        '
        Me.lbNyuGyo3.AutoSize = True
        Me.lbNyuGyo3.Location = New System.Drawing.Point(6, 76)
        Me.lbNyuGyo3.Name = "lbNyuGyo3"
        Me.lbNyuGyo3.Size = New System.Drawing.Size(15, 12)
        Me.lbNyuGyo3.TabIndex = 57
        Me.lbNyuGyo3.Text = " 3"
        '
        'lbNyuGyo2
        '
        Me.lbNyuGyo2.AutoSize = True
        Me.lbNyuGyo2.Location = New System.Drawing.Point(6, 56)
        Me.lbNyuGyo2.Name = "lbNyuGyo2"
        Me.lbNyuGyo2.Size = New System.Drawing.Size(15, 12)
        Me.lbNyuGyo2.TabIndex = 56
        Me.lbNyuGyo2.Text = " 2"
        '
        'syuSyCode8
        '
        Me.syuSyCode8.BackColor = System.Drawing.SystemColors.Control
        Me.syuSyCode8.Location = New System.Drawing.Point(25, 169)
        Me.syuSyCode8.Name = "syuSyCode8"
        Me.syuSyCode8.Size = New System.Drawing.Size(89, 19)
        Me.syuSyCode8.TabIndex = 38
        Me.syuSyCode8.TabStop = False
        Me.syuSyCode8.Text = "調整"
        Me.syuSyCode8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'syuSyCode7
        '
        Me.syuSyCode7.BackColor = System.Drawing.SystemColors.Control
        Me.syuSyCode7.Location = New System.Drawing.Point(25, 149)
        Me.syuSyCode7.Name = "syuSyCode7"
        Me.syuSyCode7.Size = New System.Drawing.Size(89, 19)
        Me.syuSyCode7.TabIndex = 33
        Me.syuSyCode7.TabStop = False
        Me.syuSyCode7.Text = "値引"
        Me.syuSyCode7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'syuSyCode6
        '
        Me.syuSyCode6.BackColor = System.Drawing.SystemColors.Control
        Me.syuSyCode6.Location = New System.Drawing.Point(25, 129)
        Me.syuSyCode6.Name = "syuSyCode6"
        Me.syuSyCode6.Size = New System.Drawing.Size(89, 19)
        Me.syuSyCode6.TabIndex = 28
        Me.syuSyCode6.TabStop = False
        Me.syuSyCode6.Text = "相殺"
        Me.syuSyCode6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'syuSyCode5
        '
        Me.syuSyCode5.BackColor = System.Drawing.SystemColors.Control
        Me.syuSyCode5.Location = New System.Drawing.Point(25, 109)
        Me.syuSyCode5.Name = "syuSyCode5"
        Me.syuSyCode5.Size = New System.Drawing.Size(89, 19)
        Me.syuSyCode5.TabIndex = 23
        Me.syuSyCode5.TabStop = False
        Me.syuSyCode5.Text = "手形"
        Me.syuSyCode5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'syuSyCode4
        '
        Me.syuSyCode4.BackColor = System.Drawing.SystemColors.Control
        Me.syuSyCode4.Location = New System.Drawing.Point(25, 89)
        Me.syuSyCode4.Name = "syuSyCode4"
        Me.syuSyCode4.Size = New System.Drawing.Size(89, 19)
        Me.syuSyCode4.TabIndex = 18
        Me.syuSyCode4.TabStop = False
        Me.syuSyCode4.Text = "手数料"
        Me.syuSyCode4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'syuSyCode3
        '
        Me.syuSyCode3.BackColor = System.Drawing.SystemColors.Control
        Me.syuSyCode3.Location = New System.Drawing.Point(25, 69)
        Me.syuSyCode3.Name = "syuSyCode3"
        Me.syuSyCode3.Size = New System.Drawing.Size(89, 19)
        Me.syuSyCode3.TabIndex = 13
        Me.syuSyCode3.TabStop = False
        Me.syuSyCode3.Text = "振込"
        Me.syuSyCode3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'syuSyCode2
        '
        Me.syuSyCode2.BackColor = System.Drawing.SystemColors.Control
        Me.syuSyCode2.Location = New System.Drawing.Point(25, 49)
        Me.syuSyCode2.Name = "syuSyCode2"
        Me.syuSyCode2.Size = New System.Drawing.Size(89, 19)
        Me.syuSyCode2.TabIndex = 8
        Me.syuSyCode2.TabStop = False
        Me.syuSyCode2.Text = "小切手"
        Me.syuSyCode2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbNyuGyo1
        '
        Me.lbNyuGyo1.AutoSize = True
        Me.lbNyuGyo1.Location = New System.Drawing.Point(6, 37)
        Me.lbNyuGyo1.Name = "lbNyuGyo1"
        Me.lbNyuGyo1.Size = New System.Drawing.Size(15, 12)
        Me.lbNyuGyo1.TabIndex = 46
        Me.lbNyuGyo1.Text = " 1"
        '
        'syuSyCode1
        '
        Me.syuSyCode1.BackColor = System.Drawing.SystemColors.Control
        Me.syuSyCode1.Location = New System.Drawing.Point(25, 30)
        Me.syuSyCode1.Name = "syuSyCode1"
        Me.syuSyCode1.Size = New System.Drawing.Size(89, 19)
        Me.syuSyCode1.TabIndex = 3
        Me.syuSyCode1.TabStop = False
        Me.syuSyCode1.Text = "現金"
        Me.syuSyCode1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(6, 15)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(17, 12)
        Me.Label39.TabIndex = 44
        Me.Label39.Text = "行"
        '
        'shiPage
        '
        Me.shiPage.BackColor = System.Drawing.SystemColors.Control
        Me.shiPage.Controls.Add(Me.txt仕入金額端数)
        Me.shiPage.Controls.Add(Me.txt仕入税端数)
        Me.shiPage.Controls.Add(Me.txt仕入税率)
        Me.shiPage.Controls.Add(Me.Label112)
        Me.shiPage.Controls.Add(Me.shiTana10)
        Me.shiPage.Controls.Add(Me.shiTana9)
        Me.shiPage.Controls.Add(Me.shiTana8)
        Me.shiPage.Controls.Add(Me.shiTana7)
        Me.shiPage.Controls.Add(Me.shiTana6)
        Me.shiPage.Controls.Add(Me.shiTana5)
        Me.shiPage.Controls.Add(Me.shiTana4)
        Me.shiPage.Controls.Add(Me.shiTana3)
        Me.shiPage.Controls.Add(Me.shiTana2)
        Me.shiPage.Controls.Add(Me.shiTana1)
        Me.shiPage.Controls.Add(Me.Label95)
        Me.shiPage.Controls.Add(Me.shiBikoh)
        Me.shiPage.Controls.Add(Me.Label94)
        Me.shiPage.Controls.Add(Me.Label93)
        Me.shiPage.Controls.Add(Me.Label82)
        Me.shiPage.Controls.Add(Me.shiGkei)
        Me.shiPage.Controls.Add(Me.shiZei)
        Me.shiPage.Controls.Add(Me.shiSkei)
        Me.shiPage.Controls.Add(Me.shiZei10)
        Me.shiPage.Controls.Add(Me.shiZei9)
        Me.shiPage.Controls.Add(Me.shiZei8)
        Me.shiPage.Controls.Add(Me.shiZei7)
        Me.shiPage.Controls.Add(Me.shiZei6)
        Me.shiPage.Controls.Add(Me.shiZei5)
        Me.shiPage.Controls.Add(Me.shiZei4)
        Me.shiPage.Controls.Add(Me.shiZei3)
        Me.shiPage.Controls.Add(Me.shiZei2)
        Me.shiPage.Controls.Add(Me.shiKin10)
        Me.shiPage.Controls.Add(Me.shiKin9)
        Me.shiPage.Controls.Add(Me.shiKin8)
        Me.shiPage.Controls.Add(Me.shiKin7)
        Me.shiPage.Controls.Add(Me.shiKin6)
        Me.shiPage.Controls.Add(Me.shiKin5)
        Me.shiPage.Controls.Add(Me.shiKin4)
        Me.shiPage.Controls.Add(Me.shiKin3)
        Me.shiPage.Controls.Add(Me.shiKin2)
        Me.shiPage.Controls.Add(Me.shiTanka10)
        Me.shiPage.Controls.Add(Me.shiTanka9)
        Me.shiPage.Controls.Add(Me.shiTanka8)
        Me.shiPage.Controls.Add(Me.shiTanka7)
        Me.shiPage.Controls.Add(Me.shiTanka6)
        Me.shiPage.Controls.Add(Me.shiTanka5)
        Me.shiPage.Controls.Add(Me.shiTanka4)
        Me.shiPage.Controls.Add(Me.shiTanka3)
        Me.shiPage.Controls.Add(Me.shiTanka2)
        Me.shiPage.Controls.Add(Me.shiTan10)
        Me.shiPage.Controls.Add(Me.shiTan9)
        Me.shiPage.Controls.Add(Me.shiTan8)
        Me.shiPage.Controls.Add(Me.shiTan7)
        Me.shiPage.Controls.Add(Me.shiTan6)
        Me.shiPage.Controls.Add(Me.shiTan5)
        Me.shiPage.Controls.Add(Me.shiTan4)
        Me.shiPage.Controls.Add(Me.shiTan3)
        Me.shiPage.Controls.Add(Me.shiTan2)
        Me.shiPage.Controls.Add(Me.shiSu10)
        Me.shiPage.Controls.Add(Me.shiSu9)
        Me.shiPage.Controls.Add(Me.shiSu8)
        Me.shiPage.Controls.Add(Me.shiSu7)
        Me.shiPage.Controls.Add(Me.shiSu6)
        Me.shiPage.Controls.Add(Me.shiSu5)
        Me.shiPage.Controls.Add(Me.shiSu4)
        Me.shiPage.Controls.Add(Me.shiSu3)
        Me.shiPage.Controls.Add(Me.shiSu2)
        Me.shiPage.Controls.Add(Me.shiKikaku10)
        Me.shiPage.Controls.Add(Me.shiKikaku9)
        Me.shiPage.Controls.Add(Me.shiKikaku8)
        Me.shiPage.Controls.Add(Me.shiKikaku7)
        Me.shiPage.Controls.Add(Me.shiKikaku6)
        Me.shiPage.Controls.Add(Me.shiKikaku5)
        Me.shiPage.Controls.Add(Me.shiKikaku4)
        Me.shiPage.Controls.Add(Me.shiKikaku3)
        Me.shiPage.Controls.Add(Me.shiKikaku2)
        Me.shiPage.Controls.Add(Me.shiSyName10)
        Me.shiPage.Controls.Add(Me.shiSyName9)
        Me.shiPage.Controls.Add(Me.shiSyName8)
        Me.shiPage.Controls.Add(Me.shiSyName7)
        Me.shiPage.Controls.Add(Me.shiSyName6)
        Me.shiPage.Controls.Add(Me.shiSyName5)
        Me.shiPage.Controls.Add(Me.shiSyName4)
        Me.shiPage.Controls.Add(Me.shiSyName3)
        Me.shiPage.Controls.Add(Me.shiSyName2)
        Me.shiPage.Controls.Add(Me.shiSyCode10)
        Me.shiPage.Controls.Add(Me.shiSyCode9)
        Me.shiPage.Controls.Add(Me.shiSyCode8)
        Me.shiPage.Controls.Add(Me.shiSyCode7)
        Me.shiPage.Controls.Add(Me.shiSyCode6)
        Me.shiPage.Controls.Add(Me.shiSyCode5)
        Me.shiPage.Controls.Add(Me.shiSyCode4)
        Me.shiPage.Controls.Add(Me.shiSyCode3)
        Me.shiPage.Controls.Add(Me.shiSyCode2)
        Me.shiPage.Controls.Add(Me.shiZei1)
        Me.shiPage.Controls.Add(Me.shiKin1)
        Me.shiPage.Controls.Add(Me.shiTanka1)
        Me.shiPage.Controls.Add(Me.shiTan1)
        Me.shiPage.Controls.Add(Me.shiSu1)
        Me.shiPage.Controls.Add(Me.shiKikaku1)
        Me.shiPage.Controls.Add(Me.shiSyName1)
        Me.shiPage.Controls.Add(Me.shiSyCode1)
        Me.shiPage.Controls.Add(Me.lbShiGyo10)
        Me.shiPage.Controls.Add(Me.lbShiGyo9)
        Me.shiPage.Controls.Add(Me.lbShiGyo8)
        Me.shiPage.Controls.Add(Me.lbShiGyo7)
        Me.shiPage.Controls.Add(Me.lbShiGyo6)
        Me.shiPage.Controls.Add(Me.lbShiGyo5)
        Me.shiPage.Controls.Add(Me.lbShiGyo4)
        Me.shiPage.Controls.Add(Me.lbShiGyo3)
        Me.shiPage.Controls.Add(Me.lbShiGyo2)
        Me.shiPage.Controls.Add(Me.lbShiGyo1)
        Me.shiPage.Controls.Add(Me.Label81)
        Me.shiPage.Controls.Add(Me.Label80)
        Me.shiPage.Controls.Add(Me.Label79)
        Me.shiPage.Controls.Add(Me.Label78)
        Me.shiPage.Controls.Add(Me.Label77)
        Me.shiPage.Controls.Add(Me.Label76)
        Me.shiPage.Controls.Add(Me.Label75)
        Me.shiPage.Controls.Add(Me.Label74)
        Me.shiPage.Controls.Add(Me.Label73)
        Me.shiPage.Location = New System.Drawing.Point(4, 22)
        Me.shiPage.Name = "shiPage"
        Me.shiPage.Padding = New System.Windows.Forms.Padding(3)
        Me.shiPage.Size = New System.Drawing.Size(818, 292)
        Me.shiPage.TabIndex = 2
        Me.shiPage.Text = "仕入"
        '
        'txt仕入金額端数
        '
        Me.txt仕入金額端数.BackColor = System.Drawing.SystemColors.Control
        Me.txt仕入金額端数.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt仕入金額端数.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt仕入金額端数.ForeColor = System.Drawing.Color.Black
        Me.txt仕入金額端数.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txt仕入金額端数.Location = New System.Drawing.Point(673, 268)
        Me.txt仕入金額端数.Name = "txt仕入金額端数"
        Me.txt仕入金額端数.ReadOnly = True
        Me.txt仕入金額端数.Size = New System.Drawing.Size(71, 11)
        Me.txt仕入金額端数.TabIndex = 211
        Me.txt仕入金額端数.TabStop = False
        Me.txt仕入金額端数.Text = "txt仕入金額端数"
        Me.txt仕入金額端数.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt仕入金額端数.Visible = False
        '
        'txt仕入税端数
        '
        Me.txt仕入税端数.BackColor = System.Drawing.SystemColors.Control
        Me.txt仕入税端数.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt仕入税端数.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt仕入税端数.ForeColor = System.Drawing.Color.Black
        Me.txt仕入税端数.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txt仕入税端数.Location = New System.Drawing.Point(673, 232)
        Me.txt仕入税端数.Name = "txt仕入税端数"
        Me.txt仕入税端数.ReadOnly = True
        Me.txt仕入税端数.Size = New System.Drawing.Size(71, 11)
        Me.txt仕入税端数.TabIndex = 210
        Me.txt仕入税端数.TabStop = False
        Me.txt仕入税端数.Text = "txt仕入税端数"
        Me.txt仕入税端数.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txt仕入税端数.Visible = False
        '
        'txt仕入税率
        '
        Me.txt仕入税率.BackColor = System.Drawing.SystemColors.Control
        Me.txt仕入税率.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txt仕入税率.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txt仕入税率.ForeColor = System.Drawing.Color.Navy
        Me.txt仕入税率.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txt仕入税率.Location = New System.Drawing.Point(673, 249)
        Me.txt仕入税率.Name = "txt仕入税率"
        Me.txt仕入税率.ReadOnly = True
        Me.txt仕入税率.Size = New System.Drawing.Size(71, 11)
        Me.txt仕入税率.TabIndex = 209
        Me.txt仕入税率.TabStop = False
        Me.txt仕入税率.Text = "txt仕入税率"
        Me.txt仕入税率.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label112
        '
        Me.Label112.AutoSize = True
        Me.Label112.Location = New System.Drawing.Point(693, 15)
        Me.Label112.Name = "Label112"
        Me.Label112.Size = New System.Drawing.Size(29, 12)
        Me.Label112.TabIndex = 208
        Me.Label112.Text = "棚番"
        Me.Label112.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'shiTana10
        '
        Me.shiTana10.Location = New System.Drawing.Point(695, 209)
        Me.shiTana10.Name = "shiTana10"
        Me.shiTana10.ReadOnly = True
        Me.shiTana10.Size = New System.Drawing.Size(49, 19)
        Me.shiTana10.TabIndex = 207
        '
        'shiTana9
        '
        Me.shiTana9.Location = New System.Drawing.Point(695, 189)
        Me.shiTana9.Name = "shiTana9"
        Me.shiTana9.ReadOnly = True
        Me.shiTana9.Size = New System.Drawing.Size(49, 19)
        Me.shiTana9.TabIndex = 206
        '
        'shiTana8
        '
        Me.shiTana8.Location = New System.Drawing.Point(695, 169)
        Me.shiTana8.Name = "shiTana8"
        Me.shiTana8.ReadOnly = True
        Me.shiTana8.Size = New System.Drawing.Size(49, 19)
        Me.shiTana8.TabIndex = 205
        '
        'shiTana7
        '
        Me.shiTana7.Location = New System.Drawing.Point(695, 149)
        Me.shiTana7.Name = "shiTana7"
        Me.shiTana7.ReadOnly = True
        Me.shiTana7.Size = New System.Drawing.Size(49, 19)
        Me.shiTana7.TabIndex = 204
        '
        'shiTana6
        '
        Me.shiTana6.Location = New System.Drawing.Point(695, 129)
        Me.shiTana6.Name = "shiTana6"
        Me.shiTana6.ReadOnly = True
        Me.shiTana6.Size = New System.Drawing.Size(49, 19)
        Me.shiTana6.TabIndex = 203
        '
        'shiTana5
        '
        Me.shiTana5.Location = New System.Drawing.Point(695, 109)
        Me.shiTana5.Name = "shiTana5"
        Me.shiTana5.ReadOnly = True
        Me.shiTana5.Size = New System.Drawing.Size(49, 19)
        Me.shiTana5.TabIndex = 202
        '
        'shiTana4
        '
        Me.shiTana4.Location = New System.Drawing.Point(695, 89)
        Me.shiTana4.Name = "shiTana4"
        Me.shiTana4.ReadOnly = True
        Me.shiTana4.Size = New System.Drawing.Size(49, 19)
        Me.shiTana4.TabIndex = 201
        '
        'shiTana3
        '
        Me.shiTana3.Location = New System.Drawing.Point(695, 69)
        Me.shiTana3.Name = "shiTana3"
        Me.shiTana3.ReadOnly = True
        Me.shiTana3.Size = New System.Drawing.Size(49, 19)
        Me.shiTana3.TabIndex = 200
        '
        'shiTana2
        '
        Me.shiTana2.Location = New System.Drawing.Point(695, 49)
        Me.shiTana2.Name = "shiTana2"
        Me.shiTana2.ReadOnly = True
        Me.shiTana2.Size = New System.Drawing.Size(49, 19)
        Me.shiTana2.TabIndex = 199
        '
        'shiTana1
        '
        Me.shiTana1.Location = New System.Drawing.Point(695, 30)
        Me.shiTana1.Name = "shiTana1"
        Me.shiTana1.ReadOnly = True
        Me.shiTana1.Size = New System.Drawing.Size(49, 19)
        Me.shiTana1.TabIndex = 198
        '
        'Label95
        '
        Me.Label95.AutoSize = True
        Me.Label95.Location = New System.Drawing.Point(79, 247)
        Me.Label95.Name = "Label95"
        Me.Label95.Size = New System.Drawing.Size(29, 12)
        Me.Label95.TabIndex = 197
        Me.Label95.Text = "備考"
        '
        'shiBikoh
        '
        Me.shiBikoh.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiBikoh.Location = New System.Drawing.Point(114, 245)
        Me.shiBikoh.MaxLength = 30
        Me.shiBikoh.Name = "shiBikoh"
        Me.shiBikoh.Size = New System.Drawing.Size(322, 19)
        Me.shiBikoh.TabIndex = 64
        '
        'Label94
        '
        Me.Label94.AutoSize = True
        Me.Label94.Location = New System.Drawing.Point(564, 270)
        Me.Label94.Name = "Label94"
        Me.Label94.Size = New System.Drawing.Size(29, 12)
        Me.Label94.TabIndex = 195
        Me.Label94.Text = "合計"
        Me.Label94.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label93
        '
        Me.Label93.AutoSize = True
        Me.Label93.Location = New System.Drawing.Point(552, 250)
        Me.Label93.Name = "Label93"
        Me.Label93.Size = New System.Drawing.Size(41, 12)
        Me.Label93.TabIndex = 194
        Me.Label93.Text = "消費税"
        Me.Label93.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label82
        '
        Me.Label82.AutoSize = True
        Me.Label82.Location = New System.Drawing.Point(564, 231)
        Me.Label82.Name = "Label82"
        Me.Label82.Size = New System.Drawing.Size(29, 12)
        Me.Label82.TabIndex = 193
        Me.Label82.Text = "小計"
        Me.Label82.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'shiGkei
        '
        Me.shiGkei.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.shiGkei.Location = New System.Drawing.Point(599, 267)
        Me.shiGkei.Name = "shiGkei"
        Me.shiGkei.ReadOnly = True
        Me.shiGkei.Size = New System.Drawing.Size(67, 19)
        Me.shiGkei.TabIndex = 192
        Me.shiGkei.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiZei
        '
        Me.shiZei.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.shiZei.Location = New System.Drawing.Point(599, 247)
        Me.shiZei.Name = "shiZei"
        Me.shiZei.ReadOnly = True
        Me.shiZei.Size = New System.Drawing.Size(67, 19)
        Me.shiZei.TabIndex = 191
        Me.shiZei.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiSkei
        '
        Me.shiSkei.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.shiSkei.Location = New System.Drawing.Point(599, 228)
        Me.shiSkei.Name = "shiSkei"
        Me.shiSkei.ReadOnly = True
        Me.shiSkei.Size = New System.Drawing.Size(67, 19)
        Me.shiSkei.TabIndex = 190
        Me.shiSkei.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiZei10
        '
        Me.shiZei10.Location = New System.Drawing.Point(666, 209)
        Me.shiZei10.Name = "shiZei10"
        Me.shiZei10.ReadOnly = True
        Me.shiZei10.Size = New System.Drawing.Size(29, 19)
        Me.shiZei10.TabIndex = 189
        '
        'shiZei9
        '
        Me.shiZei9.Location = New System.Drawing.Point(666, 189)
        Me.shiZei9.Name = "shiZei9"
        Me.shiZei9.ReadOnly = True
        Me.shiZei9.Size = New System.Drawing.Size(29, 19)
        Me.shiZei9.TabIndex = 188
        '
        'shiZei8
        '
        Me.shiZei8.Location = New System.Drawing.Point(666, 169)
        Me.shiZei8.Name = "shiZei8"
        Me.shiZei8.ReadOnly = True
        Me.shiZei8.Size = New System.Drawing.Size(29, 19)
        Me.shiZei8.TabIndex = 187
        '
        'shiZei7
        '
        Me.shiZei7.Location = New System.Drawing.Point(666, 149)
        Me.shiZei7.Name = "shiZei7"
        Me.shiZei7.ReadOnly = True
        Me.shiZei7.Size = New System.Drawing.Size(29, 19)
        Me.shiZei7.TabIndex = 186
        '
        'shiZei6
        '
        Me.shiZei6.Location = New System.Drawing.Point(666, 129)
        Me.shiZei6.Name = "shiZei6"
        Me.shiZei6.ReadOnly = True
        Me.shiZei6.Size = New System.Drawing.Size(29, 19)
        Me.shiZei6.TabIndex = 185
        '
        'shiZei5
        '
        Me.shiZei5.Location = New System.Drawing.Point(666, 109)
        Me.shiZei5.Name = "shiZei5"
        Me.shiZei5.ReadOnly = True
        Me.shiZei5.Size = New System.Drawing.Size(29, 19)
        Me.shiZei5.TabIndex = 184
        '
        'shiZei4
        '
        Me.shiZei4.Location = New System.Drawing.Point(666, 89)
        Me.shiZei4.Name = "shiZei4"
        Me.shiZei4.ReadOnly = True
        Me.shiZei4.Size = New System.Drawing.Size(29, 19)
        Me.shiZei4.TabIndex = 183
        '
        'shiZei3
        '
        Me.shiZei3.Location = New System.Drawing.Point(666, 69)
        Me.shiZei3.Name = "shiZei3"
        Me.shiZei3.ReadOnly = True
        Me.shiZei3.Size = New System.Drawing.Size(29, 19)
        Me.shiZei3.TabIndex = 182
        '
        'shiZei2
        '
        Me.shiZei2.Location = New System.Drawing.Point(666, 49)
        Me.shiZei2.Name = "shiZei2"
        Me.shiZei2.ReadOnly = True
        Me.shiZei2.Size = New System.Drawing.Size(29, 19)
        Me.shiZei2.TabIndex = 181
        '
        'shiKin10
        '
        Me.shiKin10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.shiKin10.Location = New System.Drawing.Point(599, 209)
        Me.shiKin10.Name = "shiKin10"
        Me.shiKin10.Size = New System.Drawing.Size(67, 19)
        Me.shiKin10.TabIndex = 63
        Me.shiKin10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiKin9
        '
        Me.shiKin9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.shiKin9.Location = New System.Drawing.Point(599, 189)
        Me.shiKin9.Name = "shiKin9"
        Me.shiKin9.Size = New System.Drawing.Size(67, 19)
        Me.shiKin9.TabIndex = 57
        Me.shiKin9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiKin8
        '
        Me.shiKin8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.shiKin8.Location = New System.Drawing.Point(599, 169)
        Me.shiKin8.Name = "shiKin8"
        Me.shiKin8.Size = New System.Drawing.Size(67, 19)
        Me.shiKin8.TabIndex = 51
        Me.shiKin8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiKin7
        '
        Me.shiKin7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.shiKin7.Location = New System.Drawing.Point(599, 149)
        Me.shiKin7.Name = "shiKin7"
        Me.shiKin7.Size = New System.Drawing.Size(67, 19)
        Me.shiKin7.TabIndex = 45
        Me.shiKin7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiKin6
        '
        Me.shiKin6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.shiKin6.Location = New System.Drawing.Point(599, 129)
        Me.shiKin6.Name = "shiKin6"
        Me.shiKin6.Size = New System.Drawing.Size(67, 19)
        Me.shiKin6.TabIndex = 39
        Me.shiKin6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiKin5
        '
        Me.shiKin5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.shiKin5.Location = New System.Drawing.Point(599, 109)
        Me.shiKin5.Name = "shiKin5"
        Me.shiKin5.Size = New System.Drawing.Size(67, 19)
        Me.shiKin5.TabIndex = 33
        Me.shiKin5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiKin4
        '
        Me.shiKin4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.shiKin4.Location = New System.Drawing.Point(599, 89)
        Me.shiKin4.Name = "shiKin4"
        Me.shiKin4.Size = New System.Drawing.Size(67, 19)
        Me.shiKin4.TabIndex = 27
        Me.shiKin4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiKin3
        '
        Me.shiKin3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.shiKin3.Location = New System.Drawing.Point(599, 69)
        Me.shiKin3.Name = "shiKin3"
        Me.shiKin3.Size = New System.Drawing.Size(67, 19)
        Me.shiKin3.TabIndex = 21
        Me.shiKin3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiKin2
        '
        Me.shiKin2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.shiKin2.Location = New System.Drawing.Point(599, 49)
        Me.shiKin2.Name = "shiKin2"
        Me.shiKin2.Size = New System.Drawing.Size(67, 19)
        Me.shiKin2.TabIndex = 15
        Me.shiKin2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiTanka10
        '
        Me.shiTanka10.Location = New System.Drawing.Point(537, 209)
        Me.shiTanka10.Name = "shiTanka10"
        Me.shiTanka10.Size = New System.Drawing.Size(62, 19)
        Me.shiTanka10.TabIndex = 62
        Me.shiTanka10.TabStop = False
        Me.shiTanka10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiTanka9
        '
        Me.shiTanka9.Location = New System.Drawing.Point(537, 189)
        Me.shiTanka9.Name = "shiTanka9"
        Me.shiTanka9.Size = New System.Drawing.Size(62, 19)
        Me.shiTanka9.TabIndex = 56
        Me.shiTanka9.TabStop = False
        Me.shiTanka9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiTanka8
        '
        Me.shiTanka8.Location = New System.Drawing.Point(537, 169)
        Me.shiTanka8.Name = "shiTanka8"
        Me.shiTanka8.Size = New System.Drawing.Size(62, 19)
        Me.shiTanka8.TabIndex = 50
        Me.shiTanka8.TabStop = False
        Me.shiTanka8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiTanka7
        '
        Me.shiTanka7.Location = New System.Drawing.Point(537, 149)
        Me.shiTanka7.Name = "shiTanka7"
        Me.shiTanka7.Size = New System.Drawing.Size(62, 19)
        Me.shiTanka7.TabIndex = 44
        Me.shiTanka7.TabStop = False
        Me.shiTanka7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiTanka6
        '
        Me.shiTanka6.Location = New System.Drawing.Point(537, 129)
        Me.shiTanka6.Name = "shiTanka6"
        Me.shiTanka6.Size = New System.Drawing.Size(62, 19)
        Me.shiTanka6.TabIndex = 38
        Me.shiTanka6.TabStop = False
        Me.shiTanka6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiTanka5
        '
        Me.shiTanka5.Location = New System.Drawing.Point(537, 109)
        Me.shiTanka5.Name = "shiTanka5"
        Me.shiTanka5.Size = New System.Drawing.Size(62, 19)
        Me.shiTanka5.TabIndex = 32
        Me.shiTanka5.TabStop = False
        Me.shiTanka5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiTanka4
        '
        Me.shiTanka4.Location = New System.Drawing.Point(537, 89)
        Me.shiTanka4.Name = "shiTanka4"
        Me.shiTanka4.Size = New System.Drawing.Size(62, 19)
        Me.shiTanka4.TabIndex = 26
        Me.shiTanka4.TabStop = False
        Me.shiTanka4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiTanka3
        '
        Me.shiTanka3.Location = New System.Drawing.Point(537, 69)
        Me.shiTanka3.Name = "shiTanka3"
        Me.shiTanka3.Size = New System.Drawing.Size(62, 19)
        Me.shiTanka3.TabIndex = 20
        Me.shiTanka3.TabStop = False
        Me.shiTanka3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiTanka2
        '
        Me.shiTanka2.Location = New System.Drawing.Point(537, 49)
        Me.shiTanka2.Name = "shiTanka2"
        Me.shiTanka2.Size = New System.Drawing.Size(62, 19)
        Me.shiTanka2.TabIndex = 14
        Me.shiTanka2.TabStop = False
        Me.shiTanka2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiTan10
        '
        Me.shiTan10.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiTan10.Location = New System.Drawing.Point(498, 209)
        Me.shiTan10.Name = "shiTan10"
        Me.shiTan10.Size = New System.Drawing.Size(39, 19)
        Me.shiTan10.TabIndex = 162
        Me.shiTan10.TabStop = False
        '
        'shiTan9
        '
        Me.shiTan9.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiTan9.Location = New System.Drawing.Point(498, 189)
        Me.shiTan9.Name = "shiTan9"
        Me.shiTan9.Size = New System.Drawing.Size(39, 19)
        Me.shiTan9.TabIndex = 161
        Me.shiTan9.TabStop = False
        '
        'shiTan8
        '
        Me.shiTan8.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiTan8.Location = New System.Drawing.Point(498, 169)
        Me.shiTan8.Name = "shiTan8"
        Me.shiTan8.Size = New System.Drawing.Size(39, 19)
        Me.shiTan8.TabIndex = 160
        Me.shiTan8.TabStop = False
        '
        'shiTan7
        '
        Me.shiTan7.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiTan7.Location = New System.Drawing.Point(498, 149)
        Me.shiTan7.Name = "shiTan7"
        Me.shiTan7.Size = New System.Drawing.Size(39, 19)
        Me.shiTan7.TabIndex = 159
        Me.shiTan7.TabStop = False
        '
        'shiTan6
        '
        Me.shiTan6.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiTan6.Location = New System.Drawing.Point(498, 129)
        Me.shiTan6.Name = "shiTan6"
        Me.shiTan6.Size = New System.Drawing.Size(39, 19)
        Me.shiTan6.TabIndex = 158
        Me.shiTan6.TabStop = False
        '
        'shiTan5
        '
        Me.shiTan5.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiTan5.Location = New System.Drawing.Point(498, 109)
        Me.shiTan5.Name = "shiTan5"
        Me.shiTan5.Size = New System.Drawing.Size(39, 19)
        Me.shiTan5.TabIndex = 157
        Me.shiTan5.TabStop = False
        '
        'shiTan4
        '
        Me.shiTan4.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiTan4.Location = New System.Drawing.Point(498, 89)
        Me.shiTan4.Name = "shiTan4"
        Me.shiTan4.Size = New System.Drawing.Size(39, 19)
        Me.shiTan4.TabIndex = 156
        Me.shiTan4.TabStop = False
        '
        'shiTan3
        '
        Me.shiTan3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiTan3.Location = New System.Drawing.Point(498, 69)
        Me.shiTan3.Name = "shiTan3"
        Me.shiTan3.Size = New System.Drawing.Size(39, 19)
        Me.shiTan3.TabIndex = 155
        Me.shiTan3.TabStop = False
        '
        'shiTan2
        '
        Me.shiTan2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiTan2.Location = New System.Drawing.Point(498, 49)
        Me.shiTan2.Name = "shiTan2"
        Me.shiTan2.Size = New System.Drawing.Size(39, 19)
        Me.shiTan2.TabIndex = 154
        Me.shiTan2.TabStop = False
        '
        'shiSu10
        '
        Me.shiSu10.Location = New System.Drawing.Point(452, 209)
        Me.shiSu10.Name = "shiSu10"
        Me.shiSu10.Size = New System.Drawing.Size(46, 19)
        Me.shiSu10.TabIndex = 61
        Me.shiSu10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiSu9
        '
        Me.shiSu9.Location = New System.Drawing.Point(452, 189)
        Me.shiSu9.Name = "shiSu9"
        Me.shiSu9.Size = New System.Drawing.Size(46, 19)
        Me.shiSu9.TabIndex = 55
        Me.shiSu9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiSu8
        '
        Me.shiSu8.Location = New System.Drawing.Point(452, 169)
        Me.shiSu8.Name = "shiSu8"
        Me.shiSu8.Size = New System.Drawing.Size(46, 19)
        Me.shiSu8.TabIndex = 49
        Me.shiSu8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiSu7
        '
        Me.shiSu7.Location = New System.Drawing.Point(452, 149)
        Me.shiSu7.Name = "shiSu7"
        Me.shiSu7.Size = New System.Drawing.Size(46, 19)
        Me.shiSu7.TabIndex = 43
        Me.shiSu7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiSu6
        '
        Me.shiSu6.Location = New System.Drawing.Point(452, 129)
        Me.shiSu6.Name = "shiSu6"
        Me.shiSu6.Size = New System.Drawing.Size(46, 19)
        Me.shiSu6.TabIndex = 37
        Me.shiSu6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiSu5
        '
        Me.shiSu5.Location = New System.Drawing.Point(452, 109)
        Me.shiSu5.Name = "shiSu5"
        Me.shiSu5.Size = New System.Drawing.Size(46, 19)
        Me.shiSu5.TabIndex = 31
        Me.shiSu5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiSu4
        '
        Me.shiSu4.Location = New System.Drawing.Point(452, 89)
        Me.shiSu4.Name = "shiSu4"
        Me.shiSu4.Size = New System.Drawing.Size(46, 19)
        Me.shiSu4.TabIndex = 25
        Me.shiSu4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiSu3
        '
        Me.shiSu3.Location = New System.Drawing.Point(452, 69)
        Me.shiSu3.Name = "shiSu3"
        Me.shiSu3.Size = New System.Drawing.Size(46, 19)
        Me.shiSu3.TabIndex = 19
        Me.shiSu3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiSu2
        '
        Me.shiSu2.Location = New System.Drawing.Point(452, 49)
        Me.shiSu2.Name = "shiSu2"
        Me.shiSu2.Size = New System.Drawing.Size(46, 19)
        Me.shiSu2.TabIndex = 13
        Me.shiSu2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiKikaku10
        '
        Me.shiKikaku10.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiKikaku10.Location = New System.Drawing.Point(339, 209)
        Me.shiKikaku10.Name = "shiKikaku10"
        Me.shiKikaku10.Size = New System.Drawing.Size(113, 19)
        Me.shiKikaku10.TabIndex = 60
        '
        'shiKikaku9
        '
        Me.shiKikaku9.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiKikaku9.Location = New System.Drawing.Point(339, 189)
        Me.shiKikaku9.Name = "shiKikaku9"
        Me.shiKikaku9.Size = New System.Drawing.Size(113, 19)
        Me.shiKikaku9.TabIndex = 54
        '
        'shiKikaku8
        '
        Me.shiKikaku8.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiKikaku8.Location = New System.Drawing.Point(339, 169)
        Me.shiKikaku8.Name = "shiKikaku8"
        Me.shiKikaku8.Size = New System.Drawing.Size(113, 19)
        Me.shiKikaku8.TabIndex = 48
        '
        'shiKikaku7
        '
        Me.shiKikaku7.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiKikaku7.Location = New System.Drawing.Point(339, 149)
        Me.shiKikaku7.Name = "shiKikaku7"
        Me.shiKikaku7.Size = New System.Drawing.Size(113, 19)
        Me.shiKikaku7.TabIndex = 42
        '
        'shiKikaku6
        '
        Me.shiKikaku6.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiKikaku6.Location = New System.Drawing.Point(339, 129)
        Me.shiKikaku6.Name = "shiKikaku6"
        Me.shiKikaku6.Size = New System.Drawing.Size(113, 19)
        Me.shiKikaku6.TabIndex = 36
        '
        'shiKikaku5
        '
        Me.shiKikaku5.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiKikaku5.Location = New System.Drawing.Point(339, 109)
        Me.shiKikaku5.Name = "shiKikaku5"
        Me.shiKikaku5.Size = New System.Drawing.Size(113, 19)
        Me.shiKikaku5.TabIndex = 30
        '
        'shiKikaku4
        '
        Me.shiKikaku4.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiKikaku4.Location = New System.Drawing.Point(339, 89)
        Me.shiKikaku4.Name = "shiKikaku4"
        Me.shiKikaku4.Size = New System.Drawing.Size(113, 19)
        Me.shiKikaku4.TabIndex = 24
        '
        'shiKikaku3
        '
        Me.shiKikaku3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiKikaku3.Location = New System.Drawing.Point(339, 69)
        Me.shiKikaku3.Name = "shiKikaku3"
        Me.shiKikaku3.Size = New System.Drawing.Size(113, 19)
        Me.shiKikaku3.TabIndex = 18
        '
        'shiKikaku2
        '
        Me.shiKikaku2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiKikaku2.Location = New System.Drawing.Point(339, 49)
        Me.shiKikaku2.Name = "shiKikaku2"
        Me.shiKikaku2.Size = New System.Drawing.Size(113, 19)
        Me.shiKikaku2.TabIndex = 12
        '
        'shiSyName10
        '
        Me.shiSyName10.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiSyName10.Location = New System.Drawing.Point(114, 209)
        Me.shiSyName10.Name = "shiSyName10"
        Me.shiSyName10.Size = New System.Drawing.Size(225, 19)
        Me.shiSyName10.TabIndex = 59
        '
        'shiSyName9
        '
        Me.shiSyName9.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiSyName9.Location = New System.Drawing.Point(114, 189)
        Me.shiSyName9.Name = "shiSyName9"
        Me.shiSyName9.Size = New System.Drawing.Size(225, 19)
        Me.shiSyName9.TabIndex = 53
        '
        'shiSyName8
        '
        Me.shiSyName8.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiSyName8.Location = New System.Drawing.Point(114, 169)
        Me.shiSyName8.Name = "shiSyName8"
        Me.shiSyName8.Size = New System.Drawing.Size(225, 19)
        Me.shiSyName8.TabIndex = 47
        '
        'shiSyName7
        '
        Me.shiSyName7.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiSyName7.Location = New System.Drawing.Point(114, 149)
        Me.shiSyName7.Name = "shiSyName7"
        Me.shiSyName7.Size = New System.Drawing.Size(225, 19)
        Me.shiSyName7.TabIndex = 41
        '
        'shiSyName6
        '
        Me.shiSyName6.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiSyName6.Location = New System.Drawing.Point(114, 129)
        Me.shiSyName6.Name = "shiSyName6"
        Me.shiSyName6.Size = New System.Drawing.Size(225, 19)
        Me.shiSyName6.TabIndex = 35
        '
        'shiSyName5
        '
        Me.shiSyName5.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiSyName5.Location = New System.Drawing.Point(114, 109)
        Me.shiSyName5.Name = "shiSyName5"
        Me.shiSyName5.Size = New System.Drawing.Size(225, 19)
        Me.shiSyName5.TabIndex = 29
        '
        'shiSyName4
        '
        Me.shiSyName4.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiSyName4.Location = New System.Drawing.Point(114, 89)
        Me.shiSyName4.Name = "shiSyName4"
        Me.shiSyName4.Size = New System.Drawing.Size(225, 19)
        Me.shiSyName4.TabIndex = 23
        '
        'shiSyName3
        '
        Me.shiSyName3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiSyName3.Location = New System.Drawing.Point(114, 69)
        Me.shiSyName3.Name = "shiSyName3"
        Me.shiSyName3.Size = New System.Drawing.Size(225, 19)
        Me.shiSyName3.TabIndex = 17
        '
        'shiSyName2
        '
        Me.shiSyName2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiSyName2.Location = New System.Drawing.Point(114, 49)
        Me.shiSyName2.Name = "shiSyName2"
        Me.shiSyName2.Size = New System.Drawing.Size(225, 19)
        Me.shiSyName2.TabIndex = 11
        '
        'shiSyCode10
        '
        Me.shiSyCode10.Location = New System.Drawing.Point(25, 209)
        Me.shiSyCode10.Name = "shiSyCode10"
        Me.shiSyCode10.Size = New System.Drawing.Size(89, 19)
        Me.shiSyCode10.TabIndex = 58
        Me.shiSyCode10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiSyCode9
        '
        Me.shiSyCode9.Location = New System.Drawing.Point(25, 189)
        Me.shiSyCode9.Name = "shiSyCode9"
        Me.shiSyCode9.Size = New System.Drawing.Size(89, 19)
        Me.shiSyCode9.TabIndex = 52
        Me.shiSyCode9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiSyCode8
        '
        Me.shiSyCode8.Location = New System.Drawing.Point(25, 169)
        Me.shiSyCode8.Name = "shiSyCode8"
        Me.shiSyCode8.Size = New System.Drawing.Size(89, 19)
        Me.shiSyCode8.TabIndex = 46
        Me.shiSyCode8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiSyCode7
        '
        Me.shiSyCode7.Location = New System.Drawing.Point(25, 149)
        Me.shiSyCode7.Name = "shiSyCode7"
        Me.shiSyCode7.Size = New System.Drawing.Size(89, 19)
        Me.shiSyCode7.TabIndex = 40
        Me.shiSyCode7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiSyCode6
        '
        Me.shiSyCode6.Location = New System.Drawing.Point(25, 129)
        Me.shiSyCode6.Name = "shiSyCode6"
        Me.shiSyCode6.Size = New System.Drawing.Size(89, 19)
        Me.shiSyCode6.TabIndex = 34
        Me.shiSyCode6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiSyCode5
        '
        Me.shiSyCode5.Location = New System.Drawing.Point(25, 109)
        Me.shiSyCode5.Name = "shiSyCode5"
        Me.shiSyCode5.Size = New System.Drawing.Size(89, 19)
        Me.shiSyCode5.TabIndex = 28
        Me.shiSyCode5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiSyCode4
        '
        Me.shiSyCode4.Location = New System.Drawing.Point(25, 89)
        Me.shiSyCode4.Name = "shiSyCode4"
        Me.shiSyCode4.Size = New System.Drawing.Size(89, 19)
        Me.shiSyCode4.TabIndex = 22
        Me.shiSyCode4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiSyCode3
        '
        Me.shiSyCode3.Location = New System.Drawing.Point(25, 69)
        Me.shiSyCode3.Name = "shiSyCode3"
        Me.shiSyCode3.Size = New System.Drawing.Size(89, 19)
        Me.shiSyCode3.TabIndex = 16
        Me.shiSyCode3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiSyCode2
        '
        Me.shiSyCode2.Location = New System.Drawing.Point(25, 49)
        Me.shiSyCode2.Name = "shiSyCode2"
        Me.shiSyCode2.Size = New System.Drawing.Size(89, 19)
        Me.shiSyCode2.TabIndex = 10
        Me.shiSyCode2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiZei1
        '
        Me.shiZei1.Location = New System.Drawing.Point(666, 30)
        Me.shiZei1.Name = "shiZei1"
        Me.shiZei1.ReadOnly = True
        Me.shiZei1.Size = New System.Drawing.Size(29, 19)
        Me.shiZei1.TabIndex = 117
        '
        'shiKin1
        '
        Me.shiKin1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.shiKin1.Location = New System.Drawing.Point(599, 30)
        Me.shiKin1.Name = "shiKin1"
        Me.shiKin1.Size = New System.Drawing.Size(67, 19)
        Me.shiKin1.TabIndex = 9
        Me.shiKin1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiTanka1
        '
        Me.shiTanka1.Location = New System.Drawing.Point(537, 30)
        Me.shiTanka1.Name = "shiTanka1"
        Me.shiTanka1.Size = New System.Drawing.Size(62, 19)
        Me.shiTanka1.TabIndex = 8
        Me.shiTanka1.TabStop = False
        Me.shiTanka1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiTan1
        '
        Me.shiTan1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiTan1.Location = New System.Drawing.Point(498, 30)
        Me.shiTan1.Name = "shiTan1"
        Me.shiTan1.Size = New System.Drawing.Size(39, 19)
        Me.shiTan1.TabIndex = 114
        Me.shiTan1.TabStop = False
        '
        'shiSu1
        '
        Me.shiSu1.Location = New System.Drawing.Point(452, 30)
        Me.shiSu1.Name = "shiSu1"
        Me.shiSu1.Size = New System.Drawing.Size(46, 19)
        Me.shiSu1.TabIndex = 7
        Me.shiSu1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'shiKikaku1
        '
        Me.shiKikaku1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiKikaku1.Location = New System.Drawing.Point(339, 30)
        Me.shiKikaku1.Name = "shiKikaku1"
        Me.shiKikaku1.Size = New System.Drawing.Size(113, 19)
        Me.shiKikaku1.TabIndex = 6
        '
        'shiSyName1
        '
        Me.shiSyName1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.shiSyName1.Location = New System.Drawing.Point(114, 30)
        Me.shiSyName1.Name = "shiSyName1"
        Me.shiSyName1.Size = New System.Drawing.Size(225, 19)
        Me.shiSyName1.TabIndex = 5
        '
        'shiSyCode1
        '
        Me.shiSyCode1.Location = New System.Drawing.Point(25, 30)
        Me.shiSyCode1.Name = "shiSyCode1"
        Me.shiSyCode1.Size = New System.Drawing.Size(89, 19)
        Me.shiSyCode1.TabIndex = 4
        Me.shiSyCode1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lbShiGyo10
        '
        Me.lbShiGyo10.AutoSize = True
        Me.lbShiGyo10.Location = New System.Drawing.Point(6, 216)
        Me.lbShiGyo10.Name = "lbShiGyo10"
        Me.lbShiGyo10.Size = New System.Drawing.Size(17, 12)
        Me.lbShiGyo10.TabIndex = 109
        Me.lbShiGyo10.Text = "10"
        '
        'lbShiGyo9
        '
        Me.lbShiGyo9.AutoSize = True
        Me.lbShiGyo9.Location = New System.Drawing.Point(6, 196)
        Me.lbShiGyo9.Name = "lbShiGyo9"
        Me.lbShiGyo9.Size = New System.Drawing.Size(15, 12)
        Me.lbShiGyo9.TabIndex = 108
        Me.lbShiGyo9.Text = " 9"
        '
        'lbShiGyo8
        '
        Me.lbShiGyo8.AutoSize = True
        Me.lbShiGyo8.Location = New System.Drawing.Point(6, 176)
        Me.lbShiGyo8.Name = "lbShiGyo8"
        Me.lbShiGyo8.Size = New System.Drawing.Size(15, 12)
        Me.lbShiGyo8.TabIndex = 107
        Me.lbShiGyo8.Text = " 8"
        '
        'lbShiGyo7
        '
        Me.lbShiGyo7.AutoSize = True
        Me.lbShiGyo7.Location = New System.Drawing.Point(6, 156)
        Me.lbShiGyo7.Name = "lbShiGyo7"
    End Sub

End Class
