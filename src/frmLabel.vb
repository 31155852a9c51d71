''' <summary>
''' Shows customer (tab 0, table FT10) or supplier (other tab, table FS10) names and addresses in
''' checkbox list views, optionally filtered by the first kana of a reading column, and opens a
''' label print dialog for them. Load builds the toolbar, both views and the kana combo. The search
''' button and kana changes call 取引先dataDisp. It runs GetDispData, which builds the SQL and fills
''' the shared 取引先Array through FETCHCLS.fetch取引先, then intFunc, which copies that array into the
''' active tab's view. objEnabled and searchRet then sync the buttons and status bar. Throughout,
''' tkTab.SelectedIndex chooses both the table and the view.
''' </summary>
Public Class frmLabel
    ''' <summary>
    ''' The toolbar items are plain fields rather than WithEvents, so their click handlers are
    ''' attached by AddHandler in toolStripMenuSet.
    ''' </summary>
    Private toolStripItemSearch As New System.Windows.Forms.ToolStripButton
    Private toolStripItemPrint As New System.Windows.Forms.ToolStripMenuItem
    Private toolStripSep As New System.Windows.Forms.ToolStripSeparator
    Private toolStripItemEnd As New System.Windows.Forms.ToolStripButton

    Private Sub frmLabel_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Disposes the form as it closes, so a later reopen gets a fresh instance with a fresh
            ' toolbar.
            Me.Dispose()
        Catch ex As Exception
            errProc("frmLabel-FormClosing_Click", ex.ToString)
        End Try
    End Sub

    Private Sub frmLabel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strSQL As String = Nothing
        Try
            Me.FormBorderStyle = FormBorderStyle.FixedSingle
            Me.Text = "宛名ラベル印刷"
            'ツールバー作成
            toolStripMenuSet(ToolStrip)
            ' viewInit only returns True or throws; a throw lands in this method's Catch. Print
            ' starts disabled because no rows are loaded yet.
            If viewInit() = True Then
                toolStripItemSearch.Enabled = True
                toolStripItemPrint.Enabled = False
                ' Fills the kana combo with its selection at index 0, which is 全て, without running
                ' a query.
                kanacmbSet()
            Else
                errProc("frmLabel_Load,", "リストビュー設定に失敗しました")
            End If
        Catch ex As Exception
            errProc("frmLabel_Load", ex.ToString)
        End Try
    End Sub

    Private Sub tkTab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tkTab.Click
        Try
            'タブ変更時のボタンEnabled設定
            objEnabled()
            'ステータスバーにデータ件数表示
            searchRet()
        Catch ex As Exception
            errProc("frmLabel-tkTab_Click", ex.ToString)
        End Try
    End Sub

    Private Sub chkKana_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKana.Click
        Try
            'チェックボックスがオンなら、コンボボックスを使えるようにする
            cmbkana.Enabled = chkKana.Checked
            'チェックボックスがオフならコンボボックスを最上段にする
            If chkKana.Checked = False Then cmbkana.SelectedIndex = 0

            ' The filter only applies when chkKana is checked, so toggling the box re-queries
            ' immediately.
            If 取引先dataDisp() = False Then errProc("frmLabel-chkKana_Click", "取引先データ表示に失敗しました")
        Catch ex As Exception
            errProc("frmLabel-chkKana_Click", ex.ToString)
        End Try
    End Sub

    Private Sub cmbkana_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbkana.SelectedIndexChanged
        Try
            'readViewフォーカスセット
            If tkTab.SelectedIndex = 0 Then tkView.Focus() Else shiView.Focus()
            If 取引先dataDisp() = True Then
                objEnabled()
            Else
                errProc("frmLabel-cmbkana_SelectedIndexChanged", "リストビュー設定に失敗しました")
            End If
        Catch ex As Exception
            errProc("frmLabel_cmbkana_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripSearch_Click(sender As Object, e As System.EventArgs)
        Try
            'readViewフォーカスセット
            If tkTab.SelectedIndex = 0 Then tkView.Focus() Else shiView.Focus()
            ' Does the same work as the kana combo handler, so a search re-runs the current tab
            ' and filter settings.
            If 取引先dataDisp() = True Then
                objEnabled()
            Else
                errProc("frmLabel-toolstripSearch_Click", "リストビュー設定に失敗しました")
            End If
        Catch ex As Exception
            errProc("frmLabel-toolstripSearch_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripItemPrint_Click(sender As Object, e As System.EventArgs)
        Try
            ' flagSet is also called by 取引先dataDisp after a non-empty load; here it runs again
            ' just before the print form opens.
            flagSet()
            ' Uses the default instance of frmLabelPrint and shows it modally, so this form waits
            ' until printing closes.
            Dim frmPrintLabel As frmLabelPrint = frmLabelPrint
            MdiParent = MellaVex
            frmPrintLabel.ShowDialog()
            frmPrintLabel = Nothing
        Catch ex As Exception
            errProc("frmLabel-toolstripItemPrintLabel_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Dispose here closes the form just as the FormClosing path does.
    ''' </summary>
    Private Sub toolstripEnd_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            Me.Dispose()
        Catch ex As Exception
            errProc("frmLabel-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the active tab. If the fetch reports failure, that view is cleared. If it succeeds,
    ''' intFunc fills the view, and flagSet runs only when rows came back. The result is True unless
    ''' an exception is rethrown to the caller's handler.
    ''' </summary>
    Function 取引先dataDisp() As Boolean
        Try
            'SQL作成とデータ取得
            If GetDispData() = True Then
                'データ取得成功の場合、ビューに表示
                If intFunc() = True Then
                    '取引先データがあればフラグをセットする
                    If 取引先Array.Count > 0 Then flagSet()
                Else
                    errProc("frmLabel-dataDisp", "初期表示に失敗しました。")
                End If
            Else
                'リストビューのリセット
                If tkTab.SelectedIndex = 0 Then tkView.Items.Clear() Else shiView.Items.Clear()
            End If
        Catch ex As Exception
            Throw
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Builds one SELECT of name, postal code and two address lines from FT10 or FS10 and passes it
    ''' to FETCHCLS.fetch取引先, which fills 取引先Array and returns its success flag.
    ''' </summary>
    Private Function GetDispData() As Boolean
        Dim ret As Boolean
        Dim srchString As String = Nothing
        ' Each combo index i from 1 to 9 uses myKana(i - 1) as the exclusive upper bound of its
        ' kana range and index 10 uses it as an inclusive bound, so this array must stay in step with the list built in kanacmbSet. Index 0
        ' (全て) adds no filter, so myKana(-1) is never read.
        Dim myKana As String() = New String() {"カ", "サ", "タ", "ナ", "ハ", "マ", "ヤ", "ラ", "ワ", "ン"}
        Try
            ' The chkKana click handler is detached while the query runs and reattached only after
            ' the fetch returns.
            RemoveHandler chkKana.Click, AddressOf chkKana_Click
            Cursor.Current = Cursors.WaitCursor
            ' Unchecked means no kana filter: rows are ordered by the FT10010 or FS10010 column
            ' instead of the reading column.
            If chkKana.Checked = True Then
                If tkTab.SelectedIndex = 0 Then
                    srchString = "select FT10060 as 取引先名,"
                    srchString += "FT10080 as 郵便番号,"
                    srchString += "FT10090 as 住所１,"
                    srchString += "FT10100 as 住所２ from FT10"
                    If cmbkana.Text <> "全て" Then
                        If srchString.IndexOf("where") = -1 Then
                            srchString += " where"

                            ' The lower bound is the first character of the combo text. For
                            ' example, "カ～コ迄" gives 'カ'.
                            srchString += " left(FT10070,1) between '" & Microsoft.VisualBasic.Left(cmbkana.Text, 1) & "'"
                        Else
                            srchString += " and left(FT10070,1) between '" & Microsoft.VisualBasic.Left(cmbkana.Text, 1) & "'"
                        End If
                        ' Worked case at index 2 ("カ～コ迄"): between 'カ' and 'サ' and left(FT10070,1)
                        ' <> 'サ'. That keeps カ through コ and drops サ.
                        srchString += " and '" & myKana(cmbkana.SelectedIndex - 1) & "'"
                        ' At index 10 ("ワ～ン迄"), 10 is not less than myKana.Length (10), so no
                        ' exclusion is added and 'ン' itself is kept.
                        If cmbkana.SelectedIndex < myKana.Length Then srchString += " and left(FT10070,1) <> '" & myKana(cmbkana.SelectedIndex - 1) & "'"
                    End If
                    ' Filtered results are sorted by the same reading column the filter tests.
                    srchString += " order by FT10070"

                Else
                    ' Same query shape as the customer branch, with FS10 columns and the supplier
                    ' view's data.
                    srchString = "select FS10060 as 取引先名,"
                    srchString += "FS10080 as 郵便番号,"
                    srchString += "FS10090 as 住所１,"
                    srchString += "FS10100 as 住所２ from FS10"
                    If cmbkana.Text <> "全て" Then
                        If srchString.IndexOf("where") = -1 Then
                            srchString += " where"
                            srchString += " left(FS10070,1) between '" & Microsoft.VisualBasic.Left(cmbkana.Text, 1) & "'"
                        Else
                            srchString += " and left(FS10070,1) between '" & Microsoft.VisualBasic.Left(cmbkana.Text, 1) & "'"
                        End If
                        srchString += " and '" & myKana(cmbkana.SelectedIndex - 1) & "'"
                        If cmbkana.SelectedIndex < myKana.Length Then srchString += " and left(FS10070,1) <> '" & myKana(cmbkana.SelectedIndex - 1) & "'"
                    End If
                    srchString += " order by FS10070"
                End If
            Else
                If tkTab.SelectedIndex = 0 Then
                    srchString = "select FT10060 as 取引先名,"
                    srchString += "FT10080 as 郵便番号,"
                    srchString += "FT10090 as 住所１,"
                    srchString += "FT10100 as 住所２ from FT10"
                    ' The unfiltered customer list is ordered by FT10010.
                    srchString += " order by FT10010"
                Else
                    srchString = "select FS10060 as 取引先名,"
                    srchString += "FS10080 as 郵便番号,"
                    srchString += "FS10090 as 住所１,"
                    srchString += "FS10100 as 住所２ from FS10"
                    srchString += " order by FS10010"
                End If
            End If
            '配列クリア
            取引先Array.Clear()
            ret = FETCHCLS.fetch取引先(srchString, 取引先Array)
            Cursor.Current = Cursors.Default
            AddHandler chkKana.Click, AddressOf chkKana_Click
        Catch ex As Exception
            Throw
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Copies 取引先Array into tkView or shiView, whichever matches the tab, as one row per entry. The
    ''' columns are name, then postal code, then the two address lines, matching the order set up in
    ''' viewInit. An empty array leaves the view untouched.
    ''' </summary>
    Private Function intFunc() As Boolean
        Dim i As Integer = 0
        Dim wlistView As New ListView
        Dim tmpLabel As Single = 0
        Try
            '画面下のテキストボックスにメッセージ表示
            ToolStripStatusLabelOp.Text = "データをビューに表示中です..."
            Me.Cursor = Cursors.WaitCursor
            ' DoEvents lets the status text and wait cursor repaint before the loop below blocks
            ' the UI thread.
            Application.DoEvents()
            '得意先データ表示
            If tkTab.SelectedIndex = 0 Then
                If 取引先Array.Count > 0 Then
                    wlistView = tkView
                    With wlistView
                        .Items.Clear()
                        ' BeginUpdate/EndUpdate suppress repainting while rows are added one by
                        ' one.
                        .BeginUpdate()
                        For i = 0 To 取引先Array.Count - 1
                            Dim viewItem As System.Windows.Forms.ListViewItem
                            viewItem = New System.Windows.Forms.ListViewItem
                            viewItem.Text = 取引先Array(i).取引先名
                            viewItem.SubItems.Add(取引先Array(i).郵便番号)
                            viewItem.SubItems.Add(取引先Array(i).住所１)
                            viewItem.SubItems.Add(取引先Array(i).住所２)
                            .Items.Add(viewItem)
                        Next
                        .EndUpdate()
                        ' Widens the view by 14. With 15 rows, Count - 1 is 14, so the width
                        ' becomes 439; with 14 rows it stays 425.
                        If 取引先Array.Count - 1 >= 14 Then
                            wlistView.Width = 425 + 14
                        Else
                            wlistView.Width = 425
                        End If
                        .Select()
                    End With

                End If
            Else
                If 取引先Array.Count > 0 Then
                    wlistView = shiView
                    With wlistView
                        .Items.Clear()
                        .BeginUpdate()
                        For i = 0 To 取引先Array.Count - 1
                            Dim viewItem As System.Windows.Forms.ListViewItem
                            viewItem = New System.Windows.Forms.ListViewItem
                            viewItem.Text = 取引先Array(i).取引先名
                            viewItem.SubItems.Add(取引先Array(i).郵便番号)
                            viewItem.SubItems.Add(取引先Array(i).住所１)
                            viewItem.SubItems.Add(取引先Array(i).住所２)
                            .Items.Add(viewItem)
                        Next
                        .EndUpdate()
                        ' The supplier view widens one row sooner. With 14 rows, Count - 1 is 13,
                        ' so the width becomes 439.
                        If 取引先Array.Count - 1 >= 13 Then
                            wlistView.Width = 425 + 14
                        Else
                            wlistView.Width = 425
                        End If
                        .Select()
                    End With
                End If
            End If
            ' The status bar count is read from the view itself, not from the array.
            searchRet()
            Me.Cursor = Cursors.Default
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Gives both views the same layout: details view, checkboxes, full-row select and four
    ''' columns. The column widths are 120, 60, 120 and 120, which sum to 420 inside the 425 view.
    ''' Only the first heading differs. Columns are cleared first so repeated calls do not add
    ''' duplicates.
    ''' </summary>
    Private Function viewInit() As Boolean
        Try
            With tkView
                .Columns.Clear()            '残ったカラムをクリア
                .Width = 425
                .CheckBoxes = True          'チェックボックス設定
                .View = View.Details        'View設定
                .LabelEdit = False          'ラベル編集しない
                .HideSelection = False      '項目選択している時にリストビューコントロールがフォーカスを持たなくなっても、アイテムを強調表示
                .AllowColumnReorder = True  'カラムをドラッグ＆ドロップで入れ替え可
                .FullRowSelect = True       'すべての列を選択
                .GridLines = True           '罫線表示
                .Columns.Add("得意先名", 120, HorizontalAlignment.Left)
                .Columns.Add("郵便番号", 60, HorizontalAlignment.Left)
                .Columns.Add("住所①", 120, HorizontalAlignment.Left)
                .Columns.Add("住所②", 120, HorizontalAlignment.Left)
            End With
            With shiView
                .Columns.Clear()            '残ったカラムをクリア
                .Width = 425
                .CheckBoxes = True          'チェックボックス設定
                .View = View.Details        'View設定
                .LabelEdit = False          'ラベル編集しない
                .HideSelection = False      '項目選択している時にリストビューコントロールがフォーカスを持たなくなっても、アイテムを強調表示
                .AllowColumnReorder = True  'カラムをドラッグ＆ドロップで入れ替え可
                .FullRowSelect = True       'すべての列を選択
                .GridLines = True           '罫線表示
                .Columns.Add("仕入先名", 120, HorizontalAlignment.Left)
                .Columns.Add("郵便番号", 60, HorizontalAlignment.Left)
                .Columns.Add("住所①", 120, HorizontalAlignment.Left)
                .Columns.Add("住所②", 120, HorizontalAlignment.Left)
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Adds Search, Print, a separator and Close to the given ToolStrip, in that order. Their icons
    ''' are loaded from the icons folder under FETCHCLS.GetAppPath(). A failure goes to errProc and
    ''' stops adding the remaining items and handlers.
    ''' </summary>
    Private Sub toolStripMenuSet(ByVal toolStripName As ToolStrip)
        Try
            With Me.toolStripItemSearch
                .Text = "検索(&S)"
                .Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/page_find.gif")
            End With
            toolStripName.Items.Add(Me.toolStripItemSearch)
            With Me.toolStripItemPrint
                .Text = "印刷(&P)"
                .Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/action_print.gif")
            End With
            toolStripName.Items.Add(Me.toolStripItemPrint)
            toolStripName.Items.Add(Me.toolStripSep)
            With Me.toolStripItemEnd
                .Text = "閉じる(&E)"
                .Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/action_stop.gif")
            End With
            toolStripName.Items.Add(Me.toolStripItemEnd)
            ' Handlers are attached only here, so calling this method twice would fire each click
            ' twice.
            AddHandler toolStripItemSearch.Click, AddressOf toolstripSearch_Click
            AddHandler toolStripItemPrint.Click, AddressOf toolstripItemPrint_Click
            AddHandler toolStripItemEnd.Click, AddressOf toolstripEnd_Click
        Catch ex As Exception
            errProc("frmLabel-toolStripMenuSet", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows "N件のデータを検索しました" for the active view's item count, or clears the label when that view
    ''' is empty.
    ''' </summary>
    Private Sub searchRet()
        Try
            If tkTab.SelectedIndex = 0 Then
                If tkView.Items.Count = 0 Then
                    ToolStripStatusLabelOp.Text = Nothing
                Else
                    ToolStripStatusLabelOp.Text = tkView.Items.Count & "件のデータを検索しました"
                End If
            Else
                If shiView.Items.Count = 0 Then
                    ToolStripStatusLabelOp.Text = Nothing
                Else
                    ToolStripStatusLabelOp.Text = shiView.Items.Count & "件のデータを検索しました"
                End If
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The final Print state depends only on whether the active view has items; the earlier True is
    ''' always overwritten. Search and the kana checkbox are always re-enabled.
    ''' </summary>
    Private Sub objEnabled()
        Try
            If tkTab.SelectedIndex = 0 Then
                toolStripItemSearch.Enabled = True
                toolStripItemPrint.Enabled = True
                chkKana.Enabled = True
                If tkView.Items.Count <> 0 Then
                    toolStripItemPrint.Enabled = True
                Else
                    toolStripItemPrint.Enabled = False
                End If
                ' Refills the combo if it has been emptied, so it always offers the ranges before
                ' a filter can be chosen.
                If cmbkana.Items.Count = 0 Then kanacmbSet()
            Else
                toolStripItemSearch.Enabled = True
                toolStripItemPrint.Enabled = True
                If shiView.Items.Count <> 0 Then
                    toolStripItemPrint.Enabled = True
                Else
                    toolStripItemPrint.Enabled = False
                End If
                chkKana.Enabled = True
                If cmbkana.Items.Count = 0 Then kanacmbSet()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The eleven entries must stay in the same order as myKana in GetDispData, because that array
    ''' is read by SelectedIndex - 1.
    ''' </summary>
    Private Sub kanacmbSet()
        Dim i As Integer = 0
        Dim myKana As String() = New String() {"全て", "ア～オ迄", "カ～コ迄", "サ～ソ迄", "タ～ト迄", "ナ～ノ迄", "ハ～ホ迄", "マ～モ迄", "ヤ～ヨ迄", "ラ～ロ迄", "ワ～ン迄"}
        Try
            ' Detaching the handler keeps Clear and the SelectedIndex = 0 below from triggering a
            ' query. The handler is reattached after the list is rebuilt.
            RemoveHandler Me.cmbkana.SelectedIndexChanged, AddressOf Me.cmbkana_SelectedIndexChanged
            With cmbkana
                .Items.Clear()
                For i = LBound(myKana) To UBound(myKana)
                    .Items.Add(myKana(i))
                Next i
                .SelectedIndex = 0
            End With
            AddHandler Me.cmbkana.SelectedIndexChanged, AddressOf Me.cmbkana_SelectedIndexChanged

        Catch ex As Exception
            Throw
        End Try
    End Sub
End Class
