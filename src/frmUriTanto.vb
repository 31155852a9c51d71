' Shows a sales report per person in charge on three tabs: a summary list, a customer list and a
' product list, each of the last two with a header list above a detail list. A year/month
' selector, a select-all check box and a toolstrip for printing, Excel and ending sit above the
' tabs. Load builds the toolstrip, sets the list titles, fills the year and month combos, then
' disables select-all, print and Excel. Tab clicks and header check events turn these back on from
' the current list contents. ItemCheck records the toggled row in intDataCnt, and ItemChecked then
' reads FS41ArrayList at that row.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmUriTanto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the designer controls are built here; the toolstrip buttons are added later, in the
    ''' Load handler.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components is only set when the designer adds non-visual components, and it is only
            ' released on explicit disposal, not during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Being in Finally, base disposal still runs if releasing the components throws.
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbMonth = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbNen = New System.Windows.Forms.ComboBox()
        Me.tanView = New System.Windows.Forms.ListView()
        Me.tanPage = New System.Windows.Forms.TabControl()
        Me.tantoPage = New System.Windows.Forms.TabPage()
        Me.tanTkPage = New System.Windows.Forms.TabPage()
        Me.tk_header = New System.Windows.Forms.ListView()
        Me.tanTkView = New System.Windows.Forms.ListView()
        Me.tanSyPage = New System.Windows.Forms.TabPage()
        Me.sy_header = New System.Windows.Forms.ListView()
        Me.tanSyView = New System.Windows.Forms.ListView()
        Me.chkAll = New System.Windows.Forms.CheckBox()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.GroupBox1.SuspendLayout()
        Me.tanPage.SuspendLayout()
        Me.tantoPage.SuspendLayout()
        Me.tanTkPage.SuspendLayout()
        Me.tanSyPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cmbMonth)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cmbNen)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox1.Location = New System.Drawing.Point(14, 24)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(163, 47)
        Me.GroupBox1.TabIndex = 9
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
        'tanView
        '
        Me.tanView.Location = New System.Drawing.Point(6, 6)
        Me.tanView.Name = "tanView"
        Me.tanView.Size = New System.Drawing.Size(645, 349)
        Me.tanView.TabIndex = 10
        Me.tanView.UseCompatibleStateImageBehavior = False
        '
        'tanPage
        '
        Me.tanPage.Controls.Add(Me.tantoPage)
        Me.tanPage.Controls.Add(Me.tanTkPage)
        Me.tanPage.Controls.Add(Me.tanSyPage)
        Me.tanPage.Location = New System.Drawing.Point(12, 78)
        Me.tanPage.Name = "tanPage"
        Me.tanPage.SelectedIndex = 0
        Me.tanPage.Size = New System.Drawing.Size(770, 390)
        Me.tanPage.TabIndex = 11
        '
        'tantoPage
        '
        Me.tantoPage.BackColor = System.Drawing.SystemColors.Control
        Me.tantoPage.Controls.Add(Me.tanView)
        Me.tantoPage.Location = New System.Drawing.Point(4, 22)
        Me.tantoPage.Name = "tantoPage"
        Me.tantoPage.Padding = New System.Windows.Forms.Padding(3)
        Me.tantoPage.Size = New System.Drawing.Size(762, 364)
        Me.tantoPage.TabIndex = 0
        Me.tantoPage.Text = "担当者売上管理表"
        '
        'tanTkPage
        '
        Me.tanTkPage.BackColor = System.Drawing.SystemColors.Control
        Me.tanTkPage.Controls.Add(Me.tk_header)
        Me.tanTkPage.Controls.Add(Me.tanTkView)
        Me.tanTkPage.Location = New System.Drawing.Point(4, 22)
        Me.tanTkPage.Name = "tanTkPage"
        Me.tanTkPage.Padding = New System.Windows.Forms.Padding(3)
        Me.tanTkPage.Size = New System.Drawing.Size(762, 364)
        Me.tanTkPage.TabIndex = 1
        Me.tanTkPage.Text = "担当者得意先管理表"
        '
        'tk_header
        '
        Me.tk_header.Location = New System.Drawing.Point(6, 6)
        Me.tk_header.Name = "tk_header"
        Me.tk_header.Size = New System.Drawing.Size(645, 91)
        Me.tk_header.TabIndex = 12
        Me.tk_header.UseCompatibleStateImageBehavior = False
        '
        'tanTkView
        '
        Me.tanTkView.Location = New System.Drawing.Point(6, 105)
        Me.tanTkView.Name = "tanTkView"
        Me.tanTkView.Size = New System.Drawing.Size(645, 250)
        Me.tanTkView.TabIndex = 11
        Me.tanTkView.UseCompatibleStateImageBehavior = False
        '
        'tanSyPage
        '
        Me.tanSyPage.BackColor = System.Drawing.SystemColors.Control
        Me.tanSyPage.Controls.Add(Me.sy_header)
        Me.tanSyPage.Controls.Add(Me.tanSyView)
        Me.tanSyPage.Location = New System.Drawing.Point(4, 22)
        Me.tanSyPage.Name = "tanSyPage"
        Me.tanSyPage.Padding = New System.Windows.Forms.Padding(3)
        Me.tanSyPage.Size = New System.Drawing.Size(762, 364)
        Me.tanSyPage.TabIndex = 2
        Me.tanSyPage.Text = "担当者商品管理表"
        '
        'sy_header
        '
        Me.sy_header.Location = New System.Drawing.Point(6, 6)
        Me.sy_header.Name = "sy_header"
        Me.sy_header.Size = New System.Drawing.Size(645, 91)
        Me.sy_header.TabIndex = 13
        Me.sy_header.UseCompatibleStateImageBehavior = False
        '
        'tanSyView
        '
        Me.tanSyView.Location = New System.Drawing.Point(6, 105)
        Me.tanSyView.Name = "tanSyView"
        Me.tanSyView.Size = New System.Drawing.Size(645, 250)
        Me.tanSyView.TabIndex = 12
        Me.tanSyView.UseCompatibleStateImageBehavior = False
        '
        'chkAll
        '
        Me.chkAll.AutoSize = True
        Me.chkAll.Location = New System.Drawing.Point(206, 43)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(69, 16)
        Me.chkAll.TabIndex = 14
        Me.chkAll.Text = "全て選択"
        Me.chkAll.UseVisualStyleBackColor = True
        '
        'ToolStrip
        '
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(786, 25)
        Me.ToolStrip.TabIndex = 42
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'frmUriTanto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(786, 475)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.chkAll)
        Me.Controls.Add(Me.tanPage)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.Name = "frmUriTanto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "担当者売上管理表"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tanPage.ResumeLayout(False)
        Me.tantoPage.ResumeLayout(False)
        Me.tanTkPage.ResumeLayout(False)
        Me.tanSyPage.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbNen As System.Windows.Forms.ComboBox
    Friend WithEvents tanView As System.Windows.Forms.ListView
    Friend WithEvents tanPage As System.Windows.Forms.TabControl
    Friend WithEvents tantoPage As System.Windows.Forms.TabPage
    Friend WithEvents tanTkPage As System.Windows.Forms.TabPage
    Friend WithEvents tanSyPage As System.Windows.Forms.TabPage
    Friend WithEvents tanTkView As System.Windows.Forms.ListView
    Friend WithEvents tanSyView As System.Windows.Forms.ListView
    Friend WithEvents tk_header As System.Windows.Forms.ListView
    Friend WithEvents sy_header As System.Windows.Forms.ListView
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip

    ''' <summary>
    ''' Per-row data for the header lists; the ItemChecked handlers index it with intDataCnt and
    ''' read tanDataCnt from the entry.
    ''' </summary>
    Dim FS41ArrayList As New ArrayList
    Dim tanMeiArrayList As New ArrayList
    Dim FS50ArrayList As New ArrayList
    ''' <summary>
    ''' Carries the row index from an ItemCheck event to the ItemChecked event that follows it.
    ''' </summary>
    Dim intDataCnt As Integer = 0

    '印刷関係
    Private prtDoc As System.Drawing.Printing.PrintDocument
    Private prtFont As System.Drawing.Font
    Private prtObj As System.Drawing.Graphics
    Private prtView As System.Windows.Forms.PrintPreviewDialog

    ''' <summary>
    ''' Created when the form is built, so Load can add these to the ToolStrip and other handlers
    ''' can toggle their Enabled state.
    ''' </summary>
    Private toolStripItemSearch As New System.Windows.Forms.ToolStripButton
    Private toolStripDropDownPrint As New System.Windows.Forms.ToolStripDropDownButton
    Private toolStripItemPrint As New System.Windows.Forms.ToolStripMenuItem
    Private toolStripItemPrintPreView As New System.Windows.Forms.ToolStripMenuItem
    Private toolStripItemExcel As New System.Windows.Forms.ToolStripButton
    Private toolStripSep As New System.Windows.Forms.ToolStripSeparator
    Private toolStripItemEnd As New System.Windows.Forms.ToolStripButton

    Private Sub frmUriTanto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Together with MaximizeBox = False, this keeps the window at its designer size.
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
            Call toolStripMenuSet(ToolStrip)
            'リストビュータイトル設定処理
            If viewInt() Then
                '年月設定処理
                If COMMONMDL.setNen(Me.cmbNen, Nothing, False, False) Then
                    ' Reached only if the year combo was filled; any failed step reports through
                    ' errProc and skips the steps after it.
                    If COMMONMDL.setMdate(cmbMonth, Nothing, False) Then
                        '全選択ボタン使用不可
                        chkAll.Enabled = False
                        'Excel,印刷　使用不可
                        toolStripDropDownPrint.Enabled = False
                        ' Print and Excel stay off until a list has rows or a header row with data
                        ' is checked.
                        toolStripItemExcel.Enabled = False
                    Else
                        COMMONMDL.errProc("frmUriTanto-Load", "処理日付設定に失敗しました。")
                    End If
                Else
                    COMMONMDL.errProc("frmUriTanto-Load", "処理日付設定に失敗しました。")
                End If
            Else
                COMMONMDL.errProc("frmUriTanto-Load", "リストビュー設定に失敗しました。")
            End If
        Catch ex As System.Exception
            ' Any exception in setup is reported rather than stopping the form from opening.
            COMMONMDL.errProc("frmUriTanto-Load", ex.ToString())
        End Try
    End Sub

    '-----------------------------------------------------------------------------
    '   機能：タブ選択時の発生イベント
    '   引数：sender
    '       ：e
    ' 戻り値：なし
    '-----------------------------------------------------------------------------
    Private Sub tanPage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tanPage.Click
        Try
            'メニュ利用可・不可切替処理
            Call menuEnabled()

            ' The summary tab has no header list, so select-all is cleared and disabled there.
            If tanPage.SelectedIndex = 0 Then
                With Me.chkAll
                    .Checked = False
                    .Enabled = False
                End With
            ElseIf tanPage.SelectedIndex = 1 Then

                ' Select-all is offered only when the customer header list has rows; otherwise it
                ' is also unchecked so no stale state carries over.
                If tk_header.Items.Count <> 0 Then
                    Me.chkAll.Enabled = True
                Else
                    With Me.chkAll
                        .Checked = False
                        .Enabled = False
                    End With
                End If
            Else
                ' Any index other than 0 or 1 is treated as the product tab.
                If sy_header.Items.Count <> 0 Then
                    Me.chkAll.Enabled = True
                Else
                    With Me.chkAll
                        .Checked = False
                        .Enabled = False
                    End With
                End If
            End If
        Catch ex As System.Exception
            COMMONMDL.errProc("frmUritanto-tanPage_Click", ex.ToString())
        End Try
    End Sub

    '-----------------------------------------------------------------------------
    '   機能：ヘッダークリック時の発生イベント
    '   引数：sender
    '       ：e
    ' 戻り値：なし
    '-----------------------------------------------------------------------------
    Private Sub tk_header_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tk_header.Click

        Dim lvItem As ListViewItem          'アイテム


        Try


            ' Nothing is done unless a row is selected.
            If tk_header.SelectedIndices.Count > 0 Then
                '選択している行を取得
                lvItem = tk_header.SelectedItems(0)

                '合計行以外はクリックにより台帳明細を表示
                If (lvItem.SubItems(5).Text <> 0) Or (lvItem.SubItems(6).Text <> 0) Then
                    ' Rows with a nonzero value in column 5 or 6 load the customer detail list; a
                    ' false return is reported but the header stays as it is.
                    If tk_meisai_DispFunc() = False Then
                        COMMONMDL.errProc("frmUriTanto-tk_header_Click", "台帳明細表示に失敗しました")

                    End If
                Else
                    '担当者台帳をクリア
                    With tanTkView
                        .Items.Clear()
                        ' Clearing also resets the detail list to 735 wide, wider than its 645
                        ' designer width.
                        .Width = 735
                    End With
                End If
            End If

        Catch ex As System.Exception
            COMMONMDL.errProc("frmUriTanto-tk_header_Click", ex.ToString())
        End Try
    End Sub

    Private Sub tk_header_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles tk_header.ItemCheck

        Try
            ' ItemCheck is raised before the check state changes, so this index is ready when
            ' ItemChecked runs. Example: ticking row 2 sets intDataCnt to 2.
            intDataCnt = e.Index
        Catch ex As System.Exception
            COMMONMDL.errProc("frmUriTanto-tk_header_ItemCheck", ex.ToString())
        End Try

    End Sub

    Private Sub tk_header_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles tk_header.ItemChecked


        Try
            If tk_header.CheckedItems.Count >= 1 Then
                ' Continuing the example, print and Excel turn on only if
                ' FS41ArrayList(2).tanDataCnt is nonzero; a zero entry leaves them as they were.
                If FS41ArrayList(intDataCnt).tanDataCnt <> 0 Then

                    toolStripDropDownPrint.Enabled = True
                    toolStripItemExcel.Enabled = True
                End If
            Else
                ' With no rows checked, output is turned off again.
                toolStripDropDownPrint.Enabled = False
                toolStripItemExcel.Enabled = False
            End If

        Catch ex As System.Exception
            COMMONMDL.errProc("frmUriTanto-tk_header_ItemChecked", ex.ToString())
        End Try
    End Sub

    '-----------------------------------------------------------------------------
    '   機能：ヘッダークリック時の発生イベント
    '   引数：sender
    '       ：e
    ' 戻り値：なし
    '-----------------------------------------------------------------------------
    Private Sub sy_header_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles sy_header.Click
        Dim lvItem As ListViewItem          'アイテム


        Try


            If sy_header.SelectedIndices.Count > 0 Then
                '選択している行を取得
                lvItem = sy_header.SelectedItems(0)

                '合計行以外はクリックにより台帳明細を表示
                If (lvItem.SubItems(5).Text <> 0) Or (lvItem.SubItems(6).Text <> 0) Then
                    ' Same rule as the customer tab: rows with a nonzero value in column 5 or 6
                    ' load the product detail list.
                    If sy_meisai_DispFunc() = False Then
                        COMMONMDL.errProc("frmUriTanto-sy_header_Click", "台帳明細表示に失敗しました")

                    End If
                Else
                    '担当者台帳をクリア
                    With tanSyView
                        .Items.Clear()
                        ' The product detail list is reset to the same 735 width as the customer
                        ' one.
                        .Width = 735
                    End With
                End If
            End If

        Catch ex As System.Exception
            COMMONMDL.errProc("frmUriTanto-sy_header_Click", ex.ToString())
        End Try
    End Sub

    Private Sub sy_header_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles sy_header.ItemCheck

        Try
            ' Records the toggled product header row for the ItemChecked handler that follows.
            intDataCnt = e.Index
        Catch ex As System.Exception
            COMMONMDL.errProc("frmUriTanto-sy_header_ItemCheck", ex.ToString())
        End Try

    End Sub

    Private Sub sy_header_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles sy_header.ItemChecked


        Try
            If sy_header.CheckedItems.Count >= 1 Then
                ' The product tab checks the same FS41ArrayList entry as the customer tab, looked
                ' up by row index.
                If FS41ArrayList(intDataCnt).tanDataCnt <> 0 Then

                    toolStripDropDownPrint.Enabled = True
                    toolStripItemExcel.Enabled = True
                End If
            Else
                toolStripDropDownPrint.Enabled = False
                toolStripItemExcel.Enabled = False
            End If

        Catch ex As System.Exception
            COMMONMDL.errProc("frmUriTanto-sy_header_ItemChecked", ex.ToString())
        End Try
    End Sub


    '------------------------------------------------------------------------------
    '   機能：メニュー利用可・不可切替処理
    '   引数：なし
    ' 戻り値：なし
    '------------------------------------------------------------------------------
    Private Sub menuEnabled()
        Try

            ' On the summary tab, output depends only on whether tanView has rows.
            If tanPage.SelectedIndex = 0 Then
                If tanView.Items.Count <> 0 Then

                    toolStripDropDownPrint.Enabled = True
                    toolStripItemExcel.Enabled = True
                Else
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                End If
            ElseIf tanPage.SelectedIndex = 1 Then


            ElseIf tanPage.SelectedIndex = 2 Then

            End If
        Catch ex As System.Exception
            ' Rethrows so that tanPage_Click, the caller, reports the error through its own
            ' handler.
            Throw
        End Try

    End Sub

End Class
