Partial Class frmInpDen
    Inherits System.Windows.Forms.Form


    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()

        '
        'uriZei3
        '
        Me.uriZei3.BackColor = System.Drawing.SystemColors.Control
        Me.uriZei3.Location = New System.Drawing.Point(728, 69)
        Me.uriZei3.Name = "uriZei3"
        Me.uriZei3.ReadOnly = True
        Me.uriZei3.Size = New System.Drawing.Size(29, 19)
        Me.uriZei3.TabIndex = 90
        Me.uriZei3.TabStop = False
        '
        'uriZei2
        '
        Me.uriZei2.BackColor = System.Drawing.SystemColors.Control
        Me.uriZei2.Location = New System.Drawing.Point(728, 49)
        Me.uriZei2.Name = "uriZei2"
        Me.uriZei2.ReadOnly = True
        Me.uriZei2.Size = New System.Drawing.Size(29, 19)
        Me.uriZei2.TabIndex = 89
        Me.uriZei2.TabStop = False
        '
        'uriZei1
        '
        Me.uriZei1.BackColor = System.Drawing.SystemColors.Control
        Me.uriZei1.Location = New System.Drawing.Point(728, 30)
        Me.uriZei1.Name = "uriZei1"
        Me.uriZei1.ReadOnly = True
        Me.uriZei1.Size = New System.Drawing.Size(29, 19)
        Me.uriZei1.TabIndex = 88
        Me.uriZei1.TabStop = False
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(630, 15)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(29, 12)
        Me.Label19.TabIndex = 87
        Me.Label19.Text = "原価"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'uriGenka10
        '
        Me.uriGenka10.BackColor = System.Drawing.SystemColors.Control
        Me.uriGenka10.Location = New System.Drawing.Point(599, 209)
        Me.uriGenka10.Name = "uriGenka10"
        Me.uriGenka10.Size = New System.Drawing.Size(62, 19)
        Me.uriGenka10.TabIndex = 86
        Me.uriGenka10.TabStop = False
        Me.uriGenka10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriGenka8
        '
        Me.uriGenka8.BackColor = System.Drawing.SystemColors.Control
        Me.uriGenka8.Location = New System.Drawing.Point(599, 169)
        Me.uriGenka8.Name = "uriGenka8"
        Me.uriGenka8.Size = New System.Drawing.Size(62, 19)
        Me.uriGenka8.TabIndex = 84
        Me.uriGenka8.TabStop = False
        Me.uriGenka8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriGenka7
        '
        Me.uriGenka7.BackColor = System.Drawing.SystemColors.Control
        Me.uriGenka7.Location = New System.Drawing.Point(599, 149)
        Me.uriGenka7.Name = "uriGenka7"
        Me.uriGenka7.Size = New System.Drawing.Size(62, 19)
        Me.uriGenka7.TabIndex = 83
        Me.uriGenka7.TabStop = False
        Me.uriGenka7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriGenka6
        '
        Me.uriGenka6.BackColor = System.Drawing.SystemColors.Control
        Me.uriGenka6.Location = New System.Drawing.Point(599, 129)
        Me.uriGenka6.Name = "uriGenka6"
        Me.uriGenka6.Size = New System.Drawing.Size(62, 19)
        Me.uriGenka6.TabIndex = 82
        Me.uriGenka6.TabStop = False
        Me.uriGenka6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriGenka5
        '
        Me.uriGenka5.BackColor = System.Drawing.SystemColors.Control
        Me.uriGenka5.Location = New System.Drawing.Point(599, 109)
        Me.uriGenka5.Name = "uriGenka5"
        Me.uriGenka5.Size = New System.Drawing.Size(62, 19)
        Me.uriGenka5.TabIndex = 81
        Me.uriGenka5.TabStop = False
        Me.uriGenka5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriGenka4
        '
        Me.uriGenka4.BackColor = System.Drawing.SystemColors.Control
        Me.uriGenka4.Location = New System.Drawing.Point(599, 89)
        Me.uriGenka4.Name = "uriGenka4"
        Me.uriGenka4.Size = New System.Drawing.Size(62, 19)
        Me.uriGenka4.TabIndex = 80
        Me.uriGenka4.TabStop = False
        Me.uriGenka4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriGenka3
        '
        Me.uriGenka3.BackColor = System.Drawing.SystemColors.Control
        Me.uriGenka3.Location = New System.Drawing.Point(599, 69)
        Me.uriGenka3.Name = "uriGenka3"
        Me.uriGenka3.Size = New System.Drawing.Size(62, 19)
        Me.uriGenka3.TabIndex = 79
        Me.uriGenka3.TabStop = False
        Me.uriGenka3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriGenka2
        '
        Me.uriGenka2.BackColor = System.Drawing.SystemColors.Control
        Me.uriGenka2.Location = New System.Drawing.Point(599, 49)
        Me.uriGenka2.Name = "uriGenka2"
        Me.uriGenka2.Size = New System.Drawing.Size(62, 19)
        Me.uriGenka2.TabIndex = 78
        Me.uriGenka2.TabStop = False
        Me.uriGenka2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriGenka1
        '
        Me.uriGenka1.BackColor = System.Drawing.SystemColors.Control
        Me.uriGenka1.Location = New System.Drawing.Point(599, 30)
        Me.uriGenka1.Name = "uriGenka1"
        Me.uriGenka1.Size = New System.Drawing.Size(62, 19)
        Me.uriGenka1.TabIndex = 67
        Me.uriGenka1.TabStop = False
        Me.uriGenka1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriKin10
        '
        Me.uriKin10.BackColor = System.Drawing.SystemColors.Control
        Me.uriKin10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.uriKin10.Location = New System.Drawing.Point(661, 209)
        Me.uriKin10.Name = "uriKin10"
        Me.uriKin10.Size = New System.Drawing.Size(67, 19)
        Me.uriKin10.TabIndex = 64
        Me.uriKin10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriKin9
        '
        Me.uriKin9.BackColor = System.Drawing.SystemColors.Control
        Me.uriKin9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.uriKin9.Location = New System.Drawing.Point(661, 189)
        Me.uriKin9.Name = "uriKin9"
        Me.uriKin9.Size = New System.Drawing.Size(67, 19)
        Me.uriKin9.TabIndex = 58
        Me.uriKin9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriKin8
        '
        Me.uriKin8.BackColor = System.Drawing.SystemColors.Control
        Me.uriKin8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.uriKin8.Location = New System.Drawing.Point(661, 169)
        Me.uriKin8.Name = "uriKin8"
        Me.uriKin8.Size = New System.Drawing.Size(67, 19)
        Me.uriKin8.TabIndex = 52
        Me.uriKin8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriKin7
        '
        Me.uriKin7.BackColor = System.Drawing.SystemColors.Control
        Me.uriKin7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.uriKin7.Location = New System.Drawing.Point(661, 149)
        Me.uriKin7.Name = "uriKin7"
        Me.uriKin7.Size = New System.Drawing.Size(67, 19)
        Me.uriKin7.TabIndex = 46
        Me.uriKin7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriKin6
        '
        Me.uriKin6.BackColor = System.Drawing.SystemColors.Control
        Me.uriKin6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.uriKin6.Location = New System.Drawing.Point(661, 129)
        Me.uriKin6.Name = "uriKin6"
        Me.uriKin6.Size = New System.Drawing.Size(67, 19)
        Me.uriKin6.TabIndex = 40
        Me.uriKin6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriKin5
        '
        Me.uriKin5.BackColor = System.Drawing.SystemColors.Control
        Me.uriKin5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.uriKin5.Location = New System.Drawing.Point(661, 109)
        Me.uriKin5.Name = "uriKin5"
        Me.uriKin5.Size = New System.Drawing.Size(67, 19)
        Me.uriKin5.TabIndex = 34
        Me.uriKin5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriKin4
        '
        Me.uriKin4.BackColor = System.Drawing.SystemColors.Control
        Me.uriKin4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.uriKin4.Location = New System.Drawing.Point(661, 89)
        Me.uriKin4.Name = "uriKin4"
        Me.uriKin4.Size = New System.Drawing.Size(67, 19)
        Me.uriKin4.TabIndex = 28
        Me.uriKin4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriKin3
        '
        Me.uriKin3.BackColor = System.Drawing.SystemColors.Control
        Me.uriKin3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.uriKin3.Location = New System.Drawing.Point(661, 69)
        Me.uriKin3.Name = "uriKin3"
        Me.uriKin3.Size = New System.Drawing.Size(67, 19)
        Me.uriKin3.TabIndex = 22
        Me.uriKin3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriKin2
        '
        Me.uriKin2.BackColor = System.Drawing.SystemColors.Control
        Me.uriKin2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.uriKin2.Location = New System.Drawing.Point(661, 49)
        Me.uriKin2.Name = "uriKin2"
        Me.uriKin2.Size = New System.Drawing.Size(67, 19)
        Me.uriKin2.TabIndex = 16
        Me.uriKin2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(696, 15)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(29, 12)
        Me.Label18.TabIndex = 77
        Me.Label18.Text = "金額"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'uriKin1
        '
        Me.uriKin1.BackColor = System.Drawing.SystemColors.Control
        Me.uriKin1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.uriKin1.Location = New System.Drawing.Point(661, 30)
        Me.uriKin1.Name = "uriKin1"
        Me.uriKin1.Size = New System.Drawing.Size(67, 19)
        Me.uriKin1.TabIndex = 10
        Me.uriKin1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(570, 15)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(29, 12)
        Me.Label17.TabIndex = 76
        Me.Label17.Text = "単価"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'uriTanka10
        '
        Me.uriTanka10.BackColor = System.Drawing.SystemColors.Control
        Me.uriTanka10.Location = New System.Drawing.Point(537, 209)
        Me.uriTanka10.Name = "uriTanka10"
        Me.uriTanka10.Size = New System.Drawing.Size(62, 19)
        Me.uriTanka10.TabIndex = 63
        Me.uriTanka10.TabStop = False
        Me.uriTanka10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriTanka9
        '
        Me.uriTanka9.BackColor = System.Drawing.SystemColors.Control
        Me.uriTanka9.Location = New System.Drawing.Point(537, 189)
        Me.uriTanka9.Name = "uriTanka9"
        Me.uriTanka9.Size = New System.Drawing.Size(62, 19)
        Me.uriTanka9.TabIndex = 57
        Me.uriTanka9.TabStop = False
        Me.uriTanka9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriTanka8
        '
        Me.uriTanka8.BackColor = System.Drawing.SystemColors.Control
        Me.uriTanka8.Location = New System.Drawing.Point(537, 169)
        Me.uriTanka8.Name = "uriTanka8"
        Me.uriTanka8.Size = New System.Drawing.Size(62, 19)
        Me.uriTanka8.TabIndex = 51
        Me.uriTanka8.TabStop = False
        Me.uriTanka8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriTanka7
        '
        Me.uriTanka7.BackColor = System.Drawing.SystemColors.Control
        Me.uriTanka7.Location = New System.Drawing.Point(537, 149)
        Me.uriTanka7.Name = "uriTanka7"
        Me.uriTanka7.Size = New System.Drawing.Size(62, 19)
        Me.uriTanka7.TabIndex = 45
        Me.uriTanka7.TabStop = False
        Me.uriTanka7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriTanka6
        '
        Me.uriTanka6.BackColor = System.Drawing.SystemColors.Control
        Me.uriTanka6.Location = New System.Drawing.Point(537, 129)
        Me.uriTanka6.Name = "uriTanka6"
        Me.uriTanka6.Size = New System.Drawing.Size(62, 19)
        Me.uriTanka6.TabIndex = 39
        Me.uriTanka6.TabStop = False
        Me.uriTanka6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriTanka5
        '
        Me.uriTanka5.BackColor = System.Drawing.SystemColors.Control
        Me.uriTanka5.Location = New System.Drawing.Point(537, 109)
        Me.uriTanka5.Name = "uriTanka5"
        Me.uriTanka5.Size = New System.Drawing.Size(62, 19)
        Me.uriTanka5.TabIndex = 33
        Me.uriTanka5.TabStop = False
        Me.uriTanka5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriTanka4
        '
        Me.uriTanka4.BackColor = System.Drawing.SystemColors.Control
        Me.uriTanka4.Location = New System.Drawing.Point(537, 89)
        Me.uriTanka4.Name = "uriTanka4"
        Me.uriTanka4.Size = New System.Drawing.Size(62, 19)
        Me.uriTanka4.TabIndex = 27
        Me.uriTanka4.TabStop = False
        Me.uriTanka4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriTanka3
        '
        Me.uriTanka3.BackColor = System.Drawing.SystemColors.Control
        Me.uriTanka3.Location = New System.Drawing.Point(537, 69)
        Me.uriTanka3.Name = "uriTanka3"
        Me.uriTanka3.Size = New System.Drawing.Size(62, 19)
        Me.uriTanka3.TabIndex = 21
        Me.uriTanka3.TabStop = False
        Me.uriTanka3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriTanka2
        '
        Me.uriTanka2.BackColor = System.Drawing.SystemColors.Control
        Me.uriTanka2.Location = New System.Drawing.Point(537, 49)
        Me.uriTanka2.Name = "uriTanka2"
        Me.uriTanka2.Size = New System.Drawing.Size(62, 19)
        Me.uriTanka2.TabIndex = 15
        Me.uriTanka2.TabStop = False
        Me.uriTanka2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriTanka1
        '
        Me.uriTanka1.BackColor = System.Drawing.SystemColors.Control
        Me.uriTanka1.Location = New System.Drawing.Point(537, 30)
        Me.uriTanka1.Name = "uriTanka1"
        Me.uriTanka1.Size = New System.Drawing.Size(62, 19)
        Me.uriTanka1.TabIndex = 9
        Me.uriTanka1.TabStop = False
        Me.uriTanka1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(496, 15)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(29, 12)
        Me.Label16.TabIndex = 65
        Me.Label16.Text = "単位"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'uriTan10
        '
        Me.uriTan10.BackColor = System.Drawing.SystemColors.Control
        Me.uriTan10.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriTan10.Location = New System.Drawing.Point(498, 209)
        Me.uriTan10.Name = "uriTan10"
        Me.uriTan10.Size = New System.Drawing.Size(39, 19)
        Me.uriTan10.TabIndex = 64
        Me.uriTan10.TabStop = False
        '
        'uriTan9
        '
        Me.uriTan9.BackColor = System.Drawing.SystemColors.Control
        Me.uriTan9.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriTan9.Location = New System.Drawing.Point(498, 189)
        Me.uriTan9.Name = "uriTan9"
        Me.uriTan9.Size = New System.Drawing.Size(39, 19)
        Me.uriTan9.TabIndex = 63
        Me.uriTan9.TabStop = False
        '
        'uriTan8
        '
        Me.uriTan8.BackColor = System.Drawing.SystemColors.Control
        Me.uriTan8.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriTan8.Location = New System.Drawing.Point(498, 169)
        Me.uriTan8.Name = "uriTan8"
        Me.uriTan8.Size = New System.Drawing.Size(39, 19)
        Me.uriTan8.TabIndex = 62
        Me.uriTan8.TabStop = False
        '
        'uriTan7
        '
        Me.uriTan7.BackColor = System.Drawing.SystemColors.Control
        Me.uriTan7.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriTan7.Location = New System.Drawing.Point(498, 149)
        Me.uriTan7.Name = "uriTan7"
        Me.uriTan7.Size = New System.Drawing.Size(39, 19)
        Me.uriTan7.TabIndex = 61
        Me.uriTan7.TabStop = False
        '
        'uriTan6
        '
        Me.uriTan6.BackColor = System.Drawing.SystemColors.Control
        Me.uriTan6.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriTan6.Location = New System.Drawing.Point(498, 129)
        Me.uriTan6.Name = "uriTan6"
        Me.uriTan6.Size = New System.Drawing.Size(39, 19)
        Me.uriTan6.TabIndex = 60
        Me.uriTan6.TabStop = False
        '
        'uriTan5
        '
        Me.uriTan5.BackColor = System.Drawing.SystemColors.Control
        Me.uriTan5.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriTan5.Location = New System.Drawing.Point(498, 109)
        Me.uriTan5.Name = "uriTan5"
        Me.uriTan5.Size = New System.Drawing.Size(39, 19)
        Me.uriTan5.TabIndex = 59
        Me.uriTan5.TabStop = False
        '
        'uriTan4
        '
        Me.uriTan4.BackColor = System.Drawing.SystemColors.Control
        Me.uriTan4.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriTan4.Location = New System.Drawing.Point(498, 89)
        Me.uriTan4.Name = "uriTan4"
        Me.uriTan4.Size = New System.Drawing.Size(39, 19)
        Me.uriTan4.TabIndex = 58
        Me.uriTan4.TabStop = False
        '
        'uriTan3
        '
        Me.uriTan3.BackColor = System.Drawing.SystemColors.Control
        Me.uriTan3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriTan3.Location = New System.Drawing.Point(498, 69)
        Me.uriTan3.Name = "uriTan3"
        Me.uriTan3.Size = New System.Drawing.Size(39, 19)
        Me.uriTan3.TabIndex = 57
        Me.uriTan3.TabStop = False
        '
        'uriTan2
        '
        Me.uriTan2.BackColor = System.Drawing.SystemColors.Control
        Me.uriTan2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriTan2.Location = New System.Drawing.Point(498, 49)
        Me.uriTan2.Name = "uriTan2"
        Me.uriTan2.Size = New System.Drawing.Size(39, 19)
        Me.uriTan2.TabIndex = 56
        Me.uriTan2.TabStop = False
        '
        'uriTan1
        '
        Me.uriTan1.BackColor = System.Drawing.SystemColors.Control
        Me.uriTan1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriTan1.Location = New System.Drawing.Point(498, 30)
        Me.uriTan1.Name = "uriTan1"
        Me.uriTan1.Size = New System.Drawing.Size(39, 19)
        Me.uriTan1.TabIndex = 55
        Me.uriTan1.TabStop = False
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(469, 15)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(29, 12)
        Me.Label15.TabIndex = 54
        Me.Label15.Text = "数量"
        '
        'uriSu10
        '
        Me.uriSu10.BackColor = System.Drawing.SystemColors.Control
        Me.uriSu10.Location = New System.Drawing.Point(452, 209)
        Me.uriSu10.Name = "uriSu10"
        Me.uriSu10.Size = New System.Drawing.Size(46, 19)
        Me.uriSu10.TabIndex = 62
        Me.uriSu10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriSu9
        '
        Me.uriSu9.BackColor = System.Drawing.SystemColors.Control
        Me.uriSu9.Location = New System.Drawing.Point(452, 189)
        Me.uriSu9.Name = "uriSu9"
        Me.uriSu9.Size = New System.Drawing.Size(46, 19)
        Me.uriSu9.TabIndex = 56
        Me.uriSu9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriSu8
        '
        Me.uriSu8.BackColor = System.Drawing.SystemColors.Control
        Me.uriSu8.Location = New System.Drawing.Point(452, 169)
        Me.uriSu8.Name = "uriSu8"
        Me.uriSu8.Size = New System.Drawing.Size(46, 19)
        Me.uriSu8.TabIndex = 50
        Me.uriSu8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriSu7
        '
        Me.uriSu7.BackColor = System.Drawing.SystemColors.Control
        Me.uriSu7.Location = New System.Drawing.Point(452, 149)
        Me.uriSu7.Name = "uriSu7"
        Me.uriSu7.Size = New System.Drawing.Size(46, 19)
        Me.uriSu7.TabIndex = 44
        Me.uriSu7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriSu6
        '
        Me.uriSu6.BackColor = System.Drawing.SystemColors.Control
        Me.uriSu6.Location = New System.Drawing.Point(452, 129)
        Me.uriSu6.Name = "uriSu6"
        Me.uriSu6.Size = New System.Drawing.Size(46, 19)
        Me.uriSu6.TabIndex = 38
        Me.uriSu6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriSu5
        '
        Me.uriSu5.BackColor = System.Drawing.SystemColors.Control
        Me.uriSu5.Location = New System.Drawing.Point(452, 109)
        Me.uriSu5.Name = "uriSu5"
        Me.uriSu5.Size = New System.Drawing.Size(46, 19)
        Me.uriSu5.TabIndex = 32
        Me.uriSu5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriSu4
        '
        Me.uriSu4.BackColor = System.Drawing.SystemColors.Control
        Me.uriSu4.Location = New System.Drawing.Point(452, 89)
        Me.uriSu4.Name = "uriSu4"
        Me.uriSu4.Size = New System.Drawing.Size(46, 19)
        Me.uriSu4.TabIndex = 26
        Me.uriSu4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriSu3
        '
        Me.uriSu3.BackColor = System.Drawing.SystemColors.Control
        Me.uriSu3.Location = New System.Drawing.Point(452, 69)
        Me.uriSu3.Name = "uriSu3"
        Me.uriSu3.Size = New System.Drawing.Size(46, 19)
        Me.uriSu3.TabIndex = 20
        Me.uriSu3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriSu2
        '
        Me.uriSu2.BackColor = System.Drawing.SystemColors.Control
        Me.uriSu2.Location = New System.Drawing.Point(452, 49)
        Me.uriSu2.Name = "uriSu2"
        Me.uriSu2.Size = New System.Drawing.Size(46, 19)
        Me.uriSu2.TabIndex = 14
        Me.uriSu2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriSu1
        '
        Me.uriSu1.BackColor = System.Drawing.SystemColors.Control
        Me.uriSu1.Location = New System.Drawing.Point(452, 30)
        Me.uriSu1.Name = "uriSu1"
        Me.uriSu1.Size = New System.Drawing.Size(46, 19)
        Me.uriSu1.TabIndex = 8
        Me.uriSu1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(6, 15)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(17, 12)
        Me.Label14.TabIndex = 43
        Me.Label14.Text = "行"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(345, 15)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(29, 12)
        Me.Label13.TabIndex = 42
        Me.Label13.Text = "規格"
        '
        'uriKikaku10
        '
        Me.uriKikaku10.BackColor = System.Drawing.SystemColors.Control
        Me.uriKikaku10.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriKikaku10.Location = New System.Drawing.Point(339, 209)
        Me.uriKikaku10.Name = "uriKikaku10"
        Me.uriKikaku10.Size = New System.Drawing.Size(113, 19)
        Me.uriKikaku10.TabIndex = 61
        '
        'uriKikaku9
        '
        Me.uriKikaku9.BackColor = System.Drawing.SystemColors.Control
        Me.uriKikaku9.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriKikaku9.Location = New System.Drawing.Point(339, 189)
        Me.uriKikaku9.Name = "uriKikaku9"
        Me.uriKikaku9.Size = New System.Drawing.Size(113, 19)
        Me.uriKikaku9.TabIndex = 55
        '
        'uriKikaku8
        '
        Me.uriKikaku8.BackColor = System.Drawing.SystemColors.Control
        Me.uriKikaku8.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriKikaku8.Location = New System.Drawing.Point(339, 169)
        Me.uriKikaku8.Name = "uriKikaku8"
        Me.uriKikaku8.Size = New System.Drawing.Size(113, 19)
        Me.uriKikaku8.TabIndex = 49
        '
        'uriKikaku7
        '
        Me.uriKikaku7.BackColor = System.Drawing.SystemColors.Control
        Me.uriKikaku7.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriKikaku7.Location = New System.Drawing.Point(339, 149)
        Me.uriKikaku7.Name = "uriKikaku7"
        Me.uriKikaku7.Size = New System.Drawing.Size(113, 19)
        Me.uriKikaku7.TabIndex = 43
        '
        'uriKikaku6
        '
        Me.uriKikaku6.BackColor = System.Drawing.SystemColors.Control
        Me.uriKikaku6.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriKikaku6.Location = New System.Drawing.Point(339, 129)
        Me.uriKikaku6.Name = "uriKikaku6"
        Me.uriKikaku6.Size = New System.Drawing.Size(113, 19)
        Me.uriKikaku6.TabIndex = 37
        '
        'uriKikaku5
        '
        Me.uriKikaku5.BackColor = System.Drawing.SystemColors.Control
        Me.uriKikaku5.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriKikaku5.Location = New System.Drawing.Point(339, 109)
        Me.uriKikaku5.Name = "uriKikaku5"
        Me.uriKikaku5.Size = New System.Drawing.Size(113, 19)
        Me.uriKikaku5.TabIndex = 31
        '
        'uriKikaku4
        '
        Me.uriKikaku4.BackColor = System.Drawing.SystemColors.Control
        Me.uriKikaku4.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriKikaku4.Location = New System.Drawing.Point(339, 89)
        Me.uriKikaku4.Name = "uriKikaku4"
        Me.uriKikaku4.Size = New System.Drawing.Size(113, 19)
        Me.uriKikaku4.TabIndex = 25
        '
        'uriKikaku3
        '
        Me.uriKikaku3.BackColor = System.Drawing.SystemColors.Control
        Me.uriKikaku3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriKikaku3.Location = New System.Drawing.Point(339, 69)
        Me.uriKikaku3.Name = "uriKikaku3"
        Me.uriKikaku3.Size = New System.Drawing.Size(113, 19)
        Me.uriKikaku3.TabIndex = 19
        '
        'uriKikaku2
        '
        Me.uriKikaku2.BackColor = System.Drawing.SystemColors.Control
        Me.uriKikaku2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriKikaku2.Location = New System.Drawing.Point(339, 49)
        Me.uriKikaku2.Name = "uriKikaku2"
        Me.uriKikaku2.Size = New System.Drawing.Size(113, 19)
        Me.uriKikaku2.TabIndex = 13
        '
        'uriKikaku1
        '
        Me.uriKikaku1.BackColor = System.Drawing.SystemColors.Control
        Me.uriKikaku1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriKikaku1.Location = New System.Drawing.Point(339, 30)
        Me.uriKikaku1.Name = "uriKikaku1"
        Me.uriKikaku1.Size = New System.Drawing.Size(113, 19)
        Me.uriKikaku1.TabIndex = 7
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(120, 15)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(41, 12)
        Me.Label12.TabIndex = 31
        Me.Label12.Text = "商品名"
        '
        'uriSyName10
        '
        Me.uriSyName10.BackColor = System.Drawing.SystemColors.Control
        Me.uriSyName10.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriSyName10.Location = New System.Drawing.Point(114, 209)
        Me.uriSyName10.Name = "uriSyName10"
        Me.uriSyName10.Size = New System.Drawing.Size(225, 19)
        Me.uriSyName10.TabIndex = 60
        '
        'uriSyName9
        '
        Me.uriSyName9.BackColor = System.Drawing.SystemColors.Control
        Me.uriSyName9.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriSyName9.Location = New System.Drawing.Point(114, 189)
        Me.uriSyName9.Name = "uriSyName9"
        Me.uriSyName9.Size = New System.Drawing.Size(225, 19)
        Me.uriSyName9.TabIndex = 54
        '
        'uriSyName8
        '
        Me.uriSyName8.BackColor = System.Drawing.SystemColors.Control
        Me.uriSyName8.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriSyName8.Location = New System.Drawing.Point(114, 169)
        Me.uriSyName8.Name = "uriSyName8"
        Me.uriSyName8.Size = New System.Drawing.Size(225, 19)
        Me.uriSyName8.TabIndex = 48
        '
        'uriSyName7
        '
        Me.uriSyName7.BackColor = System.Drawing.SystemColors.Control
        Me.uriSyName7.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriSyName7.Location = New System.Drawing.Point(114, 149)
        Me.uriSyName7.Name = "uriSyName7"
        Me.uriSyName7.Size = New System.Drawing.Size(225, 19)
        Me.uriSyName7.TabIndex = 42
        '
        'uriSyName6
        '
        Me.uriSyName6.BackColor = System.Drawing.SystemColors.Control
        Me.uriSyName6.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriSyName6.Location = New System.Drawing.Point(114, 129)
        Me.uriSyName6.Name = "uriSyName6"
        Me.uriSyName6.Size = New System.Drawing.Size(225, 19)
        Me.uriSyName6.TabIndex = 36
        '
        'uriSyName5
        '
        Me.uriSyName5.BackColor = System.Drawing.SystemColors.Control
        Me.uriSyName5.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriSyName5.Location = New System.Drawing.Point(114, 109)
        Me.uriSyName5.Name = "uriSyName5"
        Me.uriSyName5.Size = New System.Drawing.Size(225, 19)
        Me.uriSyName5.TabIndex = 30
        '
        'uriSyName4
        '
        Me.uriSyName4.BackColor = System.Drawing.SystemColors.Control
        Me.uriSyName4.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriSyName4.Location = New System.Drawing.Point(114, 89)
        Me.uriSyName4.Name = "uriSyName4"
        Me.uriSyName4.Size = New System.Drawing.Size(225, 19)
        Me.uriSyName4.TabIndex = 24
        '
        'uriSyName3
        '
        Me.uriSyName3.BackColor = System.Drawing.SystemColors.Control
        Me.uriSyName3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriSyName3.Location = New System.Drawing.Point(114, 69)
        Me.uriSyName3.Name = "uriSyName3"
        Me.uriSyName3.Size = New System.Drawing.Size(225, 19)
        Me.uriSyName3.TabIndex = 18
        '
        'uriSyName2
        '
        Me.uriSyName2.BackColor = System.Drawing.SystemColors.Control
        Me.uriSyName2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriSyName2.Location = New System.Drawing.Point(114, 49)
        Me.uriSyName2.Name = "uriSyName2"
        Me.uriSyName2.Size = New System.Drawing.Size(225, 19)
        Me.uriSyName2.TabIndex = 12
        '
        'uriSyName1
        '
        Me.uriSyName1.BackColor = System.Drawing.SystemColors.Control
        Me.uriSyName1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.uriSyName1.Location = New System.Drawing.Point(114, 30)
        Me.uriSyName1.Name = "uriSyName1"
        Me.uriSyName1.Size = New System.Drawing.Size(225, 19)
        Me.uriSyName1.TabIndex = 6
        '
        'lbUriGyo10
        '
        Me.lbUriGyo10.AutoSize = True
        Me.lbUriGyo10.Location = New System.Drawing.Point(6, 212)
        Me.lbUriGyo10.Name = "lbUriGyo10"
        Me.lbUriGyo10.Size = New System.Drawing.Size(17, 12)
        Me.lbUriGyo10.TabIndex = 20
        Me.lbUriGyo10.Text = "10"
        '
        'lbUriGyo9
        '
        Me.lbUriGyo9.AutoSize = True
        Me.lbUriGyo9.Location = New System.Drawing.Point(6, 192)
        Me.lbUriGyo9.Name = "lbUriGyo9"
        Me.lbUriGyo9.Size = New System.Drawing.Size(15, 12)
        Me.lbUriGyo9.TabIndex = 19
        Me.lbUriGyo9.Text = " 9"
        '
        'lbUriGyo8
        '
        Me.lbUriGyo8.AutoSize = True
        Me.lbUriGyo8.Location = New System.Drawing.Point(6, 172)
        Me.lbUriGyo8.Name = "lbUriGyo8"
        Me.lbUriGyo8.Size = New System.Drawing.Size(15, 12)
        Me.lbUriGyo8.TabIndex = 18
        Me.lbUriGyo8.Text = " 8"
        '
        'lbUriGyo7
        '
        Me.lbUriGyo7.AutoSize = True
        Me.lbUriGyo7.Location = New System.Drawing.Point(6, 156)
        Me.lbUriGyo7.Name = "lbUriGyo7"
        Me.lbUriGyo7.Size = New System.Drawing.Size(15, 12)
        Me.lbUriGyo7.TabIndex = 17
        Me.lbUriGyo7.Text = " 7"
        '
        'lbUriGyo6
        '
        Me.lbUriGyo6.AutoSize = True
        Me.lbUriGyo6.Location = New System.Drawing.Point(6, 136)
        Me.lbUriGyo6.Name = "lbUriGyo6"
        Me.lbUriGyo6.Size = New System.Drawing.Size(15, 12)
        Me.lbUriGyo6.TabIndex = 16
        Me.lbUriGyo6.Text = " 6"
        '
        'lbUriGyo5
        '
        Me.lbUriGyo5.AutoSize = True
        Me.lbUriGyo5.Location = New System.Drawing.Point(6, 116)
        Me.lbUriGyo5.Name = "lbUriGyo5"
        Me.lbUriGyo5.Size = New System.Drawing.Size(15, 12)
        Me.lbUriGyo5.TabIndex = 15
        Me.lbUriGyo5.Text = " 5"
        '
        'lbUriGyo4
        '
        Me.lbUriGyo4.AutoSize = True
        Me.lbUriGyo4.Location = New System.Drawing.Point(6, 96)
        Me.lbUriGyo4.Name = "lbUriGyo4"
        Me.lbUriGyo4.Size = New System.Drawing.Size(15, 12)
        Me.lbUriGyo4.TabIndex = 14
        Me.lbUriGyo4.Text = " 4"
        '
        'lbUriGyo3
        '
        Me.lbUriGyo3.AutoSize = True
        Me.lbUriGyo3.Location = New System.Drawing.Point(6, 76)
        Me.lbUriGyo3.Name = "lbUriGyo3"
        Me.lbUriGyo3.Size = New System.Drawing.Size(15, 12)
        Me.lbUriGyo3.TabIndex = 13
        Me.lbUriGyo3.Text = " 3"
        '
        'lbUriGyo2
        '
        Me.lbUriGyo2.AutoSize = True
        Me.lbUriGyo2.Location = New System.Drawing.Point(6, 56)
        Me.lbUriGyo2.Name = "lbUriGyo2"
        Me.lbUriGyo2.Size = New System.Drawing.Size(15, 12)
        Me.lbUriGyo2.TabIndex = 12
        Me.lbUriGyo2.Text = " 2"
        '
        'lbUriGyo1
        '
        Me.lbUriGyo1.AutoSize = True
        Me.lbUriGyo1.Location = New System.Drawing.Point(6, 37)
        Me.lbUriGyo1.Name = "lbUriGyo1"
        Me.lbUriGyo1.Size = New System.Drawing.Size(15, 12)
        Me.lbUriGyo1.TabIndex = 11
        Me.lbUriGyo1.Text = " 1"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(58, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 12)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "商品コード"
        '
        'uriSyCode10
        '
        Me.uriSyCode10.BackColor = System.Drawing.SystemColors.Control
        Me.uriSyCode10.Location = New System.Drawing.Point(25, 209)
        Me.uriSyCode10.Name = "uriSyCode10"
        Me.uriSyCode10.Size = New System.Drawing.Size(89, 19)
        Me.uriSyCode10.TabIndex = 59
        Me.uriSyCode10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriSyCode9
        '
        Me.uriSyCode9.BackColor = System.Drawing.SystemColors.Control
        Me.uriSyCode9.Location = New System.Drawing.Point(25, 189)
        Me.uriSyCode9.Name = "uriSyCode9"
        Me.uriSyCode9.Size = New System.Drawing.Size(89, 19)
        Me.uriSyCode9.TabIndex = 53
        Me.uriSyCode9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriSyCode8
        '
        Me.uriSyCode8.BackColor = System.Drawing.SystemColors.Control
        Me.uriSyCode8.Location = New System.Drawing.Point(25, 169)
        Me.uriSyCode8.Name = "uriSyCode8"
        Me.uriSyCode8.Size = New System.Drawing.Size(89, 19)
        Me.uriSyCode8.TabIndex = 47
        Me.uriSyCode8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriSyCode7
        '
        Me.uriSyCode7.BackColor = System.Drawing.SystemColors.Control
        Me.uriSyCode7.Location = New System.Drawing.Point(25, 149)
        Me.uriSyCode7.Name = "uriSyCode7"
        Me.uriSyCode7.Size = New System.Drawing.Size(89, 19)
        Me.uriSyCode7.TabIndex = 41
        Me.uriSyCode7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriSyCode6
        '
        Me.uriSyCode6.BackColor = System.Drawing.SystemColors.Control
        Me.uriSyCode6.Location = New System.Drawing.Point(25, 129)
        Me.uriSyCode6.Name = "uriSyCode6"
        Me.uriSyCode6.Size = New System.Drawing.Size(89, 19)
        Me.uriSyCode6.TabIndex = 35
        Me.uriSyCode6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriSyCode5
        '
        Me.uriSyCode5.BackColor = System.Drawing.SystemColors.Control
        Me.uriSyCode5.Location = New System.Drawing.Point(25, 109)
        Me.uriSyCode5.Name = "uriSyCode5"
        Me.uriSyCode5.Size = New System.Drawing.Size(89, 19)
        Me.uriSyCode5.TabIndex = 29
        Me.uriSyCode5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriSyCode4
        '
        Me.uriSyCode4.BackColor = System.Drawing.SystemColors.Control
        Me.uriSyCode4.Location = New System.Drawing.Point(25, 89)
        Me.uriSyCode4.Name = "uriSyCode4"
        Me.uriSyCode4.Size = New System.Drawing.Size(89, 19)
        Me.uriSyCode4.TabIndex = 23
        Me.uriSyCode4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriSyCode3
        '
        Me.uriSyCode3.BackColor = System.Drawing.SystemColors.Control
        Me.uriSyCode3.Location = New System.Drawing.Point(25, 69)
        Me.uriSyCode3.Name = "uriSyCode3"
        Me.uriSyCode3.Size = New System.Drawing.Size(89, 19)
        Me.uriSyCode3.TabIndex = 17
        Me.uriSyCode3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriSyCode2
        '
        Me.uriSyCode2.BackColor = System.Drawing.SystemColors.Control
        Me.uriSyCode2.Location = New System.Drawing.Point(25, 49)
        Me.uriSyCode2.Name = "uriSyCode2"
        Me.uriSyCode2.Size = New System.Drawing.Size(89, 19)
        Me.uriSyCode2.TabIndex = 11
        Me.uriSyCode2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'uriSyCode1
        '
        Me.uriSyCode1.BackColor = System.Drawing.SystemColors.Control
        Me.uriSyCode1.Location = New System.Drawing.Point(25, 30)
        Me.uriSyCode1.Name = "uriSyCode1"
        Me.uriSyCode1.Size = New System.Drawing.Size(89, 19)
        Me.uriSyCode1.TabIndex = 5
        Me.uriSyCode1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nyuPage
        '
        Me.nyuPage.BackColor = System.Drawing.SystemColors.Control
        Me.nyuPage.Controls.Add(Me.nyuGp)
        Me.nyuPage.Controls.Add(Me.nyuBikoh8)
        Me.nyuPage.Controls.Add(Me.nyuBikoh7)
        Me.nyuPage.Controls.Add(Me.nyuBikoh6)
        Me.nyuPage.Controls.Add(Me.nyuBikoh5)
        Me.nyuPage.Controls.Add(Me.nyuBikoh4)
        Me.nyuPage.Controls.Add(Me.nyuBikoh3)
        Me.nyuPage.Controls.Add(Me.nyuBikoh2)
        Me.nyuPage.Controls.Add(Me.nyuBikoh1)
        Me.nyuPage.Controls.Add(Me.Label53)
        Me.nyuPage.Controls.Add(Me.nyuKin8)
        Me.nyuPage.Controls.Add(Me.nyuKin7)
        Me.nyuPage.Controls.Add(Me.nyuKin6)
        Me.nyuPage.Controls.Add(Me.nyuKin5)
        Me.nyuPage.Controls.Add(Me.nyuKin4)
        Me.nyuPage.Controls.Add(Me.nyuKin3)
        Me.nyuPage.Controls.Add(Me.nyuKin2)
        Me.nyuPage.Controls.Add(Me.nyuKin1)
        Me.nyuPage.Controls.Add(Me.Label51)
        Me.nyuPage.Controls.Add(Me.Label50)
        Me.nyuPage.Controls.Add(Me.lbNyuGyo8)
        Me.nyuPage.Controls.Add(Me.lbNyuGyo7)
        Me.nyuPage.Controls.Add(Me.lbNyuGyo6)
        Me.nyuPage.Controls.Add(Me.lbNyuGyo5)
        Me.nyuPage.Controls.Add(Me.lbNyuGyo4)
        Me.nyuPage.Controls.Add(Me.lbNyuGyo3)
        Me.nyuPage.Controls.Add(Me.lbNyuGyo2)
        Me.nyuPage.Controls.Add(Me.syuSyCode8)
        Me.nyuPage.Controls.Add(Me.syuSyCode7)
        Me.nyuPage.Controls.Add(Me.syuSyCode6)
        Me.nyuPage.Controls.Add(Me.syuSyCode5)
        Me.nyuPage.Controls.Add(Me.syuSyCode4)
        Me.nyuPage.Controls.Add(Me.syuSyCode3)
        Me.nyuPage.Controls.Add(Me.syuSyCode2)
        Me.nyuPage.Controls.Add(Me.lbNyuGyo1)
        Me.nyuPage.Controls.Add(Me.syuSyCode1)
        Me.nyuPage.Controls.Add(Me.Label39)
        Me.nyuPage.Location = New System.Drawing.Point(4, 22)
        Me.nyuPage.Name = "nyuPage"
        Me.nyuPage.Padding = New System.Windows.Forms.Padding(3)
        Me.nyuPage.Size = New System.Drawing.Size(818, 292)
        Me.nyuPage.TabIndex = 1
        Me.nyuPage.Text = "入金"
        '
        'nyuGp
        '
        Me.nyuGp.Controls.Add(Me.nyuTgBkName)
        Me.nyuGp.Controls.Add(Me.Label45)
        Me.nyuGp.Controls.Add(Me.nyuTgNo)
        Me.nyuGp.Controls.Add(Me.Label44)
        Me.nyuGp.Controls.Add(Me.Label2)
        Me.nyuGp.Controls.Add(Me.nyuTgDate)
        Me.nyuGp.ForeColor = System.Drawing.Color.Navy
        Me.nyuGp.Location = New System.Drawing.Point(14, 194)
        Me.nyuGp.Name = "nyuGp"
        Me.nyuGp.Size = New System.Drawing.Size(388, 76)
        Me.nyuGp.TabIndex = 100
        Me.nyuGp.TabStop = False
        Me.nyuGp.Text = "手形情報"
        '
        'nyuTgBkName
        '
        Me.nyuTgBkName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.nyuTgBkName.Location = New System.Drawing.Point(63, 46)
        Me.nyuTgBkName.MaxLength = 20
        Me.nyuTgBkName.Name = "nyuTgBkName"
        Me.nyuTgBkName.Size = New System.Drawing.Size(189, 19)
        Me.nyuTgBkName.TabIndex = 22
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.ForeColor = System.Drawing.Color.Black
        Me.Label45.Location = New System.Drawing.Point(4, 49)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(41, 12)
        Me.Label45.TabIndex = 104
        Me.Label45.Text = "銀行名"
        '
        'nyuTgNo
        '
        Me.nyuTgNo.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.nyuTgNo.Location = New System.Drawing.Point(252, 18)
        Me.nyuTgNo.MaxLength = 20
        Me.nyuTgNo.Name = "nyuTgNo"
        Me.nyuTgNo.Size = New System.Drawing.Size(101, 19)
        Me.nyuTgNo.TabIndex = 21
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.ForeColor = System.Drawing.Color.Black
        Me.Label44.Location = New System.Drawing.Point(183, 21)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(43, 12)
        Me.Label44.TabIndex = 102
        Me.Label44.Text = "手形No"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(4, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 101
        Me.Label2.Text = "手形期日"
        '
        'nyuTgDate
        '
        Me.nyuTgDate.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.nyuTgDate.Location = New System.Drawing.Point(63, 18)
        Me.nyuTgDate.MaxLength = 10
        Me.nyuTgDate.Name = "nyuTgDate"
        Me.nyuTgDate.Size = New System.Drawing.Size(101, 19)
        Me.nyuTgDate.TabIndex = 20
        '
        'nyuBikoh8
        '
        Me.nyuBikoh8.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.nyuBikoh8.Location = New System.Drawing.Point(114, 169)
        Me.nyuBikoh8.Name = "nyuBikoh8"
        Me.nyuBikoh8.Size = New System.Drawing.Size(157, 19)
        Me.nyuBikoh8.TabIndex = 18
        '
        'nyuBikoh7
        '
        Me.nyuBikoh7.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.nyuBikoh7.Location = New System.Drawing.Point(114, 149)
        Me.nyuBikoh7.Name = "nyuBikoh7"
        Me.nyuBikoh7.Size = New System.Drawing.Size(157, 19)
        Me.nyuBikoh7.TabIndex = 16
        '
        'nyuBikoh6
        '
        Me.nyuBikoh6.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.nyuBikoh6.Location = New System.Drawing.Point(114, 129)
        Me.nyuBikoh6.Name = "nyuBikoh6"
        Me.nyuBikoh6.Size = New System.Drawing.Size(157, 19)
        Me.nyuBikoh6.TabIndex = 14
        '
        'nyuBikoh5
        '
        Me.nyuBikoh5.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.nyuBikoh5.Location = New System.Drawing.Point(114, 109)
        Me.nyuBikoh5.Name = "nyuBikoh5"
        Me.nyuBikoh5.Size = New System.Drawing.Size(157, 19)
        Me.nyuBikoh5.TabIndex = 12
        '
        'nyuBikoh4
        '
        Me.nyuBikoh4.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.nyuBikoh4.Location = New System.Drawing.Point(114, 89)
        Me.nyuBikoh4.Name = "nyuBikoh4"
        Me.nyuBikoh4.Size = New System.Drawing.Size(157, 19)
        Me.nyuBikoh4.TabIndex = 10
        '
        'nyuBikoh3
        '
        Me.nyuBikoh3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.nyuBikoh3.Location = New System.Drawing.Point(114, 69)
        Me.nyuBikoh3.Name = "nyuBikoh3"
        Me.nyuBikoh3.Size = New System.Drawing.Size(157, 19)
        Me.nyuBikoh3.TabIndex = 8
        '
        'nyuBikoh2
        '
        Me.nyuBikoh2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.nyuBikoh2.Location = New System.Drawing.Point(114, 49)
        Me.nyuBikoh2.Name = "nyuBikoh2"
        Me.nyuBikoh2.Size = New System.Drawing.Size(157, 19)
        Me.nyuBikoh2.TabIndex = 6
        '
        'nyuBikoh1
        '
        Me.nyuBikoh1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.nyuBikoh1.Location = New System.Drawing.Point(114, 30)
        Me.nyuBikoh1.Name = "nyuBikoh1"
        Me.nyuBikoh1.Size = New System.Drawing.Size(157, 19)
        Me.nyuBikoh1.TabIndex = 4
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(331, 15)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(29, 12)
        Me.Label53.TabIndex = 98
        Me.Label53.Text = "金額"
        '
        'nyuKin8
        '
        Me.nyuKin8.Location = New System.Drawing.Point(271, 169)
        Me.nyuKin8.Name = "nyuKin8"
        Me.nyuKin8.Size = New System.Drawing.Size(89, 19)
        Me.nyuKin8.TabIndex = 19
        Me.nyuKin8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nyuKin7
        '
        Me.nyuKin7.Location = New System.Drawing.Point(271, 149)
        Me.nyuKin7.Name = "nyuKin7"
        Me.nyuKin7.Size = New System.Drawing.Size(89, 19)
        Me.nyuKin7.TabIndex = 17
        Me.nyuKin7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nyuKin6
        '
        Me.nyuKin6.Location = New System.Drawing.Point(271, 129)
        Me.nyuKin6.Name = "nyuKin6"
        Me.nyuKin6.Size = New System.Drawing.Size(89, 19)
        Me.nyuKin6.TabIndex = 15
        Me.nyuKin6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nyuKin5
        '
        Me.nyuKin5.Location = New System.Drawing.Point(271, 109)
        Me.nyuKin5.Name = "nyuKin5"
        Me.nyuKin5.Size = New System.Drawing.Size(89, 19)
        Me.nyuKin5.TabIndex = 13
        Me.nyuKin5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nyuKin4
        '
        Me.nyuKin4.Location = New System.Drawing.Point(271, 89)
        Me.nyuKin4.Name = "nyuKin4"
        Me.nyuKin4.Size = New System.Drawing.Size(89, 19)
        Me.nyuKin4.TabIndex = 11
        Me.nyuKin4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nyuKin3
        '
        Me.nyuKin3.Location = New System.Drawing.Point(271, 69)
        Me.nyuKin3.Name = "nyuKin3"
        Me.nyuKin3.Size = New System.Drawing.Size(89, 19)
        Me.nyuKin3.TabIndex = 9
        Me.nyuKin3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nyuKin2
        '
        Me.nyuKin2.Location = New System.Drawing.Point(271, 49)
        Me.nyuKin2.Name = "nyuKin2"
        Me.nyuKin2.Size = New System.Drawing.Size(89, 19)
        Me.nyuKin2.TabIndex = 7
        Me.nyuKin2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'nyuKin1
        '
        Me.nyuKin1.Location = New System.Drawing.Point(271, 30)
        Me.nyuKin1.Name = "nyuKin1"
        Me.nyuKin1.Size = New System.Drawing.Size(89, 19)
        Me.nyuKin1.TabIndex = 5
        Me.nyuKin1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(120, 15)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(29, 12)
        Me.Label51.TabIndex = 76
        Me.Label51.Text = "備考"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(55, 15)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(29, 12)
        Me.Label50.TabIndex = 75
        Me.Label50.Text = "種別"
        '
        'lbNyuGyo8
        '
        Me.lbNyuGyo8.AutoSize = True
        Me.lbNyuGyo8.Location = New System.Drawing.Point(6, 176)
    End Sub

End Class
