<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMT00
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
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.cmdZip = New System.Windows.Forms.Button()
        Me.gbKaisya = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtZip = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtAdr1 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtAdr2 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTel = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtBank = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtShiten = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtKoza = New System.Windows.Forms.TextBox()
        Me.gbZei = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbZeiKub = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbZeiHasu = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtOldDate = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtOldRate = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtOldRate2 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtNewDate = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtNewRate = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtNewRate2 = New System.Windows.Forms.TextBox()
        Me.gbSyori = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cmbKessan = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmbShime = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmbKinHasu = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.cmbZaiHasu = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cmbZaiHyo = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.cmbSuryo = New System.Windows.Forms.ComboBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cmbReki = New System.Windows.Forms.ComboBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtGengo = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.txtRcnv = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(10, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 12)
        Me.Label1.Text = "郵便番号"
        '
        'txtZip
        '
        Me.txtZip.MaxLength = 8
        Me.txtZip.Location = New System.Drawing.Point(100, 20)
        Me.txtZip.Name = "txtZip"
        Me.txtZip.Size = New System.Drawing.Size(80, 19)
        Me.txtZip.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Navy
        Me.Label2.Location = New System.Drawing.Point(10, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 12)
        Me.Label2.Text = "会社名"
        '
        'txtName
        '
        Me.txtName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtName.MaxLength = 50
        Me.txtName.Location = New System.Drawing.Point(100, 45)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(185, 19)
        Me.txtName.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Navy
        Me.Label3.Location = New System.Drawing.Point(10, 73)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 12)
        Me.Label3.Text = "住所１"
        '
        'txtAdr1
        '
        Me.txtAdr1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr1.MaxLength = 50
        Me.txtAdr1.Location = New System.Drawing.Point(100, 70)
        Me.txtAdr1.Name = "txtAdr1"
        Me.txtAdr1.Size = New System.Drawing.Size(185, 19)
        Me.txtAdr1.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Navy
        Me.Label4.Location = New System.Drawing.Point(10, 98)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 12)
        Me.Label4.Text = "住所２"
        '
        'txtAdr2
        '
        Me.txtAdr2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr2.MaxLength = 50
        Me.txtAdr2.Location = New System.Drawing.Point(100, 95)
        Me.txtAdr2.Name = "txtAdr2"
        Me.txtAdr2.Size = New System.Drawing.Size(185, 19)
        Me.txtAdr2.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Navy
        Me.Label5.Location = New System.Drawing.Point(10, 123)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 12)
        Me.Label5.Text = "電話番号"
        '
        'txtTel
        '
        Me.txtTel.MaxLength = 20
        Me.txtTel.Location = New System.Drawing.Point(100, 120)
        Me.txtTel.Name = "txtTel"
        Me.txtTel.Size = New System.Drawing.Size(120, 19)
        Me.txtTel.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Navy
        Me.Label6.Location = New System.Drawing.Point(10, 148)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 12)
        Me.Label6.Text = "振込銀行"
        '
        'txtBank
        '
        Me.txtBank.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBank.MaxLength = 50
        Me.txtBank.Location = New System.Drawing.Point(100, 145)
        Me.txtBank.Name = "txtBank"
        Me.txtBank.Size = New System.Drawing.Size(185, 19)
        Me.txtBank.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Navy
        Me.Label7.Location = New System.Drawing.Point(10, 173)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 12)
        Me.Label7.Text = "支店名"
        '
        'txtShiten
        '
        Me.txtShiten.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtShiten.MaxLength = 50
        Me.txtShiten.Location = New System.Drawing.Point(100, 170)
        Me.txtShiten.Name = "txtShiten"
        Me.txtShiten.Size = New System.Drawing.Size(185, 19)
        Me.txtShiten.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Navy
        Me.Label8.Location = New System.Drawing.Point(10, 198)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 12)
        Me.Label8.Text = "口座番号"
        '
        'txtKoza
        '
        Me.txtKoza.MaxLength = 50
        Me.txtKoza.Location = New System.Drawing.Point(100, 195)
        Me.txtKoza.Name = "txtKoza"
        Me.txtKoza.Size = New System.Drawing.Size(185, 19)
        Me.txtKoza.TabIndex = 7
        '
        'gbKaisya
        '
        Me.gbKaisya.Controls.Add(Me.Label1)
        Me.gbKaisya.Controls.Add(Me.txtZip)
        Me.gbKaisya.Controls.Add(Me.Label2)
        Me.gbKaisya.Controls.Add(Me.txtName)
        Me.gbKaisya.Controls.Add(Me.Label3)
        Me.gbKaisya.Controls.Add(Me.txtAdr1)
        Me.gbKaisya.Controls.Add(Me.Label4)
        Me.gbKaisya.Controls.Add(Me.txtAdr2)
        Me.gbKaisya.Controls.Add(Me.Label5)
        Me.gbKaisya.Controls.Add(Me.txtTel)
        Me.gbKaisya.Controls.Add(Me.Label6)
        Me.gbKaisya.Controls.Add(Me.txtBank)
        Me.gbKaisya.Controls.Add(Me.Label7)
        Me.gbKaisya.Controls.Add(Me.txtShiten)
        Me.gbKaisya.Controls.Add(Me.Label8)
        Me.gbKaisya.Controls.Add(Me.txtKoza)
        Me.gbKaisya.ForeColor = System.Drawing.Color.Navy
        Me.gbKaisya.Location = New System.Drawing.Point(12, 28)
        Me.gbKaisya.Name = "gbKaisya"
        Me.gbKaisya.Size = New System.Drawing.Size(300, 230)
        Me.gbKaisya.TabStop = False
        Me.gbKaisya.Text = "会社情報"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Navy
        Me.Label9.Location = New System.Drawing.Point(10, 23)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 12)
        Me.Label9.Text = "税通知"
        '
        'cmbZeiKub
        '
        Me.cmbZeiKub.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbZeiKub.FormattingEnabled = True
        Me.cmbZeiKub.Location = New System.Drawing.Point(100, 20)
        Me.cmbZeiKub.Name = "cmbZeiKub"
        Me.cmbZeiKub.Size = New System.Drawing.Size(100, 19)
        Me.cmbZeiKub.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Navy
        Me.Label10.Location = New System.Drawing.Point(10, 48)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 12)
        Me.Label10.Text = "税端数処理"
        '
        'cmbZeiHasu
        '
        Me.cmbZeiHasu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbZeiHasu.FormattingEnabled = True
        Me.cmbZeiHasu.Location = New System.Drawing.Point(100, 45)
        Me.cmbZeiHasu.Name = "cmbZeiHasu"
        Me.cmbZeiHasu.Size = New System.Drawing.Size(100, 19)
        Me.cmbZeiHasu.TabIndex = 9
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Navy
        Me.Label11.Location = New System.Drawing.Point(10, 73)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 12)
        Me.Label11.Text = "旧税適用日"
        '
        'txtOldDate
        '
        Me.txtOldDate.MaxLength = 10
        Me.txtOldDate.Location = New System.Drawing.Point(100, 70)
        Me.txtOldDate.Name = "txtOldDate"
        Me.txtOldDate.Size = New System.Drawing.Size(80, 19)
        Me.txtOldDate.TabIndex = 10
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Navy
        Me.Label12.Location = New System.Drawing.Point(10, 98)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(80, 12)
        Me.Label12.Text = "旧税率(%)"
        '
        'txtOldRate
        '
        Me.txtOldRate.MaxLength = 5
        Me.txtOldRate.Location = New System.Drawing.Point(100, 95)
        Me.txtOldRate.Name = "txtOldRate"
        Me.txtOldRate.Size = New System.Drawing.Size(50, 19)
        Me.txtOldRate.TabIndex = 11
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Navy
        Me.Label13.Location = New System.Drawing.Point(10, 123)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 12)
        Me.Label13.Text = "旧税率２(%)"
        '
        'txtOldRate2
        '
        Me.txtOldRate2.MaxLength = 5
        Me.txtOldRate2.Location = New System.Drawing.Point(100, 120)
        Me.txtOldRate2.Name = "txtOldRate2"
        Me.txtOldRate2.Size = New System.Drawing.Size(50, 19)
        Me.txtOldRate2.TabIndex = 12
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Navy
        Me.Label14.Location = New System.Drawing.Point(10, 148)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 12)
        Me.Label14.Text = "現税適用日"
        '
        'txtNewDate
        '
        Me.txtNewDate.MaxLength = 10
        Me.txtNewDate.Location = New System.Drawing.Point(100, 145)
        Me.txtNewDate.Name = "txtNewDate"
        Me.txtNewDate.Size = New System.Drawing.Size(80, 19)
        Me.txtNewDate.TabIndex = 13
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.Navy
        Me.Label15.Location = New System.Drawing.Point(10, 173)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(80, 12)
        Me.Label15.Text = "現税率(%)"
        '
        'txtNewRate
        '
        Me.txtNewRate.MaxLength = 5
        Me.txtNewRate.Location = New System.Drawing.Point(100, 170)
        Me.txtNewRate.Name = "txtNewRate"
        Me.txtNewRate.Size = New System.Drawing.Size(50, 19)
        Me.txtNewRate.TabIndex = 14
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.Color.Navy
        Me.Label16.Location = New System.Drawing.Point(10, 198)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(80, 12)
        Me.Label16.Text = "現税率２(%)"
        '
        'txtNewRate2
        '
        Me.txtNewRate2.MaxLength = 5
        Me.txtNewRate2.Location = New System.Drawing.Point(100, 195)
        Me.txtNewRate2.Name = "txtNewRate2"
        Me.txtNewRate2.Size = New System.Drawing.Size(50, 19)
        Me.txtNewRate2.TabIndex = 15
        '
        'gbZei
        '
        Me.gbZei.Controls.Add(Me.Label9)
        Me.gbZei.Controls.Add(Me.cmbZeiKub)
        Me.gbZei.Controls.Add(Me.Label10)
        Me.gbZei.Controls.Add(Me.cmbZeiHasu)
        Me.gbZei.Controls.Add(Me.Label11)
        Me.gbZei.Controls.Add(Me.txtOldDate)
        Me.gbZei.Controls.Add(Me.Label12)
        Me.gbZei.Controls.Add(Me.txtOldRate)
        Me.gbZei.Controls.Add(Me.Label13)
        Me.gbZei.Controls.Add(Me.txtOldRate2)
        Me.gbZei.Controls.Add(Me.Label14)
        Me.gbZei.Controls.Add(Me.txtNewDate)
        Me.gbZei.Controls.Add(Me.Label15)
        Me.gbZei.Controls.Add(Me.txtNewRate)
        Me.gbZei.Controls.Add(Me.Label16)
        Me.gbZei.Controls.Add(Me.txtNewRate2)
        Me.gbZei.ForeColor = System.Drawing.Color.Navy
        Me.gbZei.Location = New System.Drawing.Point(324, 28)
        Me.gbZei.Name = "gbZei"
        Me.gbZei.Size = New System.Drawing.Size(300, 230)
        Me.gbZei.TabStop = False
        Me.gbZei.Text = "消費税"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.ForeColor = System.Drawing.Color.Navy
        Me.Label17.Location = New System.Drawing.Point(10, 23)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(80, 12)
        Me.Label17.Text = "決算月"
        '
        'cmbKessan
        '
        Me.cmbKessan.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKessan.FormattingEnabled = True
        Me.cmbKessan.Location = New System.Drawing.Point(100, 20)
        Me.cmbKessan.Name = "cmbKessan"
        Me.cmbKessan.Size = New System.Drawing.Size(60, 19)
        Me.cmbKessan.TabIndex = 16
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.ForeColor = System.Drawing.Color.Navy
        Me.Label18.Location = New System.Drawing.Point(10, 46)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(80, 12)
        Me.Label18.Text = "締日"
        '
        'cmbShime
        '
        Me.cmbShime.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShime.FormattingEnabled = True
        Me.cmbShime.Location = New System.Drawing.Point(100, 43)
        Me.cmbShime.Name = "cmbShime"
        Me.cmbShime.Size = New System.Drawing.Size(60, 19)
        Me.cmbShime.TabIndex = 17
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.Navy
        Me.Label19.Location = New System.Drawing.Point(10, 69)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(80, 12)
        Me.Label19.Text = "金額端数処理"
        '
        'cmbKinHasu
        '
        Me.cmbKinHasu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKinHasu.FormattingEnabled = True
        Me.cmbKinHasu.Location = New System.Drawing.Point(100, 66)
        Me.cmbKinHasu.Name = "cmbKinHasu"
        Me.cmbKinHasu.Size = New System.Drawing.Size(100, 19)
        Me.cmbKinHasu.TabIndex = 18
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.Navy
        Me.Label20.Location = New System.Drawing.Point(10, 92)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(80, 12)
        Me.Label20.Text = "在庫端数処理"
        '
        'cmbZaiHasu
        '
        Me.cmbZaiHasu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbZaiHasu.FormattingEnabled = True
        Me.cmbZaiHasu.Location = New System.Drawing.Point(100, 89)
        Me.cmbZaiHasu.Name = "cmbZaiHasu"
        Me.cmbZaiHasu.Size = New System.Drawing.Size(100, 19)
        Me.cmbZaiHasu.TabIndex = 19
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.ForeColor = System.Drawing.Color.Navy
        Me.Label21.Location = New System.Drawing.Point(10, 115)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(80, 12)
        Me.Label21.Text = "在庫評価"
        '
        'cmbZaiHyo
        '
        Me.cmbZaiHyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbZaiHyo.FormattingEnabled = True
        Me.cmbZaiHyo.Location = New System.Drawing.Point(100, 112)
        Me.cmbZaiHyo.Name = "cmbZaiHyo"
        Me.cmbZaiHyo.Size = New System.Drawing.Size(100, 19)
        Me.cmbZaiHyo.TabIndex = 20
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.Color.Navy
        Me.Label22.Location = New System.Drawing.Point(210, 23)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(80, 12)
        Me.Label22.Text = "数量小数桁"
        '
        'cmbSuryo
        '
        Me.cmbSuryo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSuryo.FormattingEnabled = True
        Me.cmbSuryo.Location = New System.Drawing.Point(300, 20)
        Me.cmbSuryo.Name = "cmbSuryo"
        Me.cmbSuryo.Size = New System.Drawing.Size(60, 19)
        Me.cmbSuryo.TabIndex = 21
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.ForeColor = System.Drawing.Color.Navy
        Me.Label23.Location = New System.Drawing.Point(210, 46)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(80, 12)
        Me.Label23.Text = "日付表示"
        '
        'cmbReki
        '
        Me.cmbReki.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReki.FormattingEnabled = True
        Me.cmbReki.Location = New System.Drawing.Point(300, 43)
        Me.cmbReki.Name = "cmbReki"
        Me.cmbReki.Size = New System.Drawing.Size(100, 19)
        Me.cmbReki.TabIndex = 22
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.ForeColor = System.Drawing.Color.Navy
        Me.Label24.Location = New System.Drawing.Point(210, 69)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(80, 12)
        Me.Label24.Text = "元号記号"
        '
        'txtGengo
        '
        Me.txtGengo.MaxLength = 1
        Me.txtGengo.Location = New System.Drawing.Point(300, 66)
        Me.txtGengo.Name = "txtGengo"
        Me.txtGengo.Size = New System.Drawing.Size(30, 19)
        Me.txtGengo.TabIndex = 23
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.ForeColor = System.Drawing.Color.Navy
        Me.Label25.Location = New System.Drawing.Point(210, 92)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(80, 12)
        Me.Label25.Text = "元号基準年"
        '
        'txtRcnv
        '
        Me.txtRcnv.MaxLength = 4
        Me.txtRcnv.Location = New System.Drawing.Point(300, 89)
        Me.txtRcnv.Name = "txtRcnv"
        Me.txtRcnv.Size = New System.Drawing.Size(50, 19)
        Me.txtRcnv.TabIndex = 24
        '
        'gbSyori
        '
        Me.gbSyori.Controls.Add(Me.Label17)
        Me.gbSyori.Controls.Add(Me.cmbKessan)
        Me.gbSyori.Controls.Add(Me.Label18)
        Me.gbSyori.Controls.Add(Me.cmbShime)
        Me.gbSyori.Controls.Add(Me.Label19)
        Me.gbSyori.Controls.Add(Me.cmbKinHasu)
        Me.gbSyori.Controls.Add(Me.Label20)
        Me.gbSyori.Controls.Add(Me.cmbZaiHasu)
        Me.gbSyori.Controls.Add(Me.Label21)
        Me.gbSyori.Controls.Add(Me.cmbZaiHyo)
        Me.gbSyori.Controls.Add(Me.Label22)
        Me.gbSyori.Controls.Add(Me.cmbSuryo)
        Me.gbSyori.Controls.Add(Me.Label23)
        Me.gbSyori.Controls.Add(Me.cmbReki)
        Me.gbSyori.Controls.Add(Me.Label24)
        Me.gbSyori.Controls.Add(Me.txtGengo)
        Me.gbSyori.Controls.Add(Me.Label25)
        Me.gbSyori.Controls.Add(Me.txtRcnv)
        Me.gbSyori.ForeColor = System.Drawing.Color.Navy
        Me.gbSyori.Location = New System.Drawing.Point(12, 264)
        Me.gbSyori.Name = "gbSyori"
        Me.gbSyori.Size = New System.Drawing.Size(612, 140)
        Me.gbSyori.TabStop = False
        Me.gbSyori.Text = "処理設定"
        '
        'cmdZip
        '
        Me.cmdZip.Location = New System.Drawing.Point(474, 410)
        Me.cmdZip.Name = "cmdZip"
        Me.cmdZip.Size = New System.Drawing.Size(150, 23)
        Me.cmdZip.TabIndex = 25
        Me.cmdZip.Text = "郵便番号データ作成"
        Me.cmdZip.UseVisualStyleBackColor = True
        '
        'ToolStrip
        '
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(636, 25)
        Me.ToolStrip.TabIndex = 40
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'frmMT00
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(636, 442)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.gbKaisya)
        Me.Controls.Add(Me.gbZei)
        Me.Controls.Add(Me.gbSyori)
        Me.Controls.Add(Me.cmdZip)
        Me.MaximizeBox = False
        Me.Name = "frmMT00"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "基本設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents cmdZip As System.Windows.Forms.Button
    Friend WithEvents gbKaisya As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtZip As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtAdr1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtAdr2 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtTel As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtBank As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtShiten As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtKoza As System.Windows.Forms.TextBox
    Friend WithEvents gbZei As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbZeiKub As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cmbZeiHasu As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtOldDate As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtOldRate As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtOldRate2 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtNewDate As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtNewRate As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtNewRate2 As System.Windows.Forms.TextBox
    Friend WithEvents gbSyori As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents cmbKessan As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents cmbShime As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents cmbKinHasu As System.Windows.Forms.ComboBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents cmbZaiHasu As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cmbZaiHyo As System.Windows.Forms.ComboBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents cmbSuryo As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cmbReki As System.Windows.Forms.ComboBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtGengo As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents txtRcnv As System.Windows.Forms.TextBox
End Class
