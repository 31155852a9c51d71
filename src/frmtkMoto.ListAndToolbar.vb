' Supports the customer ledger form: it lays out the two list views, finds which tax range holds a
' date, handles mouse actions on the detail list, and builds the toolbar. Double-clicking a detail
' row rebuilds the slip list from FS50ArrayList into a local list via 伝票明細再編成. It then opens that
' slip through 伝票DispMain, unless frmInpDen is already showing. The MouseDown and MouseLeave
' handlers set and clear a double-click hint on MellaVex's status label. Option Strict Off is
' needed because members such as zeiStart and FS50010R are read by late binding on ArrayList
' items.
Option Strict Off
Option Explicit On
Imports FBR
Imports System.Windows.Forms


Partial Public Class frmtkMoto
    Inherits System.Windows.Forms.Form

    '''<summary>
    '''税区分検索
    '''</summary>
    Private Function indexZei(ByRef meiDataCntR As ArrayList, ByVal strDate As String) As Long
        Dim i As Integer
        Try
            ' Scans in order and returns the first index whose range holds strDate, with both ends
            ' included. The values are compared as strings, so equal-length digit strings order
            ' correctly: "0930" < "1001" because the first differing character decides. If no
            ' range matches, the function's default value of 0 is returned.
            For i = 0 To meiDataCntR.Count - 1
                If strDate >= meiDataCntR.Item(i).zeiStart And _
                    strDate <= meiDataCntR.Item(i).zeiEnd Then
                    indexZei = i
                    Exit Function
                End If
            Next
        Catch ex As Exception
            ' Rethrows with the original stack trace, so the caller handles the error.
            Throw
        End Try
    End Function
    '''<summary>
    '''画面初期化
    '''</summary>
    Private Function viewInt() As Boolean
        Try
            ' The header list gives each row a checkbox. Its ten column widths add up to 740
            ' (70+170+six 70s+50+30), which fits the 745-pixel width.
            With uri_header
                .CheckBoxes = True
                ' Clearing first means a repeat call replaces the columns instead of appending a
                ' second set.
                .Columns.Clear()
                .Width = 745
                .View = View.Details
                .LabelEdit = False
                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True
                .Columns.Add("コード", 70, HorizontalAlignment.Right)
                .Columns.Add("得意先名", 170)
                .Columns.Add("前月残", 70, HorizontalAlignment.Right)
                .Columns.Add("入金額", 70, HorizontalAlignment.Right)
                .Columns.Add("差引額", 70, HorizontalAlignment.Right)
                .Columns.Add("売上額", 70, HorizontalAlignment.Right)
                .Columns.Add("消費税", 70, HorizontalAlignment.Right)
                .Columns.Add("当月残", 70, HorizontalAlignment.Right)
                .Columns.Add("約定", 50)
                .Columns.Add("税", 30, HorizontalAlignment.Center)
            End With
            ' The detail list's eleven columns also add up to 740. Column index 2 (取引) is the one
            ' the mouse handlers test to tell slip rows from other rows.
            With uri_meisai
                .Columns.Clear()
                .Width = 745
                .View = View.Details
                .LabelEdit = False
                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True
                .Columns.Add("伝票日付", 70, HorizontalAlignment.Right)
                .Columns.Add("伝票No", 70, HorizontalAlignment.Right)
                .Columns.Add("取引", 50)
                .Columns.Add("商品名など", 150)
                .Columns.Add("数量", 50, HorizontalAlignment.Right)
                .Columns.Add("単位", 50)
                .Columns.Add("単価", 60, HorizontalAlignment.Right)
                .Columns.Add("金額", 70, HorizontalAlignment.Right)
                .Columns.Add("税", 30, HorizontalAlignment.Center)
                .Columns.Add("入金額", 70, HorizontalAlignment.Right)
                .Columns.Add("差引額", 70, HorizontalAlignment.Right)
            End With
            ' The function returns True only if every step succeeds; otherwise the exception
            ' reaches the caller.
            viewInt = True
        Catch ex As Exception
            Throw
        End Try

    End Function
    Private Sub uri_meisai_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles uri_meisai.DoubleClick
        Dim FS50ArrayList2 As New ArrayList
        Dim indexCnt As Integer = 0, return_code As String = Nothing, msg As String = Nothing
        Dim lvw As New ListViewItem
        Try
            If uri_meisai.SelectedItems.Count > 0 Then
                If Not frmInpDen.Visible Then
                    lvw = uri_meisai.SelectedItems(0)
                    ' Comparing a string with Nothing treats Nothing as "", so rows with an empty
                    ' 取引 cell are ignored.
                    If lvw.SubItems(2).Text <> Nothing Then
                        If 伝票明細再編成(FS50ArrayList, FS50ArrayList2) = True Then
                            ' List rows are offset by one from the rebuilt slip list, so selecting
                            ' row 3 reads element 2.
                            indexCnt = CInt(uri_meisai.SelectedItems(0).Index.ToString) - 1
                            ' A FS50010R of "1" gives code "0", and any other value gives "1". The
                            ' code is passed with the slip number FS50050R.
                            If FS50ArrayList2(indexCnt).FS50010R = "1" Then
                                return_code = "0"
                            Else
                                return_code = "1"
                            End If
                            '伝票入力に表示
                            msg = 伝票DispMain(FS50ArrayList2(indexCnt).FS50050R, return_code)
                            ' A non-empty message from 伝票DispMain means failure; it is reported
                            ' and nothing more is done.
                            If msg <> Nothing Then
                                'エラー表示
                                errProc("frmtkMoto-uri_meisai_DoubleClick", msg)
                                Exit Sub
                            End If
                        End If
                    End If
                Else
                    ' Only one slip-entry form may be open at a time, so this shows a warning
                    ' instead.
                    MsgBox("伝票入力フォーム起動中の為表示できません", MsgBoxStyle.Exclamation, "得意先元帳")
                End If

            End If
        Catch ex As Exception
            errProc("frmtkMoto-uri_meisai_DoubleClick", ex.ToString)
        End Try
    End Sub

    Private Sub uri_meisai_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles uri_meisai.MouseDown
        Dim lvw As New ListViewItem
        Try
            If uri_meisai.SelectedItems.Count > 0 Then
                lvw = uri_meisai.SelectedItems(0)
                ' Uses the same column-2 test as the double-click handler, so the hint appears
                ' only on rows that can open a slip. With no selection, the label keeps its
                ' current text.
                If lvw.SubItems(2).Text <> Nothing Then
                    MellaVex.ToolStripStatusLabelOp.Text = "ダブルクリックで伝票明細を表示します"
                Else
                    MellaVex.ToolStripStatusLabelOp.Text = Nothing
                End If
            End If
        Catch ex As Exception
            errProc("frmtkMoto-uri_meisai_MouseDown", ex.ToString)
        End Try
    End Sub

    Private Sub uri_meisai_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles uri_meisai.MouseLeave
        Try
            ' Clears the hint once the pointer leaves the list.
            MellaVex.ToolStripStatusLabelOp.Text = Nothing
        Catch ex As Exception
            errProc("frmShiharai-uri_meisai_MouseLeave", ex.ToString)
        End Try
    End Sub
    '''<summary>
    '''ボタン設定
    '''</summary>
    Private Sub toolStripMenuSet(ByVal toolStripName As ToolStrip)
        Try
            ' Icons load from the icons folder under the application path. A missing file makes
            ' Bitmap throw, which is caught below, and then the later items and handlers are not
            ' added.
            With toolStripItemSearch
                .Text = "検索(&S)"
                .Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/page_find.gif")
            End With

            toolStripName.Items.Add(toolStripItemSearch)

            toolStripItemPrint.Text = "印刷(&I)"

            toolStripItemPrintPreView.Text = "プレビュー(&V)"
            ' The print and preview entries have text only and sit inside this drop-down, which
            ' carries the icon.
            With toolStripDropDownPrint
                .Text = "印刷(&P)"
                .Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/action_print.gif")
                .DropDownItems.Add(toolStripItemPrint)
                .DropDownItems.Add(toolStripItemPrintPreView)
            End With

            toolStripName.Items.Add(toolStripDropDownPrint)

            With toolStripItemExcel
                .Text = "エクセル(&X)"
                .Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/table.gif")
            End With

            toolStripName.Items.Add(toolStripItemExcel)

            toolStripName.Items.Add(toolStripSep)


            With toolStripItemEnd
                .Text = "閉じる(&E)"
                .Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/action_stop.gif")
            End With

            toolStripName.Items.Add(toolStripItemEnd)

            'イベント処理
            AddHandler toolStripItemSearch.Click, AddressOf toolstripSearch_Click
            AddHandler toolStripItemPrint.Click, AddressOf toolstripPrintPut_Click
            AddHandler toolStripItemPrintPreView.Click, AddressOf toolstripPrintPreView_Click
            AddHandler toolStripItemExcel.Click, AddressOf toolstripExcel_Click
            AddHandler toolStripItemEnd.Click, AddressOf toolstripEnd_Click
        Catch ex As Exception
            errProc("frmTkMoto-toolStripMenuSet", ex.ToString)
        End Try
    End Sub

End Class
