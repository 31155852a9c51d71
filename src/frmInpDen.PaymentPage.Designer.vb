Partial Class frmInpDen
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Me.lbShiGyo7.Size = New System.Drawing.Size(15, 12)
        Me.lbShiGyo7.TabIndex = 106
        Me.lbShiGyo7.Text = " 7"
        '
        'lbShiGyo6
        '
        Me.lbShiGyo6.AutoSize = True
        Me.lbShiGyo6.Location = New System.Drawing.Point(6, 136)
        Me.lbShiGyo6.Name = "lbShiGyo6"
        Me.lbShiGyo6.Size = New System.Drawing.Size(15, 12)
        Me.lbShiGyo6.TabIndex = 105
        Me.lbShiGyo6.Text = " 6"
        '
        'lbShiGyo5
        '
        Me.lbShiGyo5.AutoSize = True
        Me.lbShiGyo5.Location = New System.Drawing.Point(6, 116)
        Me.lbShiGyo5.Name = "lbShiGyo5"
        Me.lbShiGyo5.Size = New System.Drawing.Size(15, 12)
        Me.lbShiGyo5.TabIndex = 104
        Me.lbShiGyo5.Text = " 5"
        '
        'lbShiGyo4
        '
        Me.lbShiGyo4.AutoSize = True
        Me.lbShiGyo4.Location = New System.Drawing.Point(6, 96)
        Me.lbShiGyo4.Name = "lbShiGyo4"
        Me.lbShiGyo4.Size = New System.Drawing.Size(15, 12)
        Me.lbShiGyo4.TabIndex = 103
        Me.lbShiGyo4.Text = " 4"
        '
        'lbShiGyo3
        '
        Me.lbShiGyo3.AutoSize = True
        Me.lbShiGyo3.Location = New System.Drawing.Point(6, 76)
        Me.lbShiGyo3.Name = "lbShiGyo3"
        Me.lbShiGyo3.Size = New System.Drawing.Size(15, 12)
        Me.lbShiGyo3.TabIndex = 102
        Me.lbShiGyo3.Text = " 3"
        '
        'lbShiGyo2
        '
        Me.lbShiGyo2.AutoSize = True
        Me.lbShiGyo2.Location = New System.Drawing.Point(6, 57)
        Me.lbShiGyo2.Name = "lbShiGyo2"
        Me.lbShiGyo2.Size = New System.Drawing.Size(15, 12)
        Me.lbShiGyo2.TabIndex = 101
        Me.lbShiGyo2.Text = " 2"
        '
        'lbShiGyo1
        '
        Me.lbShiGyo1.AutoSize = True
        Me.lbShiGyo1.Location = New System.Drawing.Point(6, 37)
        Me.lbShiGyo1.Name = "lbShiGyo1"
        Me.lbShiGyo1.Size = New System.Drawing.Size(15, 12)
        Me.lbShiGyo1.TabIndex = 100
        Me.lbShiGyo1.Text = " 1"
        '
        'Label81
        '
        Me.Label81.AutoSize = True
        Me.Label81.Location = New System.Drawing.Point(667, 15)
        Me.Label81.Name = "Label81"
        Me.Label81.Size = New System.Drawing.Size(17, 12)
        Me.Label81.TabIndex = 99
        Me.Label81.Text = "税"
        Me.Label81.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label80
        '
        Me.Label80.AutoSize = True
        Me.Label80.Location = New System.Drawing.Point(634, 15)
        Me.Label80.Name = "Label80"
        Me.Label80.Size = New System.Drawing.Size(29, 12)
        Me.Label80.TabIndex = 78
        Me.Label80.Text = "金額"
        Me.Label80.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label79
        '
        Me.Label79.AutoSize = True
        Me.Label79.Location = New System.Drawing.Point(570, 15)
        Me.Label79.Name = "Label79"
        Me.Label79.Size = New System.Drawing.Size(29, 12)
        Me.Label79.TabIndex = 77
        Me.Label79.Text = "単価"
        Me.Label79.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label78
        '
        Me.Label78.AutoSize = True
        Me.Label78.Location = New System.Drawing.Point(504, 15)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(29, 12)
        Me.Label78.TabIndex = 66
        Me.Label78.Text = "単位"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label77
        '
        Me.Label77.AutoSize = True
        Me.Label77.Location = New System.Drawing.Point(469, 15)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(29, 12)
        Me.Label77.TabIndex = 55
        Me.Label77.Text = "数量"
        '
        'Label76
        '
        Me.Label76.AutoSize = True
        Me.Label76.Location = New System.Drawing.Point(345, 15)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(29, 12)
        Me.Label76.TabIndex = 47
        Me.Label76.Text = "規格"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(120, 15)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(41, 12)
        Me.Label75.TabIndex = 46
        Me.Label75.Text = "商品名"
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(58, 15)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(56, 12)
        Me.Label74.TabIndex = 45
        Me.Label74.Text = "商品コード"
        '
        'Label73
        '
        Me.Label73.AutoSize = True
        Me.Label73.Location = New System.Drawing.Point(6, 15)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(17, 12)
        Me.Label73.TabIndex = 44
        Me.Label73.Text = "行"
        '
        'harPage
        '
        Me.harPage.BackColor = System.Drawing.SystemColors.Control
        Me.harPage.Controls.Add(Me.harGp)
        Me.harPage.Controls.Add(Me.harKin8)
        Me.harPage.Controls.Add(Me.harKin7)
        Me.harPage.Controls.Add(Me.harKin6)
        Me.harPage.Controls.Add(Me.harKin5)
        Me.harPage.Controls.Add(Me.harKin4)
        Me.harPage.Controls.Add(Me.harKin3)
        Me.harPage.Controls.Add(Me.harKin2)
        Me.harPage.Controls.Add(Me.harBikoh8)
        Me.harPage.Controls.Add(Me.harBikoh7)
        Me.harPage.Controls.Add(Me.harBikoh6)
        Me.harPage.Controls.Add(Me.harBikoh5)
        Me.harPage.Controls.Add(Me.harBikoh4)
        Me.harPage.Controls.Add(Me.harBikoh3)
        Me.harPage.Controls.Add(Me.harBikoh2)
        Me.harPage.Controls.Add(Me.harKin1)
        Me.harPage.Controls.Add(Me.harBikoh1)
        Me.harPage.Controls.Add(Me.TextBox182)
        Me.harPage.Controls.Add(Me.TextBox181)
        Me.harPage.Controls.Add(Me.TextBox180)
        Me.harPage.Controls.Add(Me.TextBox179)
        Me.harPage.Controls.Add(Me.TextBox178)
        Me.harPage.Controls.Add(Me.TextBox177)
        Me.harPage.Controls.Add(Me.TextBox176)
        Me.harPage.Controls.Add(Me.TextBox175)
        Me.harPage.Controls.Add(Me.lbHarGyo8)
        Me.harPage.Controls.Add(Me.lbHarGyo7)
        Me.harPage.Controls.Add(Me.lbHarGyo6)
        Me.harPage.Controls.Add(Me.lbHarGyo5)
        Me.harPage.Controls.Add(Me.lbHarGyo4)
        Me.harPage.Controls.Add(Me.lbHarGyo3)
        Me.harPage.Controls.Add(Me.lbHarGyo2)
        Me.harPage.Controls.Add(Me.lbHarGyo1)
        Me.harPage.Controls.Add(Me.Label99)
        Me.harPage.Controls.Add(Me.Label98)
        Me.harPage.Controls.Add(Me.Label97)
        Me.harPage.Controls.Add(Me.Label96)
        Me.harPage.Location = New System.Drawing.Point(4, 22)
        Me.harPage.Name = "harPage"
        Me.harPage.Padding = New System.Windows.Forms.Padding(3)
        Me.harPage.Size = New System.Drawing.Size(818, 292)
        Me.harPage.TabIndex = 3
        Me.harPage.Text = "支払"
        '
        'harGp
        '
        Me.harGp.Controls.Add(Me.harTgBkName)
        Me.harGp.Controls.Add(Me.Label108)
        Me.harGp.Controls.Add(Me.harTgNo)
        Me.harGp.Controls.Add(Me.Label109)
        Me.harGp.Controls.Add(Me.Label110)
        Me.harGp.Controls.Add(Me.harTgDate)
        Me.harGp.ForeColor = System.Drawing.Color.Navy
        Me.harGp.Location = New System.Drawing.Point(14, 194)
        Me.harGp.Name = "harGp"
        Me.harGp.Size = New System.Drawing.Size(388, 76)
        Me.harGp.TabIndex = 132
        Me.harGp.TabStop = False
        Me.harGp.Text = "手形情報"
        '
        'harTgBkName
        '
        Me.harTgBkName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.harTgBkName.Location = New System.Drawing.Point(63, 46)
        Me.harTgBkName.MaxLength = 20
        Me.harTgBkName.Name = "harTgBkName"
        Me.harTgBkName.Size = New System.Drawing.Size(189, 19)
        Me.harTgBkName.TabIndex = 22
        '
        'Label108
        '
        Me.Label108.AutoSize = True
        Me.Label108.ForeColor = System.Drawing.Color.Black
        Me.Label108.Location = New System.Drawing.Point(4, 49)
        Me.Label108.Name = "Label108"
        Me.Label108.Size = New System.Drawing.Size(41, 12)
        Me.Label108.TabIndex = 104
        Me.Label108.Text = "銀行名"
        '
        'harTgNo
        '
        Me.harTgNo.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.harTgNo.Location = New System.Drawing.Point(252, 18)
        Me.harTgNo.MaxLength = 20
        Me.harTgNo.Name = "harTgNo"
        Me.harTgNo.Size = New System.Drawing.Size(101, 19)
        Me.harTgNo.TabIndex = 21
        '
        'Label109
        '
        Me.Label109.AutoSize = True
        Me.Label109.ForeColor = System.Drawing.Color.Black
        Me.Label109.Location = New System.Drawing.Point(183, 21)
        Me.Label109.Name = "Label109"
        Me.Label109.Size = New System.Drawing.Size(43, 12)
        Me.Label109.TabIndex = 102
        Me.Label109.Text = "手形No"
        '
        'Label110
        '
        Me.Label110.AutoSize = True
        Me.Label110.ForeColor = System.Drawing.Color.Black
        Me.Label110.Location = New System.Drawing.Point(4, 21)
        Me.Label110.Name = "Label110"
        Me.Label110.Size = New System.Drawing.Size(53, 12)
        Me.Label110.TabIndex = 101
        Me.Label110.Text = "手形期日"
        '
        'harTgDate
        '
        Me.harTgDate.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.harTgDate.Location = New System.Drawing.Point(63, 18)
        Me.harTgDate.MaxLength = 10
        Me.harTgDate.Name = "harTgDate"
        Me.harTgDate.Size = New System.Drawing.Size(101, 19)
        Me.harTgDate.TabIndex = 20
        '
        'harKin8
        '
        Me.harKin8.Location = New System.Drawing.Point(271, 169)
        Me.harKin8.Name = "harKin8"
        Me.harKin8.Size = New System.Drawing.Size(89, 19)
        Me.harKin8.TabIndex = 19
        Me.harKin8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'harKin7
        '
        Me.harKin7.Location = New System.Drawing.Point(271, 149)
        Me.harKin7.Name = "harKin7"
        Me.harKin7.Size = New System.Drawing.Size(89, 19)
        Me.harKin7.TabIndex = 17
        Me.harKin7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'harKin6
        '
        Me.harKin6.Location = New System.Drawing.Point(271, 129)
        Me.harKin6.Name = "harKin6"
        Me.harKin6.Size = New System.Drawing.Size(89, 19)
        Me.harKin6.TabIndex = 15
        Me.harKin6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'harKin5
        '
        Me.harKin5.Location = New System.Drawing.Point(271, 109)
        Me.harKin5.Name = "harKin5"
        Me.harKin5.Size = New System.Drawing.Size(89, 19)
        Me.harKin5.TabIndex = 13
        Me.harKin5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'harKin4
        '
        Me.harKin4.Location = New System.Drawing.Point(271, 89)
        Me.harKin4.Name = "harKin4"
        Me.harKin4.Size = New System.Drawing.Size(89, 19)
        Me.harKin4.TabIndex = 11
        Me.harKin4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'harKin3
        '
        Me.harKin3.Location = New System.Drawing.Point(271, 69)
        Me.harKin3.Name = "harKin3"
        Me.harKin3.Size = New System.Drawing.Size(89, 19)
        Me.harKin3.TabIndex = 9
        Me.harKin3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'harKin2
        '
        Me.harKin2.Location = New System.Drawing.Point(271, 49)
        Me.harKin2.Name = "harKin2"
        Me.harKin2.Size = New System.Drawing.Size(89, 19)
        Me.harKin2.TabIndex = 7
        Me.harKin2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'harBikoh8
        '
        Me.harBikoh8.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.harBikoh8.Location = New System.Drawing.Point(114, 169)
        Me.harBikoh8.Name = "harBikoh8"
        Me.harBikoh8.Size = New System.Drawing.Size(157, 19)
        Me.harBikoh8.TabIndex = 18
        '
        'harBikoh7
        '
        Me.harBikoh7.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.harBikoh7.Location = New System.Drawing.Point(114, 149)
        Me.harBikoh7.Name = "harBikoh7"
        Me.harBikoh7.Size = New System.Drawing.Size(157, 19)
        Me.harBikoh7.TabIndex = 16
        '
        'harBikoh6
        '
        Me.harBikoh6.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.harBikoh6.Location = New System.Drawing.Point(114, 129)
        Me.harBikoh6.Name = "harBikoh6"
        Me.harBikoh6.Size = New System.Drawing.Size(157, 19)
        Me.harBikoh6.TabIndex = 14
        '
        'harBikoh5
        '
        Me.harBikoh5.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.harBikoh5.Location = New System.Drawing.Point(114, 109)
        Me.harBikoh5.Name = "harBikoh5"
        Me.harBikoh5.Size = New System.Drawing.Size(157, 19)
        Me.harBikoh5.TabIndex = 12
        '
        'harBikoh4
        '
        Me.harBikoh4.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.harBikoh4.Location = New System.Drawing.Point(114, 89)
        Me.harBikoh4.Name = "harBikoh4"
        Me.harBikoh4.Size = New System.Drawing.Size(157, 19)
        Me.harBikoh4.TabIndex = 10
        '
        'harBikoh3
        '
        Me.harBikoh3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.harBikoh3.Location = New System.Drawing.Point(114, 69)
        Me.harBikoh3.Name = "harBikoh3"
        Me.harBikoh3.Size = New System.Drawing.Size(157, 19)
        Me.harBikoh3.TabIndex = 8
        '
        'harBikoh2
        '
        Me.harBikoh2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.harBikoh2.Location = New System.Drawing.Point(114, 49)
        Me.harBikoh2.Name = "harBikoh2"
        Me.harBikoh2.Size = New System.Drawing.Size(157, 19)
        Me.harBikoh2.TabIndex = 6
        '
        'harKin1
        '
        Me.harKin1.Location = New System.Drawing.Point(271, 30)
        Me.harKin1.Name = "harKin1"
        Me.harKin1.Size = New System.Drawing.Size(89, 19)
        Me.harKin1.TabIndex = 5
        Me.harKin1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'harBikoh1
        '
        Me.harBikoh1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.harBikoh1.Location = New System.Drawing.Point(114, 30)
        Me.harBikoh1.Name = "harBikoh1"
        Me.harBikoh1.Size = New System.Drawing.Size(157, 19)
        Me.harBikoh1.TabIndex = 4
        '
        'TextBox182
        '
        Me.TextBox182.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox182.Location = New System.Drawing.Point(25, 169)
        Me.TextBox182.Name = "TextBox182"
        Me.TextBox182.Size = New System.Drawing.Size(89, 19)
        Me.TextBox182.TabIndex = 115
        Me.TextBox182.TabStop = False
        Me.TextBox182.Text = "調整"
        Me.TextBox182.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox181
        '
        Me.TextBox181.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox181.Location = New System.Drawing.Point(25, 149)
        Me.TextBox181.Name = "TextBox181"
        Me.TextBox181.Size = New System.Drawing.Size(89, 19)
        Me.TextBox181.TabIndex = 114
        Me.TextBox181.TabStop = False
        Me.TextBox181.Text = "値引"
        Me.TextBox181.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox180
        '
        Me.TextBox180.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox180.Location = New System.Drawing.Point(25, 129)
        Me.TextBox180.Name = "TextBox180"
        Me.TextBox180.Size = New System.Drawing.Size(89, 19)
        Me.TextBox180.TabIndex = 113
        Me.TextBox180.TabStop = False
        Me.TextBox180.Text = "相殺"
        Me.TextBox180.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox179
        '
        Me.TextBox179.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox179.Location = New System.Drawing.Point(25, 109)
        Me.TextBox179.Name = "TextBox179"
        Me.TextBox179.Size = New System.Drawing.Size(89, 19)
        Me.TextBox179.TabIndex = 112
        Me.TextBox179.TabStop = False
        Me.TextBox179.Text = "手形"
        Me.TextBox179.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox178
        '
        Me.TextBox178.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox178.Location = New System.Drawing.Point(25, 89)
        Me.TextBox178.Name = "TextBox178"
        Me.TextBox178.Size = New System.Drawing.Size(89, 19)
        Me.TextBox178.TabIndex = 111
        Me.TextBox178.TabStop = False
        Me.TextBox178.Text = "手数料"
        Me.TextBox178.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox177
        '
        Me.TextBox177.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox177.Location = New System.Drawing.Point(25, 69)
        Me.TextBox177.Name = "TextBox177"
        Me.TextBox177.Size = New System.Drawing.Size(89, 19)
        Me.TextBox177.TabIndex = 110
        Me.TextBox177.TabStop = False
        Me.TextBox177.Text = "振込"
        Me.TextBox177.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox176
        '
        Me.TextBox176.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox176.Location = New System.Drawing.Point(25, 49)
        Me.TextBox176.Name = "TextBox176"
        Me.TextBox176.Size = New System.Drawing.Size(89, 19)
        Me.TextBox176.TabIndex = 109
        Me.TextBox176.TabStop = False
        Me.TextBox176.Text = "小切手"
        Me.TextBox176.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'TextBox175
        '
        Me.TextBox175.BackColor = System.Drawing.SystemColors.Control
        Me.TextBox175.Location = New System.Drawing.Point(25, 30)
        Me.TextBox175.Name = "TextBox175"
        Me.TextBox175.Size = New System.Drawing.Size(89, 19)
        Me.TextBox175.TabIndex = 108
        Me.TextBox175.TabStop = False
        Me.TextBox175.Text = "現金"
        Me.TextBox175.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbHarGyo8
        '
        Me.lbHarGyo8.AutoSize = True
        Me.lbHarGyo8.Location = New System.Drawing.Point(6, 176)
        Me.lbHarGyo8.Name = "lbHarGyo8"
        Me.lbHarGyo8.Size = New System.Drawing.Size(15, 12)
        Me.lbHarGyo8.TabIndex = 107
        Me.lbHarGyo8.Text = " 8"
        '
        'lbHarGyo7
        '
        Me.lbHarGyo7.AutoSize = True
        Me.lbHarGyo7.Location = New System.Drawing.Point(6, 156)
        Me.lbHarGyo7.Name = "lbHarGyo7"
        Me.lbHarGyo7.Size = New System.Drawing.Size(15, 12)
        Me.lbHarGyo7.TabIndex = 106
        Me.lbHarGyo7.Text = " 7"
        '
        'lbHarGyo6
        '
        Me.lbHarGyo6.AutoSize = True
        Me.lbHarGyo6.Location = New System.Drawing.Point(6, 136)
        Me.lbHarGyo6.Name = "lbHarGyo6"
        Me.lbHarGyo6.Size = New System.Drawing.Size(15, 12)
        Me.lbHarGyo6.TabIndex = 105
        Me.lbHarGyo6.Text = " 6"
        '
        'lbHarGyo5
        '
        Me.lbHarGyo5.AutoSize = True
        Me.lbHarGyo5.Location = New System.Drawing.Point(6, 116)
        Me.lbHarGyo5.Name = "lbHarGyo5"
        Me.lbHarGyo5.Size = New System.Drawing.Size(15, 12)
        Me.lbHarGyo5.TabIndex = 104
        Me.lbHarGyo5.Text = " 5"
        '
        'lbHarGyo4
        '
        Me.lbHarGyo4.AutoSize = True
        Me.lbHarGyo4.Location = New System.Drawing.Point(6, 96)
        Me.lbHarGyo4.Name = "lbHarGyo4"
        Me.lbHarGyo4.Size = New System.Drawing.Size(15, 12)
        Me.lbHarGyo4.TabIndex = 103
        Me.lbHarGyo4.Text = " 4"
        '
        'lbHarGyo3
        '
        Me.lbHarGyo3.AutoSize = True
        Me.lbHarGyo3.Location = New System.Drawing.Point(6, 76)
        Me.lbHarGyo3.Name = "lbHarGyo3"
        Me.lbHarGyo3.Size = New System.Drawing.Size(15, 12)
        Me.lbHarGyo3.TabIndex = 102
        Me.lbHarGyo3.Text = " 3"
        '
        'lbHarGyo2
        '
        Me.lbHarGyo2.AutoSize = True
        Me.lbHarGyo2.Location = New System.Drawing.Point(6, 56)
        Me.lbHarGyo2.Name = "lbHarGyo2"
        Me.lbHarGyo2.Size = New System.Drawing.Size(15, 12)
        Me.lbHarGyo2.TabIndex = 101
        Me.lbHarGyo2.Text = " 2"
        '
        'lbHarGyo1
        '
        Me.lbHarGyo1.AutoSize = True
        Me.lbHarGyo1.Location = New System.Drawing.Point(6, 37)
        Me.lbHarGyo1.Name = "lbHarGyo1"
        Me.lbHarGyo1.Size = New System.Drawing.Size(15, 12)
        Me.lbHarGyo1.TabIndex = 100
        Me.lbHarGyo1.Text = " 1"
        '
        'Label99
        '
        Me.Label99.AutoSize = True
        Me.Label99.Location = New System.Drawing.Point(331, 15)
        Me.Label99.Name = "Label99"
        Me.Label99.Size = New System.Drawing.Size(29, 12)
        Me.Label99.TabIndex = 99
        Me.Label99.Text = "金額"
        '
        'Label98
        '
        Me.Label98.AutoSize = True
        Me.Label98.Location = New System.Drawing.Point(120, 15)
        Me.Label98.Name = "Label98"
        Me.Label98.Size = New System.Drawing.Size(29, 12)
        Me.Label98.TabIndex = 77
        Me.Label98.Text = "備考"
        '
        'Label97
        '
        Me.Label97.AutoSize = True
        Me.Label97.Location = New System.Drawing.Point(55, 15)
        Me.Label97.Name = "Label97"
        Me.Label97.Size = New System.Drawing.Size(29, 12)
        Me.Label97.TabIndex = 76
        Me.Label97.Text = "種別"
        '
        'Label96
        '
        Me.Label96.AutoSize = True
        Me.Label96.Location = New System.Drawing.Point(6, 15)
        Me.Label96.Name = "Label96"
        Me.Label96.Size = New System.Drawing.Size(17, 12)
        Me.Label96.TabIndex = 45
        Me.Label96.Text = "行"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(653, 15)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(29, 12)
        Me.Label20.TabIndex = 77
        Me.Label20.Text = "金額"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(585, 15)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(29, 12)
        Me.Label21.TabIndex = 77
        Me.Label21.Text = "単価"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox71
        '
        Me.TextBox71.Location = New System.Drawing.Point(614, 209)
        Me.TextBox71.Name = "TextBox71"
        Me.TextBox71.Size = New System.Drawing.Size(68, 19)
        Me.TextBox71.TabIndex = 96
        Me.TextBox71.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox72
        '
        Me.TextBox72.Location = New System.Drawing.Point(614, 189)
        Me.TextBox72.Name = "TextBox72"
        Me.TextBox72.Size = New System.Drawing.Size(68, 19)
        Me.TextBox72.TabIndex = 95
        Me.TextBox72.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox73
        '
        Me.TextBox73.Location = New System.Drawing.Point(614, 169)
        Me.TextBox73.Name = "TextBox73"
        Me.TextBox73.Size = New System.Drawing.Size(68, 19)
        Me.TextBox73.TabIndex = 94
        Me.TextBox73.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox74
        '
        Me.TextBox74.Location = New System.Drawing.Point(614, 149)
        Me.TextBox74.Name = "TextBox74"
        Me.TextBox74.Size = New System.Drawing.Size(68, 19)
        Me.TextBox74.TabIndex = 93
        Me.TextBox74.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox75
        '
        Me.TextBox75.Location = New System.Drawing.Point(614, 129)
        Me.TextBox75.Name = "TextBox75"
        Me.TextBox75.Size = New System.Drawing.Size(68, 19)
        Me.TextBox75.TabIndex = 92
        Me.TextBox75.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox76
        '
        Me.TextBox76.Location = New System.Drawing.Point(614, 109)
        Me.TextBox76.Name = "TextBox76"
        Me.TextBox76.Size = New System.Drawing.Size(68, 19)
        Me.TextBox76.TabIndex = 91
        Me.TextBox76.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox77
        '
        Me.TextBox77.Location = New System.Drawing.Point(614, 89)
        Me.TextBox77.Name = "TextBox77"
        Me.TextBox77.Size = New System.Drawing.Size(68, 19)
        Me.TextBox77.TabIndex = 90
        Me.TextBox77.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox78
        '
        Me.TextBox78.Location = New System.Drawing.Point(614, 69)
        Me.TextBox78.Name = "TextBox78"
        Me.TextBox78.Size = New System.Drawing.Size(68, 19)
        Me.TextBox78.TabIndex = 89
        Me.TextBox78.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox79
        '
        Me.TextBox79.Location = New System.Drawing.Point(614, 49)
        Me.TextBox79.Name = "TextBox79"
        Me.TextBox79.Size = New System.Drawing.Size(68, 19)
        Me.TextBox79.TabIndex = 88
        Me.TextBox79.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox80
        '
        Me.TextBox80.Location = New System.Drawing.Point(614, 30)
        Me.TextBox80.Name = "TextBox80"
        Me.TextBox80.Size = New System.Drawing.Size(68, 19)
        Me.TextBox80.TabIndex = 87
        Me.TextBox80.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox81
        '
        Me.TextBox81.Location = New System.Drawing.Point(546, 209)
        Me.TextBox81.Name = "TextBox81"
        Me.TextBox81.Size = New System.Drawing.Size(68, 19)
        Me.TextBox81.TabIndex = 86
        Me.TextBox81.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox82
        '
        Me.TextBox82.Location = New System.Drawing.Point(546, 189)
        Me.TextBox82.Name = "TextBox82"
        Me.TextBox82.Size = New System.Drawing.Size(68, 19)
        Me.TextBox82.TabIndex = 85
        Me.TextBox82.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox83
        '
        Me.TextBox83.Location = New System.Drawing.Point(546, 169)
        Me.TextBox83.Name = "TextBox83"
        Me.TextBox83.Size = New System.Drawing.Size(68, 19)
        Me.TextBox83.TabIndex = 84
        Me.TextBox83.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox84
        '
        Me.TextBox84.Location = New System.Drawing.Point(546, 149)
        Me.TextBox84.Name = "TextBox84"
        Me.TextBox84.Size = New System.Drawing.Size(68, 19)
        Me.TextBox84.TabIndex = 83
        Me.TextBox84.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox85
        '
        Me.TextBox85.Location = New System.Drawing.Point(546, 129)
        Me.TextBox85.Name = "TextBox85"
        Me.TextBox85.Size = New System.Drawing.Size(68, 19)
        Me.TextBox85.TabIndex = 82
        Me.TextBox85.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox86
        '
        Me.TextBox86.Location = New System.Drawing.Point(546, 109)
        Me.TextBox86.Name = "TextBox86"
        Me.TextBox86.Size = New System.Drawing.Size(68, 19)
        Me.TextBox86.TabIndex = 81
        Me.TextBox86.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox87
        '
        Me.TextBox87.Location = New System.Drawing.Point(546, 89)
        Me.TextBox87.Name = "TextBox87"
        Me.TextBox87.Size = New System.Drawing.Size(68, 19)
        Me.TextBox87.TabIndex = 80
        Me.TextBox87.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox88
        '
        Me.TextBox88.Location = New System.Drawing.Point(546, 69)
        Me.TextBox88.Name = "TextBox88"
        Me.TextBox88.Size = New System.Drawing.Size(68, 19)
        Me.TextBox88.TabIndex = 79
        Me.TextBox88.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox89
        '
        Me.TextBox89.Location = New System.Drawing.Point(546, 49)
        Me.TextBox89.Name = "TextBox89"
        Me.TextBox89.Size = New System.Drawing.Size(68, 19)
        Me.TextBox89.TabIndex = 78
        Me.TextBox89.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox90
        '
        Me.TextBox90.Location = New System.Drawing.Point(546, 30)
        Me.TextBox90.Name = "TextBox90"
        Me.TextBox90.Size = New System.Drawing.Size(68, 19)
        Me.TextBox90.TabIndex = 77
        Me.TextBox90.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(518, 15)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(29, 12)
        Me.Label22.TabIndex = 76
        Me.Label22.Text = "棚番"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox91
        '
        Me.TextBox91.Location = New System.Drawing.Point(508, 209)
        Me.TextBox91.Name = "TextBox91"
        Me.TextBox91.Size = New System.Drawing.Size(39, 19)
        Me.TextBox91.TabIndex = 75
        '
        'TextBox92
        '
        Me.TextBox92.Location = New System.Drawing.Point(508, 189)
        Me.TextBox92.Name = "TextBox92"
        Me.TextBox92.Size = New System.Drawing.Size(39, 19)
        Me.TextBox92.TabIndex = 74
        '
        'TextBox93
        '
        Me.TextBox93.Location = New System.Drawing.Point(508, 169)
        Me.TextBox93.Name = "TextBox93"
        Me.TextBox93.Size = New System.Drawing.Size(39, 19)
        Me.TextBox93.TabIndex = 73
        '
        'TextBox94
        '
        Me.TextBox94.Location = New System.Drawing.Point(508, 149)
        Me.TextBox94.Name = "TextBox94"
        Me.TextBox94.Size = New System.Drawing.Size(39, 19)
        Me.TextBox94.TabIndex = 72
        '
        'TextBox95
        '
        Me.TextBox95.Location = New System.Drawing.Point(508, 129)
        Me.TextBox95.Name = "TextBox95"
        Me.TextBox95.Size = New System.Drawing.Size(39, 19)
        Me.TextBox95.TabIndex = 71
        '
        'TextBox96
        '
        Me.TextBox96.Location = New System.Drawing.Point(508, 109)
        Me.TextBox96.Name = "TextBox96"
        Me.TextBox96.Size = New System.Drawing.Size(39, 19)
        Me.TextBox96.TabIndex = 70
        '
        'TextBox97
        '
        Me.TextBox97.Location = New System.Drawing.Point(508, 89)
        Me.TextBox97.Name = "TextBox97"
        Me.TextBox97.Size = New System.Drawing.Size(39, 19)
        Me.TextBox97.TabIndex = 69
        '
        'TextBox98
        '
        Me.TextBox98.Location = New System.Drawing.Point(508, 69)
        Me.TextBox98.Name = "TextBox98"
        Me.TextBox98.Size = New System.Drawing.Size(39, 19)
        Me.TextBox98.TabIndex = 68
        '
        'TextBox99
        '
        Me.TextBox99.Location = New System.Drawing.Point(508, 49)
        Me.TextBox99.Name = "TextBox99"
        Me.TextBox99.Size = New System.Drawing.Size(39, 19)
        Me.TextBox99.TabIndex = 67
        '
        'TextBox100
        '
        Me.TextBox100.Location = New System.Drawing.Point(508, 30)
        Me.TextBox100.Name = "TextBox100"
        Me.TextBox100.Size = New System.Drawing.Size(39, 19)
        Me.TextBox100.TabIndex = 66
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(478, 15)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(29, 12)
        Me.Label23.TabIndex = 65
        Me.Label23.Text = "単位"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox101
        '
        Me.TextBox101.Location = New System.Drawing.Point(470, 209)
        Me.TextBox101.Name = "TextBox101"
        Me.TextBox101.Size = New System.Drawing.Size(39, 19)
        Me.TextBox101.TabIndex = 64
        '
        'TextBox102
        '
        Me.TextBox102.Location = New System.Drawing.Point(470, 189)
        Me.TextBox102.Name = "TextBox102"
        Me.TextBox102.Size = New System.Drawing.Size(39, 19)
        Me.TextBox102.TabIndex = 63
        '
        'TextBox103
        '
        Me.TextBox103.Location = New System.Drawing.Point(470, 169)
        Me.TextBox103.Name = "TextBox103"
        Me.TextBox103.Size = New System.Drawing.Size(39, 19)
        Me.TextBox103.TabIndex = 62
        '
        'TextBox104
        '
        Me.TextBox104.Location = New System.Drawing.Point(470, 149)
        Me.TextBox104.Name = "TextBox104"
        Me.TextBox104.Size = New System.Drawing.Size(39, 19)
        Me.TextBox104.TabIndex = 61
        '
        'TextBox105
        '
        Me.TextBox105.Location = New System.Drawing.Point(470, 129)
        Me.TextBox105.Name = "TextBox105"
        Me.TextBox105.Size = New System.Drawing.Size(39, 19)
        Me.TextBox105.TabIndex = 60
        '
        'TextBox106
        '
        Me.TextBox106.Location = New System.Drawing.Point(470, 109)
        Me.TextBox106.Name = "TextBox106"
        Me.TextBox106.Size = New System.Drawing.Size(39, 19)
        Me.TextBox106.TabIndex = 59
        '
        'TextBox107
        '
        Me.TextBox107.Location = New System.Drawing.Point(470, 89)
        Me.TextBox107.Name = "TextBox107"
        Me.TextBox107.Size = New System.Drawing.Size(39, 19)
        Me.TextBox107.TabIndex = 58
        '
        'TextBox108
        '
        Me.TextBox108.Location = New System.Drawing.Point(470, 69)
        Me.TextBox108.Name = "TextBox108"
        Me.TextBox108.Size = New System.Drawing.Size(39, 19)
        Me.TextBox108.TabIndex = 57
        '
        'TextBox109
        '
        Me.TextBox109.Location = New System.Drawing.Point(470, 49)
        Me.TextBox109.Name = "TextBox109"
        Me.TextBox109.Size = New System.Drawing.Size(39, 19)
        Me.TextBox109.TabIndex = 56
        '
        'TextBox110
        '
        Me.TextBox110.Location = New System.Drawing.Point(470, 30)
        Me.TextBox110.Name = "TextBox110"
        Me.TextBox110.Size = New System.Drawing.Size(39, 19)
        Me.TextBox110.TabIndex = 55
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(443, 15)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(29, 12)
        Me.Label24.TabIndex = 54
        Me.Label24.Text = "数量"
        '
        'TextBox111
        '
        Me.TextBox111.Location = New System.Drawing.Point(436, 209)
        Me.TextBox111.Name = "TextBox111"
        Me.TextBox111.Size = New System.Drawing.Size(36, 19)
        Me.TextBox111.TabIndex = 53
        Me.TextBox111.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox112
        '
        Me.TextBox112.Location = New System.Drawing.Point(436, 189)
        Me.TextBox112.Name = "TextBox112"
        Me.TextBox112.Size = New System.Drawing.Size(36, 19)
        Me.TextBox112.TabIndex = 52
        Me.TextBox112.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox113
        '
        Me.TextBox113.Location = New System.Drawing.Point(436, 169)
        Me.TextBox113.Name = "TextBox113"
        Me.TextBox113.Size = New System.Drawing.Size(36, 19)
        Me.TextBox113.TabIndex = 51
        Me.TextBox113.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox114
        '
        Me.TextBox114.Location = New System.Drawing.Point(436, 149)
        Me.TextBox114.Name = "TextBox114"
        Me.TextBox114.Size = New System.Drawing.Size(36, 19)
        Me.TextBox114.TabIndex = 50
        Me.TextBox114.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox115
        '
        Me.TextBox115.Location = New System.Drawing.Point(436, 129)
        Me.TextBox115.Name = "TextBox115"
        Me.TextBox115.Size = New System.Drawing.Size(36, 19)
        Me.TextBox115.TabIndex = 49
        Me.TextBox115.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox116
        '
        Me.TextBox116.Location = New System.Drawing.Point(436, 109)
        Me.TextBox116.Name = "TextBox116"
        Me.TextBox116.Size = New System.Drawing.Size(36, 19)
        Me.TextBox116.TabIndex = 48
        Me.TextBox116.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox117
        '
        Me.TextBox117.Location = New System.Drawing.Point(436, 89)
        Me.TextBox117.Name = "TextBox117"
        Me.TextBox117.Size = New System.Drawing.Size(36, 19)
        Me.TextBox117.TabIndex = 47
        Me.TextBox117.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox118
        '
        Me.TextBox118.Location = New System.Drawing.Point(436, 69)
        Me.TextBox118.Name = "TextBox118"
        Me.TextBox118.Size = New System.Drawing.Size(36, 19)
        Me.TextBox118.TabIndex = 46
        Me.TextBox118.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox119
        '
        Me.TextBox119.Location = New System.Drawing.Point(436, 49)
        Me.TextBox119.Name = "TextBox119"
        Me.TextBox119.Size = New System.Drawing.Size(36, 19)
        Me.TextBox119.TabIndex = 45
        Me.TextBox119.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox120
        '
        Me.TextBox120.Location = New System.Drawing.Point(436, 30)
        Me.TextBox120.Name = "TextBox120"
        Me.TextBox120.Size = New System.Drawing.Size(36, 19)
        Me.TextBox120.TabIndex = 44
        Me.TextBox120.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(6, 15)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(17, 12)
        Me.Label25.TabIndex = 43
        Me.Label25.Text = "行"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(329, 15)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(29, 12)
        Me.Label26.TabIndex = 42
        Me.Label26.Text = "規格"
        '
        'TextBox121
        '
        Me.TextBox121.Location = New System.Drawing.Point(323, 209)
        Me.TextBox121.Name = "TextBox121"
        Me.TextBox121.Size = New System.Drawing.Size(113, 19)
        Me.TextBox121.TabIndex = 41
        '
        'TextBox122
        '
        Me.TextBox122.Location = New System.Drawing.Point(323, 189)
        Me.TextBox122.Name = "TextBox122"
        Me.TextBox122.Size = New System.Drawing.Size(113, 19)
        Me.TextBox122.TabIndex = 40
        '
        'TextBox123
        '
        Me.TextBox123.Location = New System.Drawing.Point(323, 169)
        Me.TextBox123.Name = "TextBox123"
        Me.TextBox123.Size = New System.Drawing.Size(113, 19)
        Me.TextBox123.TabIndex = 39
        '
        'TextBox124
        '
        Me.TextBox124.Location = New System.Drawing.Point(323, 149)
        Me.TextBox124.Name = "TextBox124"
        Me.TextBox124.Size = New System.Drawing.Size(113, 19)
        Me.TextBox124.TabIndex = 38
        '
        'TextBox125
        '
        Me.TextBox125.Location = New System.Drawing.Point(323, 129)
        Me.TextBox125.Name = "TextBox125"
        Me.TextBox125.Size = New System.Drawing.Size(113, 19)
        Me.TextBox125.TabIndex = 37
        '
        'TextBox126
        '
        Me.TextBox126.Location = New System.Drawing.Point(323, 109)
        Me.TextBox126.Name = "TextBox126"
        Me.TextBox126.Size = New System.Drawing.Size(113, 19)
        Me.TextBox126.TabIndex = 36
        '
        'TextBox127
        '
        Me.TextBox127.Location = New System.Drawing.Point(323, 89)
        Me.TextBox127.Name = "TextBox127"
        Me.TextBox127.Size = New System.Drawing.Size(113, 19)
        Me.TextBox127.TabIndex = 35
        '
        'TextBox128
        '
        Me.TextBox128.Location = New System.Drawing.Point(323, 69)
        Me.TextBox128.Name = "TextBox128"
        Me.TextBox128.Size = New System.Drawing.Size(113, 19)
        Me.TextBox128.TabIndex = 34
        '
        'TextBox129
        '
        Me.TextBox129.Location = New System.Drawing.Point(323, 49)
        Me.TextBox129.Name = "TextBox129"
        Me.TextBox129.Size = New System.Drawing.Size(113, 19)
        Me.TextBox129.TabIndex = 33
        '
        'TextBox130
        '
        Me.TextBox130.Location = New System.Drawing.Point(323, 30)
        Me.TextBox130.Name = "TextBox130"
        Me.TextBox130.Size = New System.Drawing.Size(113, 19)
        Me.TextBox130.TabIndex = 32
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(120, 15)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(41, 12)
        Me.Label27.TabIndex = 31
        Me.Label27.Text = "商品名"
        '
        'TextBox131
        '
        Me.TextBox131.Location = New System.Drawing.Point(114, 209)
        Me.TextBox131.Name = "TextBox131"
        Me.TextBox131.Size = New System.Drawing.Size(209, 19)
        Me.TextBox131.TabIndex = 30
        '
        'TextBox132
        '
        Me.TextBox132.Location = New System.Drawing.Point(114, 189)
        Me.TextBox132.Name = "TextBox132"
        Me.TextBox132.Size = New System.Drawing.Size(209, 19)
        Me.TextBox132.TabIndex = 29
        '
        'TextBox133
        '
        Me.TextBox133.Location = New System.Drawing.Point(114, 169)
        Me.TextBox133.Name = "TextBox133"
        Me.TextBox133.Size = New System.Drawing.Size(209, 19)
        Me.TextBox133.TabIndex = 28
        '
        'TextBox134
        '
        Me.TextBox134.Location = New System.Drawing.Point(114, 149)
        Me.TextBox134.Name = "TextBox134"
        Me.TextBox134.Size = New System.Drawing.Size(209, 19)
        Me.TextBox134.TabIndex = 27
        '
        'TextBox135
        '
        Me.TextBox135.Location = New System.Drawing.Point(114, 129)
        Me.TextBox135.Name = "TextBox135"
        Me.TextBox135.Size = New System.Drawing.Size(209, 19)
        Me.TextBox135.TabIndex = 26
        '
        'TextBox136
        '
        Me.TextBox136.Location = New System.Drawing.Point(114, 109)
        Me.TextBox136.Name = "TextBox136"
        Me.TextBox136.Size = New System.Drawing.Size(209, 19)
        Me.TextBox136.TabIndex = 25
        '
        'TextBox137
        '
        Me.TextBox137.Location = New System.Drawing.Point(114, 89)
        Me.TextBox137.Name = "TextBox137"
        Me.TextBox137.Size = New System.Drawing.Size(209, 19)
        Me.TextBox137.TabIndex = 24
        '
        'TextBox138
        '
        Me.TextBox138.Location = New System.Drawing.Point(114, 69)
        Me.TextBox138.Name = "TextBox138"
        Me.TextBox138.Size = New System.Drawing.Size(209, 19)
        Me.TextBox138.TabIndex = 23
        '
        'TextBox139
        '
        Me.TextBox139.Location = New System.Drawing.Point(114, 49)
        Me.TextBox139.Name = "TextBox139"
        Me.TextBox139.Size = New System.Drawing.Size(209, 19)
        Me.TextBox139.TabIndex = 22
        '
        'TextBox140
        '
        Me.TextBox140.Location = New System.Drawing.Point(114, 30)
        Me.TextBox140.Name = "TextBox140"
        Me.TextBox140.Size = New System.Drawing.Size(209, 19)
        Me.TextBox140.TabIndex = 21
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(6, 212)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(17, 12)
        Me.Label28.TabIndex = 20
        Me.Label28.Text = "10"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(6, 192)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(15, 12)
        Me.Label29.TabIndex = 19
        Me.Label29.Text = " 9"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(6, 172)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(15, 12)
        Me.Label30.TabIndex = 18
        Me.Label30.Text = " 8"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(6, 156)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(15, 12)
        Me.Label31.TabIndex = 17
        Me.Label31.Text = " 7"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(6, 136)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(15, 12)
        Me.Label32.TabIndex = 16
        Me.Label32.Text = " 6"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(6, 116)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(15, 12)
        Me.Label33.TabIndex = 15
        Me.Label33.Text = " 5"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(6, 96)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(15, 12)
        Me.Label34.TabIndex = 14
        Me.Label34.Text = " 4"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(6, 76)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(15, 12)
        Me.Label35.TabIndex = 13
        Me.Label35.Text = " 3"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(6, 56)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(15, 12)
        Me.Label36.TabIndex = 12
        Me.Label36.Text = " 2"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(6, 37)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(15, 12)
        Me.Label37.TabIndex = 11
        Me.Label37.Text = " 1"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(58, 15)
        Me.Label38.Name = "Label38"
    End Sub
End Class
