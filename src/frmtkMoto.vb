<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmtkMoto
    Inherits System.Windows.Forms.Form

    'FT10検索データ格納用配列
    Private FT10ArrayList As New ArrayList
    Private FT10Edit As New ArrayList
    'FS50検索データ格納用配列
    Private FS50ArrayList As New ArrayList

#Region " ToolStripMenuItemイベント "
    '検索
    Private toolStripItemSearch As New ToolStripButton
    '印刷
    Private toolStripDropDownPrint As New ToolStripDropDownButton
    Private toolStripItemPrint As New ToolStripMenuItem
    Private toolStripItemPrintPreView As New ToolStripMenuItem
    'エクセル
    Private toolStripItemExcel As New ToolStripButton
    '区切り線
    Private toolStripSep As New ToolStripSeparator
    '終了
    Private toolStripItemEnd As New ToolStripButton
#End Region

    ''' <summary>
    ''' Only builds the controls here; the combos stay empty and the ToolStrip stays unconfigured
    ''' until the Load event runs its setup chain.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes sure the base Dispose still runs, disposing the child controls, even
        ' if disposing the components container throws.
        Try
            ' InitializeComponent never assigns components, so it stays Nothing and this branch is
            ' skipped unless something else fills it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.uri_header = New System.Windows.Forms.ListView
        Me.uri_meisai = New System.Windows.Forms.ListView
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkAll = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbEcode = New System.Windows.Forms.ComboBox
        Me.cmbScode = New System.Windows.Forms.ComboBox
        Me.chkDenZei = New System.Windows.Forms.CheckBox
        Me.chkKaipage = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkKikan = New System.Windows.Forms.CheckBox
        Me.cmbtoMonth = New System.Windows.Forms.ComboBox
        Me.cmbtoNen = New System.Windows.Forms.ComboBox
        Me.cmbMonth = New System.Windows.Forms.ComboBox
        Me.cmbNen = New System.Windows.Forms.ComboBox
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'uri_header
        '
        Me.uri_header.Location = New System.Drawing.Point(6, 112)
        Me.uri_header.Name = "uri_header"
        Me.uri_header.Size = New System.Drawing.Size(727, 107)
        Me.uri_header.TabIndex = 0
        Me.uri_header.UseCompatibleStateImageBehavior = False
        '
        'uri_meisai
        '
        Me.uri_meisai.Location = New System.Drawing.Point(6, 225)
        Me.uri_meisai.Name = "uri_meisai"
        Me.uri_meisai.Size = New System.Drawing.Size(727, 267)
        Me.uri_meisai.TabIndex = 9
        Me.uri_meisai.UseCompatibleStateImageBehavior = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkAll)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cmbEcode)
        Me.GroupBox2.Controls.Add(Me.cmbScode)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(256, 33)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(499, 45)
        Me.GroupBox2.TabIndex = 10
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "範囲指定"
        '
        'chkAll
        '
        Me.chkAll.AutoSize = True
        Me.chkAll.Location = New System.Drawing.Point(4, 20)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(45, 16)
        Me.chkAll.TabIndex = 10
        Me.chkAll.Text = "全て"
        Me.chkAll.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(258, 21)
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
        Me.cmbEcode.Location = New System.Drawing.Point(281, 17)
        Me.cmbEcode.Name = "cmbEcode"
        Me.cmbEcode.Size = New System.Drawing.Size(202, 20)
        Me.cmbEcode.TabIndex = 9
        '
        'cmbScode
        '
        Me.cmbScode.DropDownHeight = 88
        Me.cmbScode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbScode.FormattingEnabled = True
        Me.cmbScode.IntegralHeight = False
        Me.cmbScode.Location = New System.Drawing.Point(50, 17)
        Me.cmbScode.Name = "cmbScode"
        Me.cmbScode.Size = New System.Drawing.Size(202, 20)
        Me.cmbScode.TabIndex = 8
        '
        'chkDenZei
        '
        Me.chkDenZei.AutoSize = True
        Me.chkDenZei.Location = New System.Drawing.Point(260, 84)
        Me.chkDenZei.Name = "chkDenZei"
        Me.chkDenZei.Size = New System.Drawing.Size(129, 16)
        Me.chkDenZei.TabIndex = 12
        Me.chkDenZei.Text = "印刷時消費税を印刷"
        Me.chkDenZei.UseVisualStyleBackColor = True
        '
        'chkKaipage
        '
        Me.chkKaipage.AutoSize = True
        Me.chkKaipage.Location = New System.Drawing.Point(395, 84)
        Me.chkKaipage.Name = "chkKaipage"
        Me.chkKaipage.Size = New System.Drawing.Size(136, 16)
        Me.chkKaipage.TabIndex = 13
        Me.chkKaipage.Text = "印刷時月毎改頁を行う"
        Me.chkKaipage.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.chkKikan)
        Me.GroupBox1.Controls.Add(Me.cmbtoMonth)
        Me.GroupBox1.Controls.Add(Me.cmbtoNen)
        Me.GroupBox1.Controls.Add(Me.cmbMonth)
        Me.GroupBox1.Controls.Add(Me.cmbNen)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox1.Location = New System.Drawing.Point(6, 33)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(244, 73)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "年月指定"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(132, 46)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 12)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "月迄"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(65, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(17, 12)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "年"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(132, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 12)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "月"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(65, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "年"
        '
        'chkKikan
        '
        Me.chkKikan.AutoSize = True
        Me.chkKikan.ForeColor = System.Drawing.Color.Black
        Me.chkKikan.Location = New System.Drawing.Point(155, 19)
        Me.chkKikan.Name = "chkKikan"
        Me.chkKikan.Size = New System.Drawing.Size(72, 16)
        Me.chkKikan.TabIndex = 12
        Me.chkKikan.Text = "期間指定"
        Me.chkKikan.UseVisualStyleBackColor = True
        '
        'cmbtoMonth
        '
        Me.cmbtoMonth.DropDownHeight = 88
        Me.cmbtoMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbtoMonth.FormattingEnabled = True
        Me.cmbtoMonth.IntegralHeight = False
        Me.cmbtoMonth.Location = New System.Drawing.Point(88, 43)
        Me.cmbtoMonth.Name = "cmbtoMonth"
        Me.cmbtoMonth.Size = New System.Drawing.Size(38, 20)
        Me.cmbtoMonth.TabIndex = 4
        '
        'cmbtoNen
        '
        Me.cmbtoNen.DropDownHeight = 88
        Me.cmbtoNen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbtoNen.FormattingEnabled = True
        Me.cmbtoNen.IntegralHeight = False
        Me.cmbtoNen.Location = New System.Drawing.Point(6, 43)
        Me.cmbtoNen.Name = "cmbtoNen"
        Me.cmbtoNen.Size = New System.Drawing.Size(53, 20)
        Me.cmbtoNen.TabIndex = 3
        '
        'cmbMonth
        '
        Me.cmbMonth.DropDownHeight = 88
        Me.cmbMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMonth.FormattingEnabled = True
        Me.cmbMonth.IntegralHeight = False
        Me.cmbMonth.Location = New System.Drawing.Point(88, 17)
        Me.cmbMonth.Name = "cmbMonth"
        Me.cmbMonth.Size = New System.Drawing.Size(38, 20)
        Me.cmbMonth.TabIndex = 2
        '
        'cmbNen
        '
        Me.cmbNen.DropDownHeight = 88
        Me.cmbNen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNen.FormattingEnabled = True
        Me.cmbNen.IntegralHeight = False
        Me.cmbNen.Location = New System.Drawing.Point(6, 17)
        Me.cmbNen.Name = "cmbNen"
        Me.cmbNen.Size = New System.Drawing.Size(53, 20)
        Me.cmbNen.TabIndex = 1
        '
        'ToolStrip
        '
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(777, 25)
        Me.ToolStrip.TabIndex = 42
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'frmtkMoto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(777, 505)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chkKaipage)
        Me.Controls.Add(Me.chkDenZei)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.uri_meisai)
        Me.Controls.Add(Me.uri_header)
        Me.MaximizeBox = False
        Me.Name = "frmtkMoto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "得意先元帳"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' WithEvents is required so that the Handles clauses below can bind to these controls.
    ''' </summary>
    Friend WithEvents uri_header As System.Windows.Forms.ListView
    Friend WithEvents uri_meisai As System.Windows.Forms.ListView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbEcode As System.Windows.Forms.ComboBox
    Friend WithEvents cmbScode As System.Windows.Forms.ComboBox
    Friend WithEvents chkDenZei As System.Windows.Forms.CheckBox
    Friend WithEvents chkKaipage As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkKikan As System.Windows.Forms.CheckBox
    Friend WithEvents cmbtoMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbtoNen As System.Windows.Forms.ComboBox
    Friend WithEvents cmbMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbNen As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' This is the bar handed to toolStripMenuSet when the form loads.
    ''' </summary>
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip

#Region " フォームロードイベント "
    ''' <summary>
    ''' Each setup step runs only after the previous one returns True. The first failure reports
    ''' itself and stops, leaving the remaining controls as the designer built them.
    ''' </summary>
    Private Sub frmtkMoto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The whole setup chain sits in one Try, so an exception thrown by any helper ends setup
        ' at that point, just as a False return does.
        Try

            '幅変更禁止
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            '上部メニュー設定
            Call toolStripMenuSet(Me.ToolStrip)

            'リストビューの設定
            If viewInt() = True Then

                '年月日設定(初期セット・条件)
                If setNen(Me.cmbNen, Nothing, False, False) = True Then
                    '月設定
                    If setMdate(Me.cmbMonth, Nothing, False) = True Then
                        '年月日設定(初期セット・条件)
                        If setNen(Me.cmbtoNen, Nothing, False, False) = True Then
                            '月設定
                            If setMdate(Me.cmbtoMonth, Nothing, False) = True Then
                                'スタートエンド設定
                                If StartEndSet() = True Then
                                    ' The form opens in single-month mode, so the range-end combos
                                    ' stay off to match chkKikan being unchecked.
                                    cmbtoNen.Enabled = False
                                    cmbtoMonth.Enabled = False
                                    ' Setting Checked in code does not raise chkAll.Click, so the
                                    ' code range combos have to be disabled by hand on the next
                                    ' lines.
                                    Me.chkAll.Checked = True
                                    Me.cmbScode.Enabled = False
                                    Me.cmbEcode.Enabled = False
                                    ' Both print options stay disabled from load onward, and
                                    ' nothing in this class turns them back on.
                                    Me.chkDenZei.Enabled = False
                                    Me.chkKaipage.Enabled = False

                                    ' Print and Excel start disabled, and nothing in this class
                                    ' turns them back on.
                                    Me.toolStripDropDownPrint.Enabled = False
                                    Me.toolStripItemExcel.Enabled = False


                                Else
                                    ' Each failing step reports under the same "frmtkMoto-Load"
                                    ' context; only the message text tells the steps apart.
                                    Call errProc("frmtkMoto-Load", "スタートエンド設定に失敗しました。")
                                    ' Leaving here keeps the form open with the combo range
                                    ' settings and the toolbar button states left as they were
                                    ' before this step.
                                    Exit Sub
                                End If

                            Else
                                ' The four year and month steps share one message, so the report
                                ' does not say which of cmbNen, cmbMonth, cmbtoNen or cmbtoMonth
                                ' failed to fill.
                                Call errProc("frmtkMoto-Load", "処理日付設定に失敗しました。")
                                Exit Sub
                            End If
                        Else
                            Call errProc("frmtkMoto-Load", "処理日付設定に失敗しました。")
                            Exit Sub
                        End If

                    Else
                        Call errProc("frmtkMoto-Load", "処理日付設定に失敗しました。")
                        Exit Sub
                    End If
                Else
                    Call errProc("frmtkMoto-Load", "処理日付設定に失敗しました。")
                    Exit Sub
                End If

            Else
                ' If viewInt fails, none of the date combos are filled and the form is left with
                ' empty drop-downs.
                Call errProc("frmtkMoto-Load", "リストビュー設定に失敗しました。")
                Exit Sub
            End If

        Catch ex As Exception
            ' Any exception during setup goes to errProc with the full exception text, not just
            ' the message.
            Call errProc("frmtkMoto-Load", ex.ToString)
            Exit Sub
        End Try
    End Sub
#End Region

#Region " 全てチェックイベント"
    ''' <summary>
    ''' The code range combos are enabled only while "all customers" is unchecked.
    ''' </summary>
    Private Sub chkAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.Click
        Try
            ' Click is raised after the box has already toggled, so Checked holds the new state;
            ' for example, a user unchecking "全て" sees Checked = False and both code combos become
            ' enabled.
            If Me.chkAll.Checked = True Then
                Me.cmbScode.Enabled = False
                Me.cmbEcode.Enabled = False
            Else
                Me.cmbScode.Enabled = True
                Me.cmbEcode.Enabled = True
            End If

        Catch ex As Exception
            Call errProc("frmtkMoto-chkAll_Click", ex.ToString)
            Exit Sub
        End Try
    End Sub
#End Region

#Region " 期間指定チェックイベント "
    ''' <summary>
    ''' The range-end year and month are enabled only while period mode is checked.
    ''' </summary>
    Private Sub chkKikan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKikan.Click
        Try
            ' As with chkAll, Checked already reflects the user's click here, so checking "期間指定"
            ' enables the end year and end month together.
            If Me.chkKikan.Checked = True Then
                cmbtoNen.Enabled = True
                cmbtoMonth.Enabled = True
            Else
                cmbtoNen.Enabled = False
                cmbtoMonth.Enabled = False
            End If
        Catch ex As Exception
            Call errProc("frmtkMoto-chkKikan_Click", ex.ToString)
            Exit Sub
        End Try
    End Sub
#End Region

#Region " 検索処理 "
    ''' <summary>
    ''' There is no Handles clause, so this runs only if it is attached to a toolstrip item with
    ''' AddHandler.
    ''' </summary>
    Private Sub toolstripSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Starts as Nothing so that, if startEndCheck throws, the Catch path runs without a stale
        ' message.
        Dim errMSG As String = Nothing

        Try

            '年月日入力チェック
            errMSG = startEndCheck()

            ' Comparing a String to Nothing with "=" treats Nothing as an empty string, so an
            ' empty message from startEndCheck also counts as valid input.
            If errMSG = Nothing Then
                ' Focus moves to the header list before the lists are filled.
                Me.uri_header.Focus()

                'データ表示
                If dataDisp() = False Then
                    ' A False result from dataDisp is reported with a fixed message, while an
                    ' exception inside it is reported by the Catch below with its full text.
                    Call errProc("frmtkMoto-toolstripSearch_Click", "検索処理に失敗しました。")
                    Exit Sub
                End If

            Else
                '処理終了
                MsgBox(errMSG, MsgBoxStyle.Exclamation, "得意先元帳")
                ' When validation fails, no search runs, so both list views keep whatever they
                ' showed before.
                Exit Sub
            End If


        Catch ex As Exception
            Call errProc("frmtkMoto-toolstripSearch_Click", ex.ToString)
            Exit Sub
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' There is no Handles clause, so this runs only if it is attached to a print menu item with
    ''' AddHandler.
    ''' </summary>
    Private Sub toolstripPrintPut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' MsgBox returns a MsgBoxResult, and storing it in this String variable converts it before
        ' it is compared with vbYes.
        Dim intRet As String = Nothing

        Try

            ' Answering No skips the whole print step with no message.
            intRet = MsgBox("得意先元帳印刷を開始します", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "得意先元帳")
            ' The comparisons run left to right: the reply is first compared with vbYes, and that
            ' Boolean result is then compared with True.
            If intRet = vbYes = True Then

                ' This prints whatever FT10ArrayList holds at the moment. The list starts empty
                ' and is never cleared here.
                If uriMotoPrint(FT10ArrayList, False) = False Then
                    ' A False return from uriMotoPrint is reported with a fixed message, while
                    ' exceptions go to the Catch below with their full text.
                    Call errProc("frmtkMoto-toolstripPrintPut_Click,", "得意先元帳印刷に失敗しました")
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            ' Exceptions thrown while asking or printing are reported here with the full exception
            ' text, and nothing is retried.
            Call errProc("frmtkMoto-toolstripPrintPut_Click", ex.ToString)
            Exit Sub
        End Try
    End Sub
End Class
