' Handles the events of a three-tab sales report form and runs its search, with tab 0 the product
' sales table, tab 1 the customer ledger and tab 2 the product ledger. A search goes from
' dataDisp, which checks the code range, to GetDispData, which builds SQL against FT10 for tab 1
' or FS30 for tabs 0 and 2 and loads FT10ArrayList or FS30ArrayList. It then goes to uriData,
' which fetches detail rows into FS50ArrayList and totals them into the same list, and finally to
' a tab-specific display function. The print, preview and Excel handlers read those same lists,
' and the toolbar's enabled state is kept in step with which list holds rows. The private helpers
' rethrow exceptions, so each event handler's Try block is the one place where failures are
' reported through errProc.
Option Explicit On

Imports System.Drawing.Printing
Imports System.Collections
Partial Public Class frmUriSyohin
    Inherits System.Windows.Forms.Form

#Region "<---イベントプロシージャ--->"
    ''' <summary>
    ''' レポートのタブを選択した場合
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub uriSyPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uriSyPage.Click
        Try
            ' Menus are re-evaluated first so print and Excel match the row count of the newly
            ' selected tab before any start and end codes are reset.
            menuEnabled()
            If uriSyPage.SelectedIndex = 0 Then
                ' StartEndSet runs on every tab, but chkBun is only usable on tab 0, and only when
                ' syView already has rows to split.
                If StartEndSet() = True Then
                    If syView.Items.Count <> 0 Then

                        chkBun.Enabled = True

                    Else
                        ' With no rows on tab 0, chkBun is also unchecked so that an earlier
                        ' choice is not carried into the next search.
                        With chkBun
                            .Checked = False
                            .Enabled = False
                        End With
                    End If
                Else
                    errProc("frmUriSyohin-uriSyPage_Click", "スタートエンド設定に失敗しました")
                End If

            ElseIf uriSyPage.SelectedIndex = 1 Then
                If StartEndSet() = False Then
                    errProc("frmUriSyohin-uriSyPage_Click", "スタートエンド設定に失敗しました")
                End If
                ' Tabs 1 and 2 always disable chkBun, whether or not StartEndSet succeeded.
                chkBun.Enabled = False

            Else
                If StartEndSet() = False Then
                    errProc("frmUriSyohin-uriSyPage_Click", "スタートエンド設定に失敗しました")
                End If
                chkBun.Enabled = False
            End If
        Catch ex As Exception
            errProc("frmUriSyohin-uriSyPage_Click", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' 得意別商品台帳のヘッダーをクリック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tk_header_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tk_header.Click
        Try
            Dim lst_Item As ListViewItem

            ' Clicking empty space in the list leaves no selection, so nothing is done in that
            ' case.
            If tk_header.SelectedIndices.Count > 0 Then
                lst_Item = tk_header.SelectedItems(0)

                ' Sub-items 6 and 7 are parsed with CDbl, so non-numeric text throws and ends up
                ' in the Catch below. For example, "0" and "0" clear the detail list, while "0"
                ' and "1500" show it.
                If (CDbl(lst_Item.SubItems(6).Text) <> 0) Or _
                    (CDbl(lst_Item.SubItems(7).Text) <> 0) Then

                    If tk_meisai_DispFunc() = False Then
                        errProc("frmUriSyohin-tk_header_Click", "台帳明細表示に失敗しました")
                    End If

                Else

                    ' With both values zero there is nothing to show, so the detail list is
                    ' emptied and given a fixed width of 735 instead of being filled.
                    With tk_meisai
                        .Items.Clear()
                        .Width = 735
                    End With

                End If
            End If

        Catch ex As Exception
            errProc("frmUriSyohin-tk_header_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 得意先別商品売上管理表チェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tk_header_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles tk_header.ItemCheck
        Try
            ' ItemCheck fires before the check state changes, and ItemChecked fires after it.
            ' Storing the index here lets tk_header_ItemChecked find which FT10ArrayList entry was
            ' toggled, because ItemCheckedEventArgs does not provide an index directly.
            intDataCnt = e.Index

        Catch ex As Exception
            errProc("frmUriSyohin-tk_header_ItemCheck", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' プレビュー、印刷、エクセルメニュー設定
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tk_header_ItemChecked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles tk_header.ItemChecked
        Try

            ' Any checked row can enable print and Excel, but the entry at intDataCnt must have a
            ' nonzero tkDataCnt. When that count is zero, the menus keep whatever state they
            ' already had.
            If tk_header.CheckedItems.Count >= 1 Then

                ' intDataCnt indexes FT10ArrayList directly, so the rows of tk_header must be in
                ' the same order as the list they were built from.
                If FT10ArrayList(intDataCnt).tkDataCnt <> 0 Then
                    toolStripDropDownPrint.Enabled = True
                    toolStripItemExcel.Enabled = True
                End If
            Else

                ' Unchecking the last row always disables both menus, whatever the data counts
                ' are.
                toolStripDropDownPrint.Enabled = False
                toolStripItemExcel.Enabled = False
            End If

        Catch ex As Exception
            errProc("frmUriSyohin-tk_header_ItemChecked", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 商品別得意先台帳のヘッダー
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub sy_header_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sy_header.Click
        Try
            Dim lst_Item As ListViewItem

            If sy_header.SelectedIndices.Count > 0 Then
                lst_Item = sy_header.SelectedItems(0)

                ' Mirrors tk_header_Click for the product ledger. If either sub-item 6 or 7 is
                ' nonzero, sy_meisai is filled; otherwise it is cleared and set to width 735.
                If (CDbl(lst_Item.SubItems(6).Text) <> 0) Or _
                    (CDbl(lst_Item.SubItems(7).Text) <> 0) Then

                    If sy_meisai_DispFunc() = False Then
                        errProc("frmUriSyohin-sy_header_Click", "台帳明細表示に失敗しました")
                    End If

                Else

                    With sy_meisai
                        .Items.Clear()
                        .Width = 735
                    End With

                End If
            End If

        Catch ex As Exception
            errProc("frmUriSyohin-sy_header_Click", ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' 商品別得意先台帳チェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub sy_header_ItemCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles sy_header.ItemCheck
        Try
            ' Same role as in tk_header_ItemCheck: it records the index for sy_header_ItemChecked,
            ' which runs after the state change. The two lists share one intDataCnt field.
            intDataCnt = e.Index

        Catch ex As Exception
            errProc("frmUriSyohin-sy_header_ItemCheck", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Enables print and Excel when at least one product row is checked and the FS30ArrayList entry
    ''' of the row just toggled has a nonzero syDataCnt; unchecking every row disables them.
    ''' </summary>
    Private Sub sy_header_ItemChecked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles sy_header.ItemChecked
        Try

            If sy_header.CheckedItems.Count >= 1 Then
                If FS30ArrayList(intDataCnt).syDataCnt <> 0 Then
                    toolStripDropDownPrint.Enabled = True
                    toolStripItemExcel.Enabled = True
                End If
            Else
                toolStripDropDownPrint.Enabled = False
                toolStripItemExcel.Enabled = False
            End If

        Catch ex As Exception
            errProc("frmUriSyohin-sy_header_ItemChecked", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' 検索実行処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub toolstripSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' A False return from dataDisp is reported here, while any exception it rethrows is
            ' reported by the Catch.
            If dataDisp() = False Then
                errProc("frmUriSyohin-toolstripSearch_Click", "検索処理に失敗しました。")
            End If
        Catch ex As Exception
            errProc("frmUriSyohin-toolstripSearch_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' ドロップダウンボタンより印刷の場合
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub toolStripDropDownPrintPut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' strName is indexed by uriSyPage.SelectedIndex, so the order of these titles must match
        ' the tab order 0, 1 and 2. The same array is repeated in the preview and Excel handlers.
        Dim strName() As String = {"商品売上管理表", _
                                   "得意先別商品台帳", _
                                   "商品別得意先台帳"}
        Dim strMessage As String = Nothing

        Try


            ' MsgBox returns a MsgBoxResult, which is stored in a String and compared with vbYes;
            ' only the Yes button goes on to print.
            strMessage = MsgBox(strName(uriSyPage.SelectedIndex) & "印刷を開始します", _
                      MsgBoxStyle.Information + MsgBoxStyle.YesNo, "商品売上管理表")

            If strMessage = vbYes Then

                ' intPrint must succeed before Print is called. Print raises the prtDoc print
                ' events that draw the pages, and it uses the document name set just before it.
                If intPrint() = True Then
                    prtDoc.DocumentName = strName(uriSyPage.SelectedIndex) 'プリンターに送るドキュメント名

                    prtDoc.Print()  '印刷
                Else
                    errProc("frmUriSyohin-toolStripDropDownPrintPut_Click,", "印刷初期設定に失敗しました")
                End If
            End If
        Catch ex As Exception
            errProc("frmUriSyohin-toolStripDropDownPrintPut_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' ドロップダウンボタンよりプレビューの場合
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub toolStripDropDownPrintPreView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strName() As String = {"商品売上管理表", _
                           "得意先別商品台帳", _
                           "商品別得意先台帳"}
        Dim strMessage As String = Nothing

        Try


            ' Same confirmation flow as printing. Here, after intPrint succeeds, the preview form
            ' is shown for prtDoc instead of printing it directly.
            strMessage = MsgBox(strName(uriSyPage.SelectedIndex) & "プレビューを開始します", _
                      MsgBoxStyle.Information + MsgBoxStyle.YesNo, "商品売上管理表")

            If strMessage = vbYes Then
                If intPrint() = True Then
                    prtDoc.DocumentName = strName(uriSyPage.SelectedIndex) 'プリンターに送るドキュメント名

                    With prtView

                        ' The preview is shown modeless as an MDI child of MellaVex, so this
                        ' handler returns while the preview is still open.
                        .MdiParent = MellaVex

                        .Show()

                    End With
                Else
                    errProc("frmUriSyohin-toolStripDropDownPrintPreView_Click,", "印刷初期設定に失敗しました")
                End If
            End If
        Catch ex As Exception
            errProc("frmUriSyohin-toolStripDropDownPrintPreView_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' エクセル出力
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub toolstripItemExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strName() As String = {"商品売上管理表", _
                                   "得意先別商品台帳", _
                                   "商品別得意先台帳"}
        Dim strMessage As String = Nothing

        Try

            ' Tabs 0 and 2 both export FS30ArrayList through different writers, and tab 1 exports
            ' FT10ArrayList. Each list must already be filled by a search on the current tab.
            strMessage = MsgBox(strName(uriSyPage.SelectedIndex) & "をエクセルに出力します", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "商品売上管理表")
            If strMessage = vbYes Then
                If uriSyPage.SelectedIndex = 0 Then
                    If syExcel(FS30ArrayList) = False Then
                        errProc("frmUriSyohin-tolstripItemExcel_Click", "商品売上管理表作成に失敗しました")
                    End If

                ElseIf uriSyPage.SelectedIndex = 1 Then
                    If xyLafTkExcel(FT10ArrayList) = False Then
                        errProc("frmUriSyohin-tolstripItemExcel_Click", "得意先別商品台帳作成に失敗しました")
                    End If

                ElseIf uriSyPage.SelectedIndex = 2 Then
                    If xyLafSyExcel(FS30ArrayList) = False Then
                        errProc("frmUriSyohin-tolstripItemExcel_Click", "商品別得意先台帳作成に失敗しました")
                    End If
                End If
            End If

        Catch ex As Exception
            errProc("frmUriSyohin-tolstripItemExcel_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 閉じる
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub toolstripEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Dispose closes the form and releases its controls in one step, without going through
            ' the form's closing events first.
            Me.Dispose()
        Catch ex As Exception
            errProc("frmUriSyohin-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 全件指定チェック
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.Click
        Try
            ' When all codes are chosen, StartEndSet resets the range first, and the combos are
            ' disabled only if that reset succeeds. GetDispData then leaves out its where clause
            ' entirely.
            If chkAll.Checked = True Then
                If StartEndSet() = True Then
                    cmbScode.Enabled = False
                    cmbEcode.Enabled = False
                Else
                    errProc("frmUriSyohin-chkAll_Click", "開始終了コード設定に失敗しました")
                End If
            Else
                ' Unchecking gives back manual range entry. The combo text is read again on the
                ' next search.
                cmbScode.Enabled = True
                cmbEcode.Enabled = True
            End If

        Catch ex As Exception
            errProc("frmUriSyohin-chkAll_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "<---メソッド--->"
    ''' <summary>
    ''' メニューの表示、非表示をおこないます。
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub menuEnabled()
        Try
            ' Each tab enables print and Excel purely from the row count of its own list: syView
            ' for tab 0, tk_header for tab 1 and sy_header for tab 2. Other index values change
            ' nothing.
            If uriSyPage.SelectedIndex = 0 Then
                If syView.Items.Count <> 0 Then
                    toolStripDropDownPrint.Enabled = True
                    toolStripItemExcel.Enabled = True


                Else
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                End If

            ElseIf uriSyPage.SelectedIndex = 1 Then
                If tk_header.Items.Count <> 0 Then
                    toolStripDropDownPrint.Enabled = True
                    toolStripItemExcel.Enabled = True

                Else
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                End If

            ElseIf uriSyPage.SelectedIndex = 2 Then
                If sy_header.Items.Count <> 0 Then
                    toolStripDropDownPrint.Enabled = True
                    toolStripItemExcel.Enabled = True
                Else
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                End If
            End If
        Catch ex As Exception
            ' Rethrows without handling, so the calling event handler's Catch reports the error.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 検索処理を行います
    ''' </summary>
    ''' <remarks></remarks>
    Private Function dataDisp() As Boolean
        Dim strError As String = Nothing
        Try

            ' startEndCheck returns an error message for an invalid range, and only when it
            ' returns Nothing does any database access take place.
            strError = startEndCheck()
            If strError = Nothing Then

                If uriSyPage.SelectedIndex = 0 Then
                    ' Tab 0 enables print, Excel and chkBun as soon as data was fetched, even when
                    ' syDispFunc reports a display failure.
                    If GetDispData() = True Then
                        If syDispFunc(FS30ArrayList) = True Then
                            syView.Focus()
                        Else
                            errProc("frmUriSyohin-dataDisp", "データ表示に失敗しました。")
                        End If

                        ' chkBun is turned on here because syView now has rows; uriSyPage_Click
                        ' uses the same rule when the tab is revisited.
                        toolStripDropDownPrint.Enabled = True
                        toolStripItemExcel.Enabled = True
                        chkBun.Enabled = True

                    Else

                        ' When no data was found, the menus are disabled and the old rows are
                        ' cleared so that stale results cannot be printed or exported.
                        toolStripDropDownPrint.Enabled = False
                        toolStripItemExcel.Enabled = False
                        syView.Items.Clear()
                    End If

                ElseIf uriSyPage.SelectedIndex = 1 Then
                    If GetDispData() = True Then
                        If tk_header_DispFunc(FT10ArrayList) = True Then
                            ' Tabs 1 and 2 call menuEnabled after display, so the menus follow the
                            ' actual row count of the header list rather than being set
                            ' unconditionally.
                            menuEnabled()
                            tk_header.Focus()
                        Else
                            errProc("frmUriSyohin-dataDisp", "データ表示に失敗しました。")
                        End If

                    Else
                        toolStripDropDownPrint.Enabled = False
                        toolStripItemExcel.Enabled = False
                        tk_header.Items.Clear()
                    End If

                Else
                    If GetDispData() = True Then

                        If sy_header_DispFunc(FS30ArrayList) = True Then
                            menuEnabled()
                            sy_header.Focus()
                        Else
                            errProc("frmUriSyohin-dataDisp", "データ表示に失敗しました。")
                        End If


                    Else
                        toolStripDropDownPrint.Enabled = False
                        toolStripItemExcel.Enabled = False
                        sy_header.Items.Clear()
                    End If
                End If
            Else
                ' An invalid range only shows a warning. The function still returns True below, so
                ' the caller does not also log an error.
                MsgBox(strError, MsgBoxStyle.Exclamation, "商品売上管理表")
            End If

            ' Reaching this line means no exception occurred, so a True result only says the
            ' search path ran, not that rows were found.
            dataDisp = True
        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' 更新日付を取得する
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function selDate() As String

        '更新年月"
        selDate = cmbNen.Text & sMark
        ' The year text, the separator sMark and the month text are joined first, and the combined
        ' text is then passed through cnvSeireki. That result is the period that uriData gives to
        ' fromToEnd.
        selDate = selDate & cmbMonth.Text

        selDate = cnvSeireki(selDate)
    End Function

    ''' <summary>
    ''' データベースより売上データを取得を行うこと
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetDispData() As Boolean
        Dim strSQL As String = Nothing
        Dim i As Integer = 0
        Dim lngTotal(3) As Long

        Try

            ' Cursor.Current only affects the current message loop, so the wait cursor lasts while
            ' this method blocks and resets once control returns to the UI.
            Cursor.Current = Cursors.WaitCursor

            ' Tab 1 reads the ten FT10 columns keyed by FT10010, and the other tabs read three
            ' FS30 columns. The column lists must match what uriageSet and sySet read from each
            ' row.
            If Me.uriSyPage.SelectedIndex = 1 Then '得意先別商品台帳

                strSQL = "select FT10010,"
                strSQL = strSQL & "FT10020,"
                strSQL = strSQL & "FT10040,"
                strSQL = strSQL & "FT10060,"
                strSQL = strSQL & "FT10080,"
                strSQL = strSQL & "FT10090,"
                strSQL = strSQL & "FT10100,"
                strSQL = strSQL & "FT10150,"
                strSQL = strSQL & "FT10160,"
                strSQL = strSQL & "FT10170 from FT10"

                If Me.chkAll.Checked = False Then
                    ' Each bound is the first 13 characters of the combo text, trimmed, with
                    ' single quotes doubled so the value stays inside the SQL literal. For
                    ' example, "0001234567890 Name" becomes '0001234567890'.
                    strSQL = strSQL & " where FT10010 between '" & Replace(Trim(Microsoft.VisualBasic.Left(Me.cmbScode.Text, 13)), "'", "''") & "'"

                    strSQL = strSQL & " and '" & Replace(Trim(Microsoft.VisualBasic.Left(Me.cmbEcode.Text, 13)), "'", "''") & "'"
                End If

                strSQL = strSQL & " order by FT10010"

                ' uriageSet fills FT10ArrayList from the query. Only after that does uriData fetch
                ' the detail rows and total them into the same list, so this order has to be kept.
                If uriageSet(strSQL, Me.FT10ArrayList) = True Then
                    If uriData() = False Then
                        GetDispData = True
                        Exit Function
                    End If

                    ' blnTkPrt has to succeed before tkUriEdit edits the totals. A False result
                    ' makes the whole fetch report no data.
                    If blnTkPrt(FT10ArrayList) = True Then

                        If tkUriEdit(FT10ArrayList) = True Then

                            ' Any entry with a nonzero tkDataCnt marks the fetch as having data.
                            ' The four totals summed here are not added to FT10ArrayList, because
                            ' only tab 0 gets a total row.
                            For i = 0 To FT10ArrayList.Count - 1

                                If FT10ArrayList(i).tkDataCnt <> 0 Then

                                    GetDispData = True
                                End If

                                lngTotal(0) = lngTotal(0) + FT10ArrayList(i).tkMuri
                                lngTotal(1) = lngTotal(1) + FT10ArrayList(i).tkMara
                                lngTotal(2) = lngTotal(2) + FT10ArrayList(i).tkRuri
                                lngTotal(3) = lngTotal(3) + FT10ArrayList(i).tkRara
                            Next

                        Else
                            errProc("frmUriSyohin-GetDispData", "売上データ編集に失敗しました")
                        End If

                    Else
                        GetDispData = False
                        Exit Function
                    End If
                Else
                    GetDispData = False
                    Exit Function

                End If

            Else '商品売上管理表、商品別得意先台帳

                strSQL = "select FS30010,"
                strSQL = strSQL & "FS30020,"
                strSQL = strSQL & "FS30030 from FS30"

                ' Tab 0 filters and sorts by FS30020, using only a 3-character prefix of the
                ' combos, for example "A01 Foods" becomes 'A01'. Tab 2 filters by FS30010 with 13
                ' characters, like tab 1.
                If uriSyPage.SelectedIndex = 0 Then

                    If chkAll.Checked = False Then
                        strSQL = strSQL & " where FS30020 between '" & Replace(Trim(Microsoft.VisualBasic.Left(Me.cmbScode.Text, 3)), "'", "''") & "'"
                        strSQL = strSQL & " and '" & Replace(Trim(Microsoft.VisualBasic.Left(Me.cmbEcode.Text, 3)), "'", "''") & "'"

                    End If

                    strSQL = strSQL & " order by FS30020,FS30010"

                Else

                    If chkAll.Checked = False Then
                        strSQL = strSQL & " where FS30010 between '" & Replace(Trim(Microsoft.VisualBasic.Left(Me.cmbScode.Text, 13)), "'", "''") & "'"
                        strSQL = strSQL & " and '" & Replace(Trim(Microsoft.VisualBasic.Left(Me.cmbEcode.Text, 13)), "'", "''") & "'"
                    End If

                    strSQL = strSQL & " order by FS30010"

                End If

                ' Same sequence as tab 1: sySet loads FS30ArrayList, uriData adds the detail
                ' totals, and then blnSyPrt and syUriEdit run.
                If sySet(strSQL, Me.FS30ArrayList) = True Then
                    If uriData() = False Then
                        GetDispData = True
                        Exit Function
                    End If

                    If blnSyPrt(FS30ArrayList) = True Then

                        If syUriEdit(FS30ArrayList) = True Then

                            For i = 0 To FS30ArrayList.Count - 1
                                If FS30ArrayList(i).syDataCnt <> 0 Then
                                    GetDispData = True
                                End If

                                ' Only entries with a syCode go into the grand total, so a row
                                ' without a code, such as the total row added below, would not be
                                ' counted again.
                                If FS30ArrayList(i).syCode <> Nothing Then
                                    lngTotal(0) = lngTotal(0) + FS30ArrayList(i).syMuri
                                    lngTotal(1) = lngTotal(1) + FS30ArrayList(i).syMara
                                    lngTotal(2) = lngTotal(2) + FS30ArrayList(i).syRuri
                                    lngTotal(3) = lngTotal(3) + FS30ArrayList(i).syRara
                                End If
                            Next


                            ' On tab 0 only, a final entry is appended carrying the four grand
                            ' totals. For example, two products with syMuri of 100 and 250 give a
                            ' total row with syMuri 350. This row is then displayed and exported
                            ' along with the products.
                            If uriSyPage.SelectedIndex = 0 Then '商品売上管理表なら

                                Dim objSyohin As New FETCHCLS.Syohin

                                objSyohin.syName = "◆◇　合計　◇◆"
                                objSyohin.syMuri = lngTotal(0)
                                objSyohin.syMara = lngTotal(1)
                                objSyohin.syRuri = lngTotal(2)
                                objSyohin.syRara = lngTotal(3)

                                'collectionにセット
                                Me.FS30ArrayList.Add(objSyohin)
                            End If

                        Else
                            errProc("frmUriSyohin-GetDispData", "売上データ編集に失敗しました")
                        End If

                    Else
                        GetDispData = False
                        Exit Function
                    End If

                Else
                    GetDispData = False
                    Exit Function

                End If
            End If

            ' After an edit failure has been reported, execution still reaches this line, so True
            ' here means the queries ran rather than that the edit succeeded.
            GetDispData = True

        Catch ex As Exception
            Throw

        End Try

    End Function
    ''' <summary>
    ''' 商品・得意先を求める
    ''' </summary>
    ''' <remarks></remarks>
    Private Function uriData() As Boolean
        Dim strMeisai As String = Nothing
        Dim fromTo As fromToDate = Nothing
        Try

            ' The period comes from selDate. fromTo is passed to fromToEnd and then on to
            ' uriMeiSQL, which builds the detail query; if fromToEnd returns False, no detail is
            ' fetched.
            If fromToEnd(selDate, fromTo, False) = True Then

                strMeisai = uriMeiSQL(fromTo, Nothing)

                ' The status text is shown on frmInpDen, and Refresh repaints it at once, because
                ' the fetch below blocks the UI thread.
                With frmInpDen
                    .ToolStripStatusLabelInfo.Text = "データを読込んでいます…"
                    .Refresh()
                End With

                ' fetchMei fills FS50ArrayList, which is then totalled into FT10ArrayList for tab
                ' 1 or into FS30ArrayList for tabs 0 and 2. The header list must therefore already
                ' be loaded before this call.
                If fetchMei(strMeisai, FS50ArrayList) = True Then

                    If uriSyPage.SelectedIndex = 1 Then '得意先別商品台帳なら
                        If tkUriDataSum(FT10ArrayList, FS50ArrayList) = False Then
                            errProc("frmUriSyohin-uriData", "売上管理データ集計に失敗しました")

                        End If

                    Else
                        If syUriDataSum(FS30ArrayList, FS50ArrayList) = False Then
                            errProc("frmUriSyohin-uriData", "売上管理データ集計に失敗しました")
                        End If

                    End If
                End If
            End If

            ' The status text is cleared whether or not the fetch or totals succeeded, but not
            ' when an exception is thrown.
            With frmInpDen
                .ToolStripStatusLabelInfo.Text = Nothing
                .Refresh()
            End With

            ' Totalling failures are reported through errProc but still return True, so
            ' GetDispData goes on with whatever totals were collected.
            uriData = True
        Catch ex As Exception
            Throw

        End Try
    End Function
#End Region
End Class
