<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProperty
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProperty))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.linkErr = New System.Windows.Forms.LinkLabel
        Me.txtCrDate = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtCap = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtDbPath = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtBank = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtTan = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtShi = New System.Windows.Forms.TextBox
        Me.txtUri = New System.Windows.Forms.TextBox
        Me.txtTk = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtTana = New System.Windows.Forms.TextBox
        Me.txtBk = New System.Windows.Forms.TextBox
        Me.txtBun = New System.Windows.Forms.TextBox
        Me.txtSy = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtSh = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.cmbBack = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.cmbKensaku = New System.Windows.Forms.ComboBox
        Me.chkMenu = New System.Windows.Forms.CheckBox
        Me.chkSave = New System.Windows.Forms.CheckBox
        Me.chkMsg = New System.Windows.Forms.CheckBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.cmbMax = New System.Windows.Forms.ComboBox
        Me.btnEnd = New System.Windows.Forms.Button
        Me.lbCompMsg = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.linkErr)
        Me.GroupBox1.Controls.Add(Me.txtCrDate)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtCap)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtDbPath)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 9)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(271, 98)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "データベース"
        '
        'linkErr
        '
        Me.linkErr.AutoSize = True
        Me.linkErr.Location = New System.Drawing.Point(193, 73)
        Me.linkErr.Name = "linkErr"
        Me.linkErr.Size = New System.Drawing.Size(56, 12)
        Me.linkErr.TabIndex = 4
        Me.linkErr.TabStop = True
        Me.linkErr.Text = "エラー表示"
        '
        'txtCrDate
        '
        Me.txtCrDate.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.txtCrDate.Location = New System.Drawing.Point(46, 73)
        Me.txtCrDate.Name = "txtCrDate"
        Me.txtCrDate.Size = New System.Drawing.Size(119, 19)
        Me.txtCrDate.TabIndex = 3
        Me.txtCrDate.TabStop = False
        Me.txtCrDate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(2, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 12)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "作成日"
        '
        'txtCap
        '
        Me.txtCap.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.txtCap.Location = New System.Drawing.Point(46, 46)
        Me.txtCap.Name = "txtCap"
        Me.txtCap.Size = New System.Drawing.Size(180, 19)
        Me.txtCap.TabIndex = 2
        Me.txtCap.TabStop = False
        Me.txtCap.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(34, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "サイズ"
        '
        'txtDbPath
        '
        Me.txtDbPath.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.txtDbPath.Location = New System.Drawing.Point(46, 23)
        Me.txtDbPath.Name = "txtDbPath"
        Me.txtDbPath.Size = New System.Drawing.Size(219, 19)
        Me.txtDbPath.TabIndex = 1
        Me.txtDbPath.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "場所"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lbCompMsg)
        Me.GroupBox2.Controls.Add(Me.txtBank)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.txtTan)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.txtShi)
        Me.GroupBox2.Controls.Add(Me.txtUri)
        Me.GroupBox2.Controls.Add(Me.txtTk)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.txtTana)
        Me.GroupBox2.Controls.Add(Me.txtBk)
        Me.GroupBox2.Controls.Add(Me.txtBun)
        Me.GroupBox2.Controls.Add(Me.txtSy)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txtSh)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 113)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(270, 135)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "登録情報"
        '
        'txtBank
        '
        Me.txtBank.BackColor = System.Drawing.SystemColors.Control
        Me.txtBank.Location = New System.Drawing.Point(71, 67)
        Me.txtBank.Name = "txtBank"
        Me.txtBank.Size = New System.Drawing.Size(58, 19)
        Me.txtBank.TabIndex = 21
        Me.txtBank.TabStop = False
        Me.txtBank.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(24, 70)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(29, 12)
        Me.Label13.TabIndex = 20
        Me.Label13.Text = "銀行"
        '
        'txtTan
        '
        Me.txtTan.BackColor = System.Drawing.SystemColors.Control
        Me.txtTan.Location = New System.Drawing.Point(71, 48)
        Me.txtTan.Name = "txtTan"
        Me.txtTan.Size = New System.Drawing.Size(58, 19)
        Me.txtTan.TabIndex = 19
        Me.txtTan.TabStop = False
        Me.txtTan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(24, 51)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(41, 12)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "担当者"
        '
        'txtShi
        '
        Me.txtShi.BackColor = System.Drawing.SystemColors.Control
        Me.txtShi.Location = New System.Drawing.Point(191, 86)
        Me.txtShi.Name = "txtShi"
        Me.txtShi.Size = New System.Drawing.Size(58, 19)
        Me.txtShi.TabIndex = 18
        Me.txtShi.TabStop = False
        Me.txtShi.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtUri
        '
        Me.txtUri.BackColor = System.Drawing.SystemColors.Control
        Me.txtUri.Location = New System.Drawing.Point(71, 86)
        Me.txtUri.Name = "txtUri"
        Me.txtUri.Size = New System.Drawing.Size(58, 19)
        Me.txtUri.TabIndex = 17
        Me.txtUri.TabStop = False
        Me.txtUri.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTk
        '
        Me.txtTk.BackColor = System.Drawing.SystemColors.Control
        Me.txtTk.Location = New System.Drawing.Point(71, 10)
        Me.txtTk.Name = "txtTk"
        Me.txtTk.Size = New System.Drawing.Size(58, 19)
        Me.txtTk.TabIndex = 6
        Me.txtTk.TabStop = False
        Me.txtTk.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(144, 89)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(29, 12)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "仕入"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(24, 89)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(29, 12)
        Me.Label10.TabIndex = 15
        Me.Label10.Text = "売上"
        '
        'txtTana
        '
        Me.txtTana.BackColor = System.Drawing.SystemColors.Control
        Me.txtTana.Location = New System.Drawing.Point(191, 67)
        Me.txtTana.Name = "txtTana"
        Me.txtTana.Size = New System.Drawing.Size(58, 19)
        Me.txtTana.TabIndex = 14
        Me.txtTana.TabStop = False
        Me.txtTana.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBk
        '
        Me.txtBk.BackColor = System.Drawing.SystemColors.Control
        Me.txtBk.Location = New System.Drawing.Point(191, 48)
        Me.txtBk.Name = "txtBk"
        Me.txtBk.Size = New System.Drawing.Size(58, 19)
        Me.txtBk.TabIndex = 13
        Me.txtBk.TabStop = False
        Me.txtBk.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBun
        '
        Me.txtBun.BackColor = System.Drawing.SystemColors.Control
        Me.txtBun.Location = New System.Drawing.Point(191, 29)
        Me.txtBun.Name = "txtBun"
        Me.txtBun.Size = New System.Drawing.Size(58, 19)
        Me.txtBun.TabIndex = 12
        Me.txtBun.TabStop = False
        Me.txtBun.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSy
        '
        Me.txtSy.BackColor = System.Drawing.SystemColors.Control
        Me.txtSy.Location = New System.Drawing.Point(71, 29)
        Me.txtSy.Name = "txtSy"
        Me.txtSy.Size = New System.Drawing.Size(58, 19)
        Me.txtSy.TabIndex = 11
        Me.txtSy.TabStop = False
        Me.txtSy.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(144, 70)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(29, 12)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "棚番"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(144, 51)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(29, 12)
        Me.Label8.TabIndex = 9
        Me.Label8.Text = "備考"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(144, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 12)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "分類"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(24, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 12)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "商品"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(24, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 12)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "得意先"
        '
        'txtSh
        '
        Me.txtSh.BackColor = System.Drawing.SystemColors.Control
        Me.txtSh.Location = New System.Drawing.Point(191, 11)
        Me.txtSh.Name = "txtSh"
        Me.txtSh.Size = New System.Drawing.Size(58, 19)
        Me.txtSh.TabIndex = 4
        Me.txtSh.TabStop = False
        Me.txtSh.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(144, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 12)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "仕入先"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.cmbBack)
        Me.GroupBox3.Controls.Add(Me.Label17)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.cmbKensaku)
        Me.GroupBox3.Controls.Add(Me.chkMenu)
        Me.GroupBox3.Controls.Add(Me.chkSave)
        Me.GroupBox3.Controls.Add(Me.chkMsg)
        Me.GroupBox3.Location = New System.Drawing.Point(282, 9)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(271, 141)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "動作環境設定"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(173, 117)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(35, 12)
        Me.Label18.TabIndex = 8
        Me.Label18.Text = "に戻る"
        '
        'cmbBack
        '
        Me.cmbBack.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBack.FormattingEnabled = True
        Me.cmbBack.Location = New System.Drawing.Point(90, 114)
        Me.cmbBack.Name = "cmbBack"
        Me.cmbBack.Size = New System.Drawing.Size(77, 20)
        Me.cmbBack.TabIndex = 7
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(19, 117)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(65, 12)
        Me.Label17.TabIndex = 6
        Me.Label17.Text = "伝票入力後"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(173, 91)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(49, 12)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "タブを開く"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(19, 91)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(65, 12)
        Me.Label15.TabIndex = 5
        Me.Label15.Text = "商品検索時"
        '
        'cmbKensaku
        '
        Me.cmbKensaku.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKensaku.FormattingEnabled = True
        Me.cmbKensaku.Location = New System.Drawing.Point(90, 88)
        Me.cmbKensaku.Name = "cmbKensaku"
        Me.cmbKensaku.Size = New System.Drawing.Size(77, 20)
        Me.cmbKensaku.TabIndex = 3
        '
        'chkMenu
        '
        Me.chkMenu.AutoSize = True
        Me.chkMenu.Location = New System.Drawing.Point(21, 66)
        Me.chkMenu.Name = "chkMenu"
        Me.chkMenu.Size = New System.Drawing.Size(163, 16)
        Me.chkMenu.TabIndex = 2
        Me.chkMenu.Text = "起動時業務NAVIを表示する"
        Me.chkMenu.UseVisualStyleBackColor = True
        '
        'chkSave
        '
        Me.chkSave.AutoSize = True
        Me.chkSave.Location = New System.Drawing.Point(21, 44)
        Me.chkSave.Name = "chkSave"
        Me.chkSave.Size = New System.Drawing.Size(185, 16)
        Me.chkSave.TabIndex = 1
        Me.chkSave.Text = "Escキー押下時書込みを行わない"
        Me.chkSave.UseVisualStyleBackColor = True
        '
        'chkMsg
        '
        Me.chkMsg.AutoSize = True
        Me.chkMsg.Location = New System.Drawing.Point(21, 22)
        Me.chkMsg.Name = "chkMsg"
        Me.chkMsg.Size = New System.Drawing.Size(216, 16)
        Me.chkMsg.TabIndex = 0
        Me.chkMsg.Text = "伝票書込み時確認メッセージを表示する"
        Me.chkMsg.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.cmbMax)
        Me.GroupBox4.Location = New System.Drawing.Point(281, 156)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(267, 45)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "データ圧縮件数"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(120, 21)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(103, 12)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "件以上で圧縮を行う"
        '
        'cmbMax
        '
        Me.cmbMax.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMax.FormattingEnabled = True
        Me.cmbMax.Location = New System.Drawing.Point(17, 18)
        Me.cmbMax.Name = "cmbMax"
        Me.cmbMax.Size = New System.Drawing.Size(97, 20)
        Me.cmbMax.TabIndex = 0
        '
        'btnEnd
        '
        Me.btnEnd.Location = New System.Drawing.Point(282, 207)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(144, 37)
        Me.btnEnd.TabIndex = 4
        Me.btnEnd.Text = "閉じる"
        Me.btnEnd.UseVisualStyleBackColor = True
        '
        'lbCompMsg
        '
        Me.lbCompMsg.AutoSize = True
        Me.lbCompMsg.Location = New System.Drawing.Point(24, 110)
        Me.lbCompMsg.Name = "lbCompMsg"
        Me.lbCompMsg.Size = New System.Drawing.Size(65, 12)
        Me.lbCompMsg.TabIndex = 22
        Me.lbCompMsg.Text = "**********"
        '
        'frmProperty
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(563, 254)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProperty"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ARTeMiSのプロパティ"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtCap As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDbPath As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCrDate As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtTk As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSh As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtShi As System.Windows.Forms.TextBox
    Friend WithEvents txtUri As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtTana As System.Windows.Forms.TextBox
    Friend WithEvents txtBk As System.Windows.Forms.TextBox
    Friend WithEvents txtBun As System.Windows.Forms.TextBox
    Friend WithEvents txtSy As System.Windows.Forms.TextBox
    Friend WithEvents linkErr As System.Windows.Forms.LinkLabel
    Friend WithEvents txtTan As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtBank As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkMsg As System.Windows.Forms.CheckBox
    Friend WithEvents chkSave As System.Windows.Forms.CheckBox
    Friend WithEvents chkMenu As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmbMax As System.Windows.Forms.ComboBox
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cmbKensaku As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cmbBack As System.Windows.Forms.ComboBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents lbCompMsg As System.Windows.Forms.Label
End Class
