' Shows a two-tab list of rows from table FS50: the first tab holds rows whose FS50260 is not '1'
' and the second holds rows where it is '1'. Rows are filtered by the bill type chosen in cmbTeg
' and sorted by whichever radio button is checked. Each search or sort change goes through
' dataDisp, which builds the query in GetDispData, fills tegArray through FETCHCLS.fetchMei and
' renders the result with tegDispFunc. The print and Excel commands are enabled only after a
' successful fetch, and menuEnabled reapplies that rule from the visible tab's item count whenever
' tabs are switched. Print, preview and Excel each ask for confirmation first and report failures
' through errProc.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTegPRT
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tgTab As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbTeg As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents opTk As System.Windows.Forms.RadioButton
    Friend WithEvents opDay As System.Windows.Forms.RadioButton
    Friend WithEvents mkView As System.Windows.Forms.ListView
    Friend WithEvents ksView As System.Windows.Forms.ListView

    '変数定義
    Dim tegArray As New ArrayList       'データ格納用配列
    ''' <summary>
    ''' The print and preview handlers use prtDoc and prtView only after intPrint returns True, so
    ''' that call must always come first.
    ''' </summary>
    Dim prtDoc As System.Drawing.Printing.PrintDocument    '印刷オブジェクト
    Dim prtFont As System.Drawing.Font      '印刷フォント
    Dim prtObj As System.Drawing.Graphics   '印刷イメージ定義
    Dim prtView As System.Windows.Forms.PrintPreviewDialog  'プリントプレビュー
    Dim toolStripItemSearch As New ToolStripButton '「検索」ボタンをToolStripに追加
    ''' <summary>
    ''' The print drop-down and the Excel button are the two items whose Enabled state dataDisp and
    ''' menuEnabled always switch together.
    ''' </summary>
    Dim toolStripDropDownPrint As New ToolStripDropDownButton '「印刷」ドロップダウンボタンをToolStripに追加
    Dim toolStripItemPrint As New ToolStripMenuItem '「印刷」ドロップダウンボタンの中にある「印刷」メニュー
    Dim toolStripItemPrintPreView As New ToolStripMenuItem '「印刷」ドロップダウンボタンの中にある「印刷プレビュー」メニュー
    Dim toolStripItemExcel As New ToolStripButton '「Excel」ボタンをToolStripに追加
    Dim toolStripSep As New ToolStripSeparator 'セパレータをToolStripに追加
    Dim toolStripItemEnd As New ToolStripButton '「閉じる」ボタンをToolStripに追加

    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes the base form dispose even if releasing components throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.tgTab = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.mkView = New System.Windows.Forms.ListView()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.ksView = New System.Windows.Forms.ListView()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cmbTeg = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.opTk = New System.Windows.Forms.RadioButton()
        Me.opDay = New System.Windows.Forms.RadioButton()
        Me.tgTab.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tgTab
        '
        Me.tgTab.Controls.Add(Me.TabPage1)
        Me.tgTab.Controls.Add(Me.TabPage2)
        Me.tgTab.Location = New System.Drawing.Point(6, 82)
        Me.tgTab.Name = "tgTab"
        Me.tgTab.SelectedIndex = 0
        Me.tgTab.Size = New System.Drawing.Size(683, 393)
        Me.tgTab.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.mkView)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(675, 367)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "未決済手形一覧"
        '
        'mkView
        '
        Me.mkView.Location = New System.Drawing.Point(6, 8)
        Me.mkView.Name = "mkView"
        Me.mkView.Size = New System.Drawing.Size(625, 348)
        Me.mkView.TabIndex = 2
        Me.mkView.UseCompatibleStateImageBehavior = False
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.ksView)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(675, 367)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "決済手形一覧"
        '
        'ksView
        '
        Me.ksView.Location = New System.Drawing.Point(6, 8)
        Me.ksView.Name = "ksView"
        Me.ksView.Size = New System.Drawing.Size(173, 348)
        Me.ksView.TabIndex = 2
        Me.ksView.UseCompatibleStateImageBehavior = False
        '
        'ToolStrip
        '
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(701, 25)
        Me.ToolStrip.TabIndex = 43
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cmbTeg)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox1.Location = New System.Drawing.Point(16, 28)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(134, 42)
        Me.GroupBox1.TabIndex = 44
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "手形種別"
        '
        'cmbTeg
        '
        Me.cmbTeg.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTeg.FormattingEnabled = True
        Me.cmbTeg.Location = New System.Drawing.Point(20, 16)
        Me.cmbTeg.Name = "cmbTeg"
        Me.cmbTeg.Size = New System.Drawing.Size(91, 20)
        Me.cmbTeg.TabIndex = 45
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.opTk)
        Me.GroupBox2.Controls.Add(Me.opDay)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox2.Location = New System.Drawing.Point(177, 28)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(187, 42)
        Me.GroupBox2.TabIndex = 45
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "並び替え方法"
        '
        'opTk
        '
        Me.opTk.AutoSize = True
        Me.opTk.ForeColor = System.Drawing.Color.Black
        Me.opTk.Location = New System.Drawing.Point(97, 18)
        Me.opTk.Name = "opTk"
        Me.opTk.Size = New System.Drawing.Size(71, 16)
        Me.opTk.TabIndex = 46
        Me.opTk.TabStop = True
        Me.opTk.Text = "取引先順"
        Me.opTk.UseVisualStyleBackColor = True
        '
        'opDay
        '
        Me.opDay.AutoSize = True
        Me.opDay.ForeColor = System.Drawing.Color.Black
        Me.opDay.Location = New System.Drawing.Point(21, 18)
        Me.opDay.Name = "opDay"
        Me.opDay.Size = New System.Drawing.Size(59, 16)
        Me.opDay.TabIndex = 0
        Me.opDay.TabStop = True
        Me.opDay.Text = "期日順"
        Me.opDay.UseVisualStyleBackColor = True
        '
        'frmTegPRT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(701, 487)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.tgTab)
        Me.MaximizeBox = False
        Me.Name = "frmTegPRT"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "手形一覧表"
        Me.tgTab.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    'フォームロード
    Private Sub frmTegPRT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            With Me

                '手形一覧表印刷のため、画面を固定する
                .FormBorderStyle = FormBorderStyle.FixedSingle

                '並び替えを期日順に
                .opDay.Checked = True

            End With

            '画面にToolStripを追加
            Call toolStripMenuSet(Me.ToolStrip)
            ' viewInt must succeed before the bill-type list is filled; if it fails, the combo
            ' stays empty and only an error is reported.
            If viewInt() Then

                '手形種別を初期化
                With cmbTeg
                    .Items.Clear()
                    .Items.Add("受取手形")
                    .Items.Add("支払手形")
                    ' Selecting index 0 makes the first search use the '2' filter in GetDispData.
                    .SelectedIndex = 0
                End With

                ' Print and Excel stay off until a fetch succeeds, because no rows have been
                ' loaded yet.
                toolStripDropDownPrint.Enabled = False
                toolStripItemExcel.Enabled = False
            Else
                Call errProc("frmTegPRT_Load", "リストビュー初期設定に失敗しました")
            End If

        Catch ex As Exception
            Call errProc("frmTegPRT_Load", ex.ToString())
        End Try
    End Sub

    '期日順の処理
    Private Sub opDay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opDay.Click

        Try

            ' viewInt resets the list views and the query is then run again for the selected tab,
            ' so the new ORDER BY shows at once.
            If viewInt() = True Then
                If dataDisp() = False Then
                    Call errProc("frmTegPRT-opDay_Click", "データ表示に失敗しました")
                End If
            Else
                Call errProc("frmTegPRT-opDay_Click", "リストビュー初期設定に失敗しました")
            End If

        Catch ex As Exception
            Call errProc("frmTegPRT-opDay_Click", ex.ToString())
        End Try
    End Sub

    '取引先順の処理
    Private Sub opTk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opTk.Click

        Try

            ' This is the same path as opDay_Click; because GetDispData reads opDay.Checked, this
            ' path yields the FS50070-first ordering.
            If viewInt() = True Then
                If dataDisp() = False Then
                    Call errProc("frmTegPRT-opTk_Click", "データ表示に失敗しました")
                End If
            Else
                Call errProc("frmTegPRT-opTk_Click", "リストビュー初期設定に失敗しました")
            End If

        Catch ex As Exception
            Call errProc("frmTegPRT-opTk_Click", ex.ToString())
        End Try
    End Sub

    '検索クリック
    Private Sub toolstripSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Unlike the sort handlers, this does not call viewInt, so only dataDisp runs against the
        ' current list view setup.
        Try

            '検索処理を呼び出し
            If dataDisp() = False Then
                Call errProc("frmTegPRT-toolstripSearch_Click", "検索処理に失敗しました。")
            End If

        Catch ex As Exception
            Call errProc("frmTegPRT-toolstripSearch_Click", ex.ToString())
        End Try
    End Sub

    'タブ移動
    Private Sub TgTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tgTab.Click

        Try

            ' This only re-evaluates the menu state; switching tabs does not query again, so a tab
            ' shows whatever was last loaded into it.
            Call menuEnabled()

        Catch ex As Exception
            Call errProc("frmTegPRT-TgTab_Click", ex.ToString())
        End Try
    End Sub


    '印刷クリック
    Private Sub toolstripPrintPut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim chkPut As String = vbNullString

        Try

            ' MsgBox's result is stored in a String and compared with vbYes, so only a Yes answer
            ' continues.
            chkPut = MsgBox("手形一覧表印刷を開始します", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "手形一覧表")

            If chkPut = vbYes Then

                ' If intPrint fails, nothing is printed and an error is reported instead.
                If intPrint() Then

                    '印刷オブジェクトに印刷ファイルを追加
                    With prtDoc
                        .DocumentName = "手形一覧表"
                    End With

                    '印刷オブジェクトを起動
                    prtDoc.Print()
                Else
                    Call errProc("frmtegPRT-toolstripPrintPut_Click,", "印刷初期設定に失敗しました")
                End If

            End If

        Catch ex As Exception
            Call errProc("frmTegPRT-toolstripPrintPut_Click", ex.ToString())
        End Try
    End Sub


    '印刷プレビュークリック
    Private Sub toolstripPrintPreView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim chkPut As String = vbNullString

        Try

            chkPut = MsgBox("手形一覧表プレビューを開始します", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "手形一覧表")

            If chkPut = vbYes Then

                If intPrint() Then

                    '印刷オブジェクトに印刷ファイルを追加
                    With prtDoc
                        .DocumentName = "手形一覧表"
                    End With

                    'プレビューを起動
                    With prtView
                        ' The preview opens modeless as an MDI child of the MellaVex form, so this
                        ' handler returns while the preview stays open.
                        .MdiParent = My.Forms.MellaVex
                        .Show()
                    End With
                Else
                    Call errProc("frmTegPRT-toolstripPrintPreView_Click,", "印刷初期設定に失敗しました")
                End If

            End If

        Catch ex As Exception
            Call errProc("frmTegPRT-toolstripPrintPreView_Click", ex.ToString())
        End Try
    End Sub


    '手形一覧表エクセル出力
    Private Sub toolstripExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim chkPut As String = vbNullString

        Try

            ' All output work happens inside tgExcel; a False result is reported below, and its
            ' exceptions are caught here.
            chkPut = MsgBox("手形一覧表をエクセルに出力します", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "手形一覧表")

            If chkPut = vbYes Then

                'エクセル出力
                If Not tgExcel() Then
                    Call errProc("frmTegPRT-toolstripExcel_Click", "手形一覧表エクセル出力に失敗しました")
                End If

            End If

        Catch ex As Exception
            Call errProc("frmTegPRT-toolstripExcel_Click", ex.ToString())
        End Try
    End Sub

    '終了クリック
    Private Sub toolstripEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Try

            ' Disposing the form directly releases it together with its controls.
            Me.Dispose()

        Catch ex As Exception
            Call errProc("frmTegPRT-toolstripEnd_Click", ex.ToString())
        End Try
    End Sub

    'データ表示
    Private Function dataDisp() As Boolean

        ' Returns True whenever it completes; a tegDispFunc failure is reported here without
        ' changing the result, and exceptions are rethrown to the calling handler.
        Try

            'データ取得
            If GetDispData() Then

                '「印刷」「Excel」メニューを使用可
                toolStripDropDownPrint.Enabled = True
                toolStripItemExcel.Enabled = True

                'リストビューにデータを表示
                If Not tegDispFunc() Then
                    Call errProc("frmTegPRT-dataDisp", "手形データ表示に失敗しました")
                End If
            Else

                '「印刷」「Excel」メニューを使用不可能に
                toolStripDropDownPrint.Enabled = False
                toolStripItemExcel.Enabled = False

                ' When the fetch fails, only the current tab's list view is cleared, and the other
                ' tab keeps its previous rows.
                If tgTab.SelectedIndex = 0 Then
                    mkView.Items.Clear()
                Else
                    ksView.Items.Clear()
                End If
            End If

            dataDisp = True

        Catch ex As Exception
            Throw
        End Try

    End Function

    '手形データを取得
    Private Function GetDispData() As Boolean
        Dim sqlstr As String = Nothing

        Try

            ' The query is built by concatenation; for 受取手形 on the first tab sorted by date it
            ' becomes select * from FS50 where FS50010 = '2' and FS50020 = '5' and FS50240 <> ' '
            ' and FS50260 <> '1' order by FS50240,FS50070,FS50040.
            sqlstr = "select * from FS50"

            '手形種別
            If cmbTeg.Text = "受取手形" Then
                sqlstr = sqlstr & " where FS50010 = '2'"
            Else
                ' Any combo text other than 受取手形, an empty one included, selects '4'.
                sqlstr = sqlstr & " where FS50010 = '4'"
            End If

            '決済区分
            sqlstr = sqlstr & " and FS50020 = '5'"

            '期日
            sqlstr = sqlstr & " and FS50240 <> ' '"

            '決済の有無
            If tgTab.SelectedIndex = 0 Then

                ' The first tab takes rows whose FS50260 differs from '1', while the second takes
                ' only '1', so the tabs split rows on this value.
                sqlstr = sqlstr & " and FS50260 <> '1'"

            Else

                sqlstr = sqlstr & " and FS50260 = '1'"

            End If

            '並び替え
            If opDay.Checked = True Then
                ' FS50040 is the last sort key in both orders and breaks ties after the other two
                ' columns.
                sqlstr = sqlstr & " order by FS50240,FS50070,FS50040"
            Else

                '取引先順
                sqlstr = sqlstr & " order by FS50070,FS50240,FS50040"

            End If

            ' Rows go into the form-level tegArray, and fetchMei's result becomes this function's
            ' result, which decides whether dataDisp enables the menus or clears the view.
            GetDispData = FETCHCLS.fetchMei(sqlstr, tegArray)

        Catch ex As Exception
            Throw
        End Try
    End Function

    'メニュー「印刷」「エクセル」の使用制御
    Private Sub menuEnabled()

        Try

            ' This matches dataDisp: print and Excel are usable only while the visible tab's list
            ' view has at least one item.
            If tgTab.SelectedIndex = 0 Then
                If mkView.Items.Count <> 0 Then
                    toolStripDropDownPrint.Enabled = True
                    toolStripItemExcel.Enabled = True
                Else
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                End If
            Else
                If ksView.Items.Count <> 0 Then
                    toolStripDropDownPrint.Enabled = True
                    toolStripItemExcel.Enabled = True
                Else
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                End If

            End If

        Catch ex As Exception
            ' Exceptions are rethrown to TgTab_Click, which reports them through errProc.
            Throw
        End Try

    End Sub

End Class
