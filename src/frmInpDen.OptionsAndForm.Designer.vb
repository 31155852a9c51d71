Partial Class frmInpDen
    Inherits System.Windows.Forms.Form

    'メモ: プロシージャ 'InitializeComponent' は、Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart6()
        '
        'Label69
        '
        Me.Label69.Size = New System.Drawing.Size(15, 12)
        Me.Label69.TabIndex = 13
        Me.Label69.Text = " 3"
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.Location = New System.Drawing.Point(6, 56)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(15, 12)
        Me.Label70.TabIndex = 12
        Me.Label70.Text = " 2"
        '
        'Label71
        '
        Me.Label71.AutoSize = True
        Me.Label71.Location = New System.Drawing.Point(6, 37)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(15, 12)
        Me.Label71.TabIndex = 11
        Me.Label71.Text = " 1"
        '
        'Label72
        '
        Me.Label72.AutoSize = True
        Me.Label72.Location = New System.Drawing.Point(58, 15)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(56, 12)
        Me.Label72.TabIndex = 10
        Me.Label72.Text = "商品コード"
        '
        'TextBox165
        '
        Me.TextBox165.Location = New System.Drawing.Point(25, 209)
        Me.TextBox165.Name = "TextBox165"
        Me.TextBox165.Size = New System.Drawing.Size(89, 19)
        Me.TextBox165.TabIndex = 58
        Me.TextBox165.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox166
        '
        Me.TextBox166.Location = New System.Drawing.Point(25, 189)
        Me.TextBox166.Name = "TextBox166"
        Me.TextBox166.Size = New System.Drawing.Size(89, 19)
        Me.TextBox166.TabIndex = 52
        Me.TextBox166.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox167
        '
        Me.TextBox167.Location = New System.Drawing.Point(25, 169)
        Me.TextBox167.Name = "TextBox167"
        Me.TextBox167.Size = New System.Drawing.Size(89, 19)
        Me.TextBox167.TabIndex = 46
        Me.TextBox167.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox168
        '
        Me.TextBox168.Location = New System.Drawing.Point(25, 149)
        Me.TextBox168.Name = "TextBox168"
        Me.TextBox168.Size = New System.Drawing.Size(89, 19)
        Me.TextBox168.TabIndex = 40
        Me.TextBox168.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox169
        '
        Me.TextBox169.Location = New System.Drawing.Point(25, 129)
        Me.TextBox169.Name = "TextBox169"
        Me.TextBox169.Size = New System.Drawing.Size(89, 19)
        Me.TextBox169.TabIndex = 34
        Me.TextBox169.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox170
        '
        Me.TextBox170.Location = New System.Drawing.Point(25, 109)
        Me.TextBox170.Name = "TextBox170"
        Me.TextBox170.Size = New System.Drawing.Size(89, 19)
        Me.TextBox170.TabIndex = 28
        Me.TextBox170.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox171
        '
        Me.TextBox171.Location = New System.Drawing.Point(25, 89)
        Me.TextBox171.Name = "TextBox171"
        Me.TextBox171.Size = New System.Drawing.Size(89, 19)
        Me.TextBox171.TabIndex = 22
        Me.TextBox171.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox172
        '
        Me.TextBox172.Location = New System.Drawing.Point(25, 69)
        Me.TextBox172.Name = "TextBox172"
        Me.TextBox172.Size = New System.Drawing.Size(89, 19)
        Me.TextBox172.TabIndex = 16
        Me.TextBox172.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox173
        '
        Me.TextBox173.Location = New System.Drawing.Point(25, 49)
        Me.TextBox173.Name = "TextBox173"
        Me.TextBox173.Size = New System.Drawing.Size(89, 19)
        Me.TextBox173.TabIndex = 10
        Me.TextBox173.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TextBox174
        '
        Me.TextBox174.Location = New System.Drawing.Point(25, 30)
        Me.TextBox174.Name = "TextBox174"
        Me.TextBox174.Size = New System.Drawing.Size(89, 19)
        Me.TextBox174.TabIndex = 4
        Me.TextBox174.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label83
        '
        Me.Label83.AutoSize = True
        Me.Label83.Location = New System.Drawing.Point(6, 37)
        Me.Label83.Name = "Label83"
        Me.Label83.Size = New System.Drawing.Size(15, 12)
        Me.Label83.TabIndex = 100
        Me.Label83.Text = " 1"
        '
        'Label84
        '
        Me.Label84.AutoSize = True
        Me.Label84.Location = New System.Drawing.Point(715, 15)
        Me.Label84.Name = "Label84"
        Me.Label84.Size = New System.Drawing.Size(17, 12)
        Me.Label84.TabIndex = 99
        Me.Label84.Text = "税"
        Me.Label84.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label85
        '
        Me.Label85.AutoSize = True
        Me.Label85.Location = New System.Drawing.Point(680, 15)
        Me.Label85.Name = "Label85"
        Me.Label85.Size = New System.Drawing.Size(29, 12)
        Me.Label85.TabIndex = 78
        Me.Label85.Text = "金額"
        Me.Label85.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label86
        '
        Me.Label86.AutoSize = True
        Me.Label86.Location = New System.Drawing.Point(553, 15)
        Me.Label86.Name = "Label86"
        Me.Label86.Size = New System.Drawing.Size(29, 12)
        Me.Label86.TabIndex = 77
        Me.Label86.Text = "単価"
        Me.Label86.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label87
        '
        Me.Label87.AutoSize = True
        Me.Label87.Location = New System.Drawing.Point(490, 15)
        Me.Label87.Name = "Label87"
        Me.Label87.Size = New System.Drawing.Size(29, 12)
        Me.Label87.TabIndex = 66
        Me.Label87.Text = "単位"
        Me.Label87.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label88
        '
        Me.Label88.AutoSize = True
        Me.Label88.Location = New System.Drawing.Point(455, 15)
        Me.Label88.Name = "Label88"
        Me.Label88.Size = New System.Drawing.Size(29, 12)
        Me.Label88.TabIndex = 55
        Me.Label88.Text = "数量"
        '
        'Label89
        '
        Me.Label89.AutoSize = True
        Me.Label89.Location = New System.Drawing.Point(329, 15)
        Me.Label89.Name = "Label89"
        Me.Label89.Size = New System.Drawing.Size(29, 12)
        Me.Label89.TabIndex = 47
        Me.Label89.Text = "規格"
        '
        'Label90
        '
        Me.Label90.AutoSize = True
        Me.Label90.Location = New System.Drawing.Point(120, 15)
        Me.Label90.Name = "Label90"
        Me.Label90.Size = New System.Drawing.Size(41, 12)
        Me.Label90.TabIndex = 46
        Me.Label90.Text = "商品名"
        '
        'Label91
        '
        Me.Label91.AutoSize = True
        Me.Label91.Location = New System.Drawing.Point(58, 15)
        Me.Label91.Name = "Label91"
        Me.Label91.Size = New System.Drawing.Size(56, 12)
        Me.Label91.TabIndex = 45
        Me.Label91.Text = "商品コード"
        '
        'Label92
        '
        Me.Label92.AutoSize = True
        Me.Label92.Location = New System.Drawing.Point(6, 15)
        Me.Label92.Name = "Label92"
        Me.Label92.Size = New System.Drawing.Size(17, 12)
        Me.Label92.TabIndex = 44
        Me.Label92.Text = "行"
        '
        'kubGp
        '
        Me.kubGp.Controls.Add(Me.opNebiki)
        Me.kubGp.Controls.Add(Me.opHen)
        Me.kubGp.Controls.Add(Me.opUri)
        Me.kubGp.ForeColor = System.Drawing.Color.Navy
        Me.kubGp.Location = New System.Drawing.Point(630, 83)
        Me.kubGp.Name = "kubGp"
        Me.kubGp.Size = New System.Drawing.Size(185, 57)
        Me.kubGp.TabIndex = 20
        Me.kubGp.TabStop = False
        Me.kubGp.Text = "取引区分"
        '
        'opNebiki
        '
        Me.opNebiki.AutoSize = True
        Me.opNebiki.ForeColor = System.Drawing.Color.Black
        Me.opNebiki.Location = New System.Drawing.Point(124, 24)
        Me.opNebiki.Name = "opNebiki"
        Me.opNebiki.Size = New System.Drawing.Size(47, 16)
        Me.opNebiki.TabIndex = 2
        Me.opNebiki.TabStop = True
        Me.opNebiki.Text = "値引"
        Me.opNebiki.UseVisualStyleBackColor = True
        '
        'opHen
        '
        Me.opHen.AutoSize = True
        Me.opHen.ForeColor = System.Drawing.Color.Black
        Me.opHen.Location = New System.Drawing.Point(68, 24)
        Me.opHen.Name = "opHen"
        Me.opHen.Size = New System.Drawing.Size(47, 16)
        Me.opHen.TabIndex = 1
        Me.opHen.TabStop = True
        Me.opHen.Text = "返品"
        Me.opHen.UseVisualStyleBackColor = True
        '
        'opUri
        '
        Me.opUri.AutoSize = True
        Me.opUri.ForeColor = System.Drawing.Color.Black
        Me.opUri.Location = New System.Drawing.Point(9, 24)
        Me.opUri.Name = "opUri"
        Me.opUri.Size = New System.Drawing.Size(47, 16)
        Me.opUri.TabIndex = 0
        Me.opUri.TabStop = True
        Me.opUri.Text = "売上"
        Me.opUri.UseVisualStyleBackColor = True
        '
        'chkTrSel
        '
        Me.chkTrSel.AutoSize = True
        Me.chkTrSel.Location = New System.Drawing.Point(16, 502)
        Me.chkTrSel.Name = "chkTrSel"
        Me.chkTrSel.Size = New System.Drawing.Size(128, 16)
        Me.chkTrSel.TabIndex = 21
        Me.chkTrSel.TabStop = False
        Me.chkTrSel.Text = "現在の取引先で検索"
        Me.chkTrSel.UseVisualStyleBackColor = True
        '
        'chkPrint
        '
        Me.chkPrint.AutoSize = True
        Me.chkPrint.Location = New System.Drawing.Point(12, 16)
        Me.chkPrint.Name = "chkPrint"
        Me.chkPrint.Size = New System.Drawing.Size(84, 16)
        Me.chkPrint.TabIndex = 22
        Me.chkPrint.TabStop = False
        Me.chkPrint.Text = "納品書印刷"
        Me.chkPrint.UseVisualStyleBackColor = True
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(106, 34)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(68, 16)
        Me.chkPreview.TabIndex = 23
        Me.chkPreview.TabStop = False
        Me.chkPreview.Text = "プレビュー"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'chkJyuryo
        '
        Me.chkJyuryo.AutoSize = True
        Me.chkJyuryo.Location = New System.Drawing.Point(106, 16)
        Me.chkJyuryo.Name = "chkJyuryo"
        Me.chkJyuryo.Size = New System.Drawing.Size(108, 16)
        Me.chkJyuryo.TabIndex = 24
        Me.chkJyuryo.TabStop = False
        Me.chkJyuryo.Text = "物品受領書印刷"
        Me.chkJyuryo.UseVisualStyleBackColor = True
        '
        'gpPrint
        '
        Me.gpPrint.Controls.Add(Me.chkPrint)
        Me.gpPrint.Controls.Add(Me.chkPreview)
        Me.gpPrint.Controls.Add(Me.chkJyuryo)
        Me.gpPrint.Location = New System.Drawing.Point(16, 83)
        Me.gpPrint.Name = "gpPrint"
        Me.gpPrint.Size = New System.Drawing.Size(232, 54)
        Me.gpPrint.TabIndex = 25
        Me.gpPrint.TabStop = False
        Me.gpPrint.Text = "納品書"
        '
        'chkAllClr
        '
        Me.chkAllClr.AutoSize = True
        Me.chkAllClr.Location = New System.Drawing.Point(689, 476)
        Me.chkAllClr.Name = "chkAllClr"
        Me.chkAllClr.Size = New System.Drawing.Size(69, 16)
        Me.chkAllClr.TabIndex = 26
        Me.chkAllClr.Text = "全てクリア"
        Me.chkAllClr.UseVisualStyleBackColor = True
        '
        'frmInpDen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(852, 542)
        Me.Controls.Add(Me.chkAllClr)
        Me.Controls.Add(Me.gpPrint)
        Me.Controls.Add(Me.chkTrSel)
        Me.Controls.Add(Me.kubGp)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnDel)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnNextAll)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnBackAll)
        Me.Controls.Add(Me.txtDenNo)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.DenTab)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MaximizeBox = False
        Me.Name = "frmInpDen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.DenTab.ResumeLayout(False)
        Me.uriPage.ResumeLayout(False)
        Me.uriPage.PerformLayout()
        Me.nyuPage.ResumeLayout(False)
        Me.nyuPage.PerformLayout()
        Me.nyuGp.ResumeLayout(False)
        Me.nyuGp.PerformLayout()
        Me.shiPage.ResumeLayout(False)
        Me.shiPage.PerformLayout()
        Me.harPage.ResumeLayout(False)
        Me.harPage.PerformLayout()
        Me.harGp.ResumeLayout(False)
        Me.harGp.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.kubGp.ResumeLayout(False)
        Me.kubGp.PerformLayout()
        Me.gpPrint.ResumeLayout(False)
        Me.gpPrint.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
