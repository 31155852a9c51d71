' Sets up the supplier ledger form's two list views (a checkbox header list of suppliers and a
' detail list of slip lines), finds the tax-rate period containing a date, and builds the toolbar.
' Double-clicking a detail row rebuilds the slip-line list from FS50ArrayList and opens that
' line's slip through COMMONMDL.伝票DispMain, but only while frmInpDen is hidden. MouseDown and
' MouseLeave show and clear a hint in MellaVex's status label. Both list views read SubItems(2),
' so viewInt must have created the columns before rows are added.
Partial Public Class frmshMoto
    Inherits System.Windows.Forms.Form

    '請求書コレクション
    ''' <summary>
    ''' 指定された日付の日付配列上の位置を返します（消費税率のみ検索）
    ''' </summary>
    ''' <param name="meiDataCntR">日付配列</param>
    ''' <param name="strDate">検索する日付</param>
    ''' <returns>0以上　対象日付が存在する日付配列数、存在しない場合は0</returns>
    Private Function indexZei(ByRef meiDataCntR As ArrayList, ByVal strDate As String) As Long
        Try
            Dim cntM As Integer = 0
            ' Returns the first element whose zeiStart..zeiEnd range holds strDate. The values are
            ' compared as strings, not dates, so they must share one fixed-width format: with
            ' ranges "100"-"199" and "200"-"299", strDate "250" returns 1.
            For cntM = 0 To meiDataCntR.Count - 1
                If strDate >= meiDataCntR(cntM).zeiStart And strDate <= meiDataCntR(cntM).zeiEnd Then
                    ' If the list is empty or no range matches, nothing is assigned and the
                    ' function returns 0, the same value as a match on the first element.
                    indexZei = cntM
                    Exit Function
                End If
            Next
        Catch ex As Exception
            ' Rethrows unchanged, so the caller handles any error, including late-bound member
            ' lookups that fail on elements without zeiStart or zeiEnd.
            Throw
        End Try
    End Function
    ''' <summary>
    ''' 一覧表示にかかわる初期設定を行います
    ''' </summary>
    ''' <returns>初期設定の成否</returns>
    ''' <remarks>
    ''' <para>ヘッダー部と明細部の初期設定を行う。</para>
    ''' </remarks>
    Private Function viewInt() As Boolean
        Try
            With shi_header
                .CheckBoxes = True          'チェックボックス
                ' Clearing first lets this method run again without doubling the columns.
                .Columns.Clear()            'カラムのクリア
                ' The header column widths add up to 740, which fits inside this width of 745.
                .Width = 745                'サイズ設定
                .View = View.Details        'スタイル
                .LabelEdit = False          '編集
                .HideSelection = False      'アイテムの状態
                .AllowColumnReorder = True  'カラムの入れ替え
                .FullRowSelect = True       '行選択スタイル
                .GridLines = True           '罫線
                ' Columns are added in this order, so SubItems indexes follow it even after the
                ' user drags columns, because AllowColumnReorder only changes the display order.
                .Columns.Add("コード", 70, HorizontalAlignment.Right)
                .Columns.Add("仕入先名", 170, HorizontalAlignment.Left)
                .Columns.Add("前月残", 70, HorizontalAlignment.Right)
                .Columns.Add("支払額", 70, HorizontalAlignment.Right)
                .Columns.Add("差引額", 70, HorizontalAlignment.Right)
                .Columns.Add("仕入額", 70, HorizontalAlignment.Right)
                .Columns.Add("消費税", 70, HorizontalAlignment.Right)
                .Columns.Add("当月残", 70, HorizontalAlignment.Right)
                .Columns.Add("約定", 50, HorizontalAlignment.Left)
                .Columns.Add("税", 30, HorizontalAlignment.Center)
            End With

            With shi_meisai
                .Columns.Clear()            'カラムのクリア
                ' These detail column widths also add up to 740.
                .Width = 745                'サイズ設定
                .View = View.Details        'スタイル
                .LabelEdit = False          '編集
                .HideSelection = False      'アイテムの状態
                .AllowColumnReorder = True  'カラムの入れ替え
                .FullRowSelect = True       '行選択スタイル
                .GridLines = True           '罫線
                .Columns.Add("伝票日付", 70, HorizontalAlignment.Right)
                .Columns.Add("伝票No", 70, HorizontalAlignment.Right)
                ' This is SubItems(2), which the mouse handlers test to tell blank rows from slip
                ' rows.
                .Columns.Add("取引", 50, HorizontalAlignment.Left)
                .Columns.Add("商品名など", 150, HorizontalAlignment.Left)
                .Columns.Add("数量", 50, HorizontalAlignment.Right)
                .Columns.Add("単位", 50, HorizontalAlignment.Left)
                .Columns.Add("単価", 60, HorizontalAlignment.Right)
                .Columns.Add("金額", 70, HorizontalAlignment.Right)
                .Columns.Add("税", 30, HorizontalAlignment.Center)
                .Columns.Add("支払額", 70, HorizontalAlignment.Right)
                .Columns.Add("差引額", 70, HorizontalAlignment.Right)
            End With

            ' The function only ever returns True. Any failure is rethrown instead of being
            ' reported as False.
            viewInt = True
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' 仕入先元帳の明細をダブルクリックして呼び出された時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub shi_meisai_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles shi_meisai.DoubleClick
        Dim HANBAIMeiList As New ArrayList                  '明細データクラス配列
        Dim selectIndex As Integer = 0                      '選択された配列要素数
        Dim denDispFase As String = Nothing                 '呼び出し元の表示区分

        Dim selectItem As New ListViewItem
        Dim errorMsg As String = Nothing
        Try
            '選択されている場合
            If shi_meisai.SelectedItems.Count > 0 Then
                '伝票入力フォーム非表示中の場合?
                If frmInpDen.Visible = False Then
                    selectItem = shi_meisai.SelectedItems(0)      'リストビューで選択されたアイテムを取得
                    'クリアデータでない場合
                    If selectItem.SubItems(2).Text <> Nothing Then
                        '表示データクラス配列の再編成に成功
                        If COMMONMDL.伝票明細再編成(FS50ArrayList, HANBAIMeiList) = True Then
                            ' Row n of the view maps to element n−1. For example, the fourth row
                            ' (Index 3) reads element 2, so the view's first row has no element of
                            ' its own.
                            selectIndex = CInt(shi_meisai.SelectedItems(0).Index.ToString) - 1
                            '購買の場合
                            If HANBAIMeiList.Item(selectIndex).FS50010R = "3" Then
                                denDispFase = "2"
                            Else
                                denDispFase = "3"
                            End If
                            '伝票入力フォームに表示
                            errorMsg = COMMONMDL.伝票DispMain(CLng(HANBAIMeiList.Item(selectIndex).FS50050R), denDispFase)
                            '表示処理にエラー発生してる?
                            If Not errorMsg = Nothing Then
                                '通常エラー処理
                                COMMONMDL.errProc("frmshMoto-shi_meisai_DoubleClick", errorMsg)
                            End If
                        End If
                    End If
                Else
                    '伝票入力フォーム表示中の場合
                    MsgBox("伝票入力フォーム起動中の為表示できません", MsgBoxStyle.Exclamation, "仕入先元帳")
                End If
            End If
        Catch ex As Exception
            ' Exceptions are reported here rather than rethrown, so a failed double-click never
            ' closes the form.
            COMMONMDL.errProc("frmshMoto-shi_meisai_DoubleClick", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' リストビューアイテムにマウスが下降した時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub shi_meisai_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles shi_meisai.MouseDown
        Dim selectMeisaiItem As New ListViewItem
        Try
            '選択されている場合
            If shi_meisai.SelectedItems.Count > 0 Then
                selectMeisaiItem = shi_meisai.SelectedItems(0)
                'クリアデータでない場合
                If selectMeisaiItem.SubItems(2).Text <> Nothing Then
                    ' The hint is shown only for rows that the double-click handler would open,
                    ' using the same SubItems(2) test.
                    MellaVex.ToolStripStatusLabelOp.Text = "ダブルクリックで伝票明細を表示します"
                Else
                    MellaVex.ToolStripStatusLabelOp.Text = Nothing
                End If
            End If
        Catch ex As Exception
            COMMONMDL.errProc("frmshMoto-shi_meisai_MouseDown", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' リストビューアイテムからマウスが離れた時の処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub shi_meisai_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles shi_meisai.MouseLeave
        Try
            ' Clears any hint set in MouseDown once the pointer leaves the list.
            MellaVex.ToolStripStatusLabelOp.Text = Nothing
        Catch ex As Exception
            COMMONMDL.errProc("frmshMoto-shi_meisai_MouseLeave", ex.ToString)
        End Try
    End Sub
#Region "メニューバー処理"
    ''' <summary>
    ''' ツールストリップメニューの設定
    ''' </summary>
    ''' <param name="toolStripName"></param>
    Private Sub toolStripMenuSet(ByVal toolStripName As ToolStrip)
        Try

            '検索
            With toolStripItemSearch
                .Text = "検索(&S)"
                ' Each icon is loaded from the icons folder under the application path. A missing
                ' file makes the Bitmap constructor throw, which skips every later item and all
                ' the handler wiring below.
                .Image = New Bitmap(FETCHCLS.GetAppPath + "/icons/page_find.gif")
            End With
            toolStripName.Items.Add(toolStripItemSearch)

            toolStripItemPrint.Text = "印刷(&I)"
            toolStripItemPrintPreView.Text = "プレビュー(&V)"
            '印刷
            With toolStripDropDownPrint
                .Text = "印刷(&P)"
                .Image = New Bitmap(FETCHCLS.GetAppPath + "/icons/action_print.gif")
                ' Print and preview are added to the dropdown, not to the toolbar, so only the
                ' dropdown itself is added to toolStripName.
                .DropDownItems.Add(toolStripItemPrint)
                .DropDownItems.Add(toolStripItemPrintPreView)
            End With
            toolStripName.Items.Add(toolStripDropDownPrint)

            'エクセル
            With toolStripItemExcel
                .Text = "エクセル(&X)"
                .Image = New Bitmap(FETCHCLS.GetAppPath + "/icons/table.gif")
            End With
            toolStripName.Items.Add(toolStripItemExcel)

            'ツールバーの区切りバー
            toolStripName.Items.Add(toolStripSep)

            '閉じる
            With toolStripItemEnd
                .Text = "閉じる(&E)"
                .Image = New Bitmap(FETCHCLS.GetAppPath + "/icons/action_stop.gif")
            End With
            toolStripName.Items.Add(toolStripItemEnd)

            'イベントトリガ
            '検索
            AddHandler toolStripItemSearch.Click, AddressOf toolstripSearch_Click
            '印刷
            AddHandler toolStripItemPrint.Click, AddressOf toolstripPrintPut_Click
            'プレビュー
            AddHandler toolStripItemPrintPreView.Click, AddressOf toolstripPrintPreView_Click
            'エクセル
            AddHandler toolStripItemExcel.Click, AddressOf toolstripExcel_Click
            '閉じる
            AddHandler toolStripItemEnd.Click, AddressOf toolstripEnd_Click

        Catch ex As Exception
            ' Errors are reported, not rethrown, so the form can still open with a partly built
            ' toolbar.
            COMMONMDL.errProc("frmShMoto-toolStripMenuSet", ex.ToString)
        End Try

    End Sub
#End Region

End Class
