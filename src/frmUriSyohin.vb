Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmUriSyohin
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must finish before Load runs, because Load reads and disables cmbScode,
    ''' cmbEcode and chkBun and passes cmbNen and cmbMonth on by reference to their setup routines.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components stays Nothing when the designer added no components. When disposing is
            ' False, managed objects are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Finally makes the base Dispose run even if disposing the components throws.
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkAll = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbEcode = New System.Windows.Forms.ComboBox
        Me.cmbScode = New System.Windows.Forms.ComboBox
        Me.uriSyPage = New System.Windows.Forms.TabControl
        Me.uriPage = New System.Windows.Forms.TabPage
        Me.syView = New System.Windows.Forms.ListView
        Me.tkSyPage = New System.Windows.Forms.TabPage
        Me.tk_meisai = New System.Windows.Forms.ListView
        Me.tk_header = New System.Windows.Forms.ListView
        Me.sytkPage = New System.Windows.Forms.TabPage
        Me.sy_meisai = New System.Windows.Forms.ListView
        Me.sy_header = New System.Windows.Forms.ListView
        Me.chkBun = New System.Windows.Forms.CheckBox
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.uriSyPage.SuspendLayout()
        Me.uriPage.SuspendLayout()
        Me.tkSyPage.SuspendLayout()
        Me.sytkPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cmbMonth)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cmbNen)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox1.Location = New System.Drawing.Point(14, 25)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(163, 47)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "処理年月"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(139, 21)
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
        Me.cmbMonth.Location = New System.Drawing.Point(94, 17)
        Me.cmbMonth.Name = "cmbMonth"
        Me.cmbMonth.Size = New System.Drawing.Size(38, 20)
        Me.cmbMonth.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(71, 21)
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
        Me.cmbNen.Location = New System.Drawing.Point(12, 17)
        Me.cmbNen.Name = "cmbNen"
        Me.cmbNen.Size = New System.Drawing.Size(53, 20)
        Me.cmbNen.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkAll)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cmbEcode)
        Me.GroupBox2.Controls.Add(Me.cmbScode)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(183, 27)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(444, 45)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "範囲指定"
        '
        'chkAll
        '
        Me.chkAll.AutoSize = True
        Me.chkAll.Location = New System.Drawing.Point(12, 20)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(45, 16)
        Me.chkAll.TabIndex = 10
        Me.chkAll.Text = "全て"
        Me.chkAll.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(237, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 12)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "～"
        '
        'cmbEcode
        '
        Me.cmbEcode.DropDownHeight = 88
        Me.cmbEcode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEcode.FormattingEnabled = True
        Me.cmbEcode.IntegralHeight = False
        Me.cmbEcode.Location = New System.Drawing.Point(260, 17)
        Me.cmbEcode.Name = "cmbEcode"
        Me.cmbEcode.Size = New System.Drawing.Size(168, 20)
        Me.cmbEcode.TabIndex = 9
        '
        'cmbScode
        '
        Me.cmbScode.DropDownHeight = 88
        Me.cmbScode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbScode.FormattingEnabled = True
        Me.cmbScode.IntegralHeight = False
        Me.cmbScode.Location = New System.Drawing.Point(63, 17)
        Me.cmbScode.Name = "cmbScode"
        Me.cmbScode.Size = New System.Drawing.Size(168, 20)
        Me.cmbScode.TabIndex = 8
        '
        'uriSyPage
        '
        Me.uriSyPage.Controls.Add(Me.uriPage)
        Me.uriSyPage.Controls.Add(Me.tkSyPage)
        Me.uriSyPage.Controls.Add(Me.sytkPage)
        Me.uriSyPage.Location = New System.Drawing.Point(12, 78)
        Me.uriSyPage.Name = "uriSyPage"
        Me.uriSyPage.SelectedIndex = 0
        Me.uriSyPage.Size = New System.Drawing.Size(769, 393)
        Me.uriSyPage.TabIndex = 12
        '
        'uriPage
        '
        Me.uriPage.BackColor = System.Drawing.SystemColors.Control
        Me.uriPage.Controls.Add(Me.syView)
        Me.uriPage.Location = New System.Drawing.Point(4, 22)
        Me.uriPage.Name = "uriPage"
        Me.uriPage.Padding = New System.Windows.Forms.Padding(3)
        Me.uriPage.Size = New System.Drawing.Size(761, 367)
        Me.uriPage.TabIndex = 0
        Me.uriPage.Text = "商品売上管理表"
        '
        'syView
        '
        Me.syView.Location = New System.Drawing.Point(6, 6)
        Me.syView.Name = "syView"
        Me.syView.Size = New System.Drawing.Size(645, 348)
        Me.syView.TabIndex = 1
        Me.syView.UseCompatibleStateImageBehavior = False
        '
        'tkSyPage
        '
        Me.tkSyPage.BackColor = System.Drawing.SystemColors.Control
        Me.tkSyPage.Controls.Add(Me.tk_meisai)
        Me.tkSyPage.Controls.Add(Me.tk_header)
        Me.tkSyPage.Location = New System.Drawing.Point(4, 22)
        Me.tkSyPage.Name = "tkSyPage"
        Me.tkSyPage.Padding = New System.Windows.Forms.Padding(3)
        Me.tkSyPage.Size = New System.Drawing.Size(761, 367)
        Me.tkSyPage.TabIndex = 1
        Me.tkSyPage.Text = "得意先別商品台帳"
        '
        'tk_meisai
        '
        Me.tk_meisai.Location = New System.Drawing.Point(6, 119)
        Me.tk_meisai.Name = "tk_meisai"
        Me.tk_meisai.Size = New System.Drawing.Size(735, 219)
        Me.tk_meisai.TabIndex = 5
        Me.tk_meisai.UseCompatibleStateImageBehavior = False
        '
        'tk_header
        '
        Me.tk_header.Location = New System.Drawing.Point(6, 6)
        Me.tk_header.Name = "tk_header"
        Me.tk_header.Size = New System.Drawing.Size(735, 107)
        Me.tk_header.TabIndex = 3
        Me.tk_header.UseCompatibleStateImageBehavior = False
        '
        'sytkPage
        '
        Me.sytkPage.BackColor = System.Drawing.SystemColors.Control
        Me.sytkPage.Controls.Add(Me.sy_meisai)
        Me.sytkPage.Controls.Add(Me.sy_header)
        Me.sytkPage.Location = New System.Drawing.Point(4, 22)
        Me.sytkPage.Name = "sytkPage"
        Me.sytkPage.Padding = New System.Windows.Forms.Padding(3)
        Me.sytkPage.Size = New System.Drawing.Size(761, 367)
        Me.sytkPage.TabIndex = 2
        Me.sytkPage.Text = "商品別得意先台帳"
        '
        'sy_meisai
        '
        Me.sy_meisai.Location = New System.Drawing.Point(6, 119)
        Me.sy_meisai.Name = "sy_meisai"
        Me.sy_meisai.Size = New System.Drawing.Size(735, 219)
        Me.sy_meisai.TabIndex = 4
        Me.sy_meisai.UseCompatibleStateImageBehavior = False
        '
        'sy_header
        '
        Me.sy_header.Location = New System.Drawing.Point(6, 6)
        Me.sy_header.Name = "sy_header"
        Me.sy_header.Size = New System.Drawing.Size(735, 107)
        Me.sy_header.TabIndex = 2
        Me.sy_header.UseCompatibleStateImageBehavior = False
        '
        'chkBun
        '
        Me.chkBun.AutoSize = True
        Me.chkBun.Location = New System.Drawing.Point(643, 44)
        Me.chkBun.Name = "chkBun"
        Me.chkBun.Size = New System.Drawing.Size(81, 16)
        Me.chkBun.TabIndex = 14
        Me.chkBun.Text = "分類を印刷"
        Me.chkBun.UseVisualStyleBackColor = True
        '
        'ToolStrip
        '
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(786, 25)
        Me.ToolStrip.TabIndex = 42
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'frmUriSyohin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(786, 476)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.chkBun)
        Me.Controls.Add(Me.uriSyPage)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.Name = "frmUriSyohin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "商品売上管理表"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.uriSyPage.ResumeLayout(False)
        Me.uriPage.ResumeLayout(False)
        Me.tkSyPage.ResumeLayout(False)
        Me.sytkPage.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls; assigning a new control to one of
    ''' these fields moves its handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbNen As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbEcode As System.Windows.Forms.ComboBox
    Friend WithEvents cmbScode As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The tab control holds three pages: uriPage with the single list syView, and tkSyPage and
    ''' sytkPage, which each stack a header list (height 107) above a detail list that starts at y =
    ''' 119.
    ''' </summary>
    Friend WithEvents uriSyPage As System.Windows.Forms.TabControl
    Friend WithEvents uriPage As System.Windows.Forms.TabPage
    Friend WithEvents syView As System.Windows.Forms.ListView
    Friend WithEvents tkSyPage As System.Windows.Forms.TabPage
    Friend WithEvents sytkPage As System.Windows.Forms.TabPage
    Friend WithEvents sy_meisai As System.Windows.Forms.ListView
    Friend WithEvents sy_header As System.Windows.Forms.ListView
    Friend WithEvents tk_meisai As System.Windows.Forms.ListView
    Friend WithEvents tk_header As System.Windows.Forms.ListView
    Friend WithEvents chkBun As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip

    '仕入科目のArrayList
    Private FT10ArrayList As New ArrayList

    '売上科目のArrayList
    Private FS30ArrayList As New ArrayList '売上
    ''' <summary>
    ''' Load does not fill any of these lists, so they start empty with each new form.
    ''' </summary>
    Private FS40ArrayList As New ArrayList '返品
    Private FS50ArrayList As New ArrayList '値引

    '前期繰越科目のArrayList
    Private FT47ArrayList As New ArrayList

    '印刷時のデータ数
    Private intDataCnt As Integer = 0

    '印刷処理関連の変数
    '印刷で使用するオブジェクト
    Dim prtDoc As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' Like prtDoc, these print objects are declared without New, so they stay Nothing until
    ''' assigned; Load leaves them unset.
    ''' </summary>
    Dim prtFont As Font
    Dim prtObj As Graphics     'イメージオブジェクト
    Dim prtView As PrintPreviewDialog

    ''' <summary>
    ''' These items are created by field initializers in the constructor, so they already exist when
    ''' Load passes the toolbar to toolStripMenuSet and later changes their Enabled state.
    ''' </summary>
    Dim toolStripItemSearch As New System.Windows.Forms.ToolStripButton() '検索
    ''' <summary>
    ''' Load disables this drop-down button itself, not toolStripItemPrint or
    ''' toolStripItemPrintPreView.
    ''' </summary>
    Dim toolStripDropDownPrint As New System.Windows.Forms.ToolStripDropDownButton() '印刷
    Dim toolStripItemPrint As New System.Windows.Forms.ToolStripMenuItem() '印刷
    Dim toolStripItemPrintPreView As New System.Windows.Forms.ToolStripMenuItem() '印刷プレビュー
    Dim toolStripItemExcel As New System.Windows.Forms.ToolStripButton() 'Excel
    Dim toolStripSep As New System.Windows.Forms.ToolStripSeparator() 'セパレータ
    Dim toolStripItemEnd As New System.Windows.Forms.ToolStripButton() '終了

    ''' <summary>
    ''' The FixedSingle border set here, together with the designer's MaximizeBox = False, keeps the
    ''' client area at 786 by 476. The toolbar is built before any list or date setup, so its
    ''' buttons exist even when a later step fails.
    ''' </summary>
    Private Sub frmUriSyohin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any exception during Load is passed to errProc with its full text instead of being
        ' rethrown.
        Try

            'サイズ変更の禁止
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

            'ツールバー生成
            toolStripMenuSet(Me.ToolStrip)

            '処理年月を設定-----------------------
            If viewInt() = True Then
                ' cmbNen goes to setNen and cmbMonth to setMdate. Both are DropDownList combos in
                ' the designer, so only entries in their lists can be selected.
                If setNen(cmbNen, Nothing, False, False) = True Then    '年
                    If setMdate(cmbMonth, Nothing, False) = True Then  '月
                        ' Each setup step runs only if the previous one returned True, so a
                        ' failure stops the later steps and errProc reports the step that failed.
                        ' The range controls and print/Excel buttons stay in their designer state
                        ' in that case.
                        If StartEndSet() = True Then

                            '[得意先別商品台帳][商品別得意先台帳]の初期設定は全て
                            cmbScode.Enabled = False
                            ' Both ends of the code range are disabled together, so neither can be
                            ' picked on its own at startup.
                            cmbEcode.Enabled = False
                            ' chkAll is not touched here. It stays enabled and is the only control
                            ' in the range group the user can change at startup.
                            chkBun.Enabled = False

                            'プリンターの接続が行われていない場合印刷の初期設定はFalse
                            toolStripDropDownPrint.Enabled = False
                            ' Excel export starts disabled along with printing, and nothing in
                            ' this method enables either.
                            toolStripItemExcel.Enabled = False

                        Else
                            Call errProc("frmUriSyohin-Load", "スタートエンド設定に失敗しました。")
                        End If
                    Else
                        Call errProc("frmUriSyohin-Load", "処理日付設定に失敗しました。")
                    End If
                Else
                    ' This message is the same as the one for setMdate, so the text alone does not
                    ' show whether the year or the month setup failed.
                    Call errProc("frmUriSyohin-Load", "処理日付設定に失敗しました。")
                End If
            Else
                ' If viewInt fails, none of the date or range setup runs, and the toolbar keeps
                ' the state toolStripMenuSet gave it.
                Call errProc("frmUriSyohin-Load", "リストビュー設定に失敗しました。")
            End If

        Catch ex As Exception
            ' ex.ToString passes the exception type, message and stack trace, not just the
            ' message. The context string is the same as in the step failures above, so only the
            ' text shows which kind of error happened.
            Call errProc("frmUriSyohin-Load", ex.ToString)
        End Try

    End Sub
End Class
