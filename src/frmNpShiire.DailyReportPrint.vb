' Prints three paged reports for the purchase daily report form, and handles its two list views
' and its toolbar. Each print function can be called again and again. A call writes a header
' through its matching header routine and places rows with prtProc at fixed row and column
' positions. It returns True while rows remain, keeping its resume index and page number in Static
' locals between calls. After the last row it resets those Statics to zero and returns False, so
' the next job starts at page 1. Double-clicking a list row opens that slip through 伝票DispMain,
' and the toolbar builder wires the search, print, preview, Excel and close items to their
' handlers.
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32

Partial Public Class frmNpShiire
    Inherits System.Windows.Forms.Form

    '初期値設定

#Region "　印刷処理　"

    ''' <summary>
    ''' Prints one page of the payment slip monitor from FS50Edit after harMoDataEdit succeeds, and
    ''' returns True when the page filled before the rows ran out.
    ''' </summary>
    Private Function harPrintMei() As Boolean
        ' FS50p and rdsp are Static, so the position reached on a full page survives to the next
        ' call; rdsp is where the next page resumes.
        Static FS50p As Integer = 0
        Static rdsp As Integer = 0
        ' tblR receives the FS10010R keys in the same order as FS10at, so IndexOf on tblR gives
        ' the FS10at position of the matching supplier record.
        Dim tblR As New ArrayList    '仕入残高一覧
        Dim FS10at As New ArrayList  '取引先台帳
        Dim lngIx As Long = 0
        Dim lngharOut As Long
        Dim intCnt As Integer
        Dim selectary As String = Nothing

        ' lngharOut is the print row and restarts at 4 on every call, so the first loop pass
        ' always prints the header.
        lngharOut = 4
        ' intPage is Static so page numbers keep counting across calls for one job; it is reset
        ' only after the last row.
        Static intPage As Integer = 0
        'ヘッダー処理
        intCnt = 54

        Try
            '処理中であることを示すために
            Cursor.Current = Cursors.WaitCursor

            selectary = "select * from FS10 order by FS10010"
            ' If fetchFS10 returns False, tblR stays empty, every lookup below returns -1, and no
            ' supplier names are printed.
            If fetchFS10(selectary, FS10at) = True Then
                For FS50p = 0 To FS10at.Count - 1     '取引先台帳-終端
                    tblR.Add(FS10at.Item(FS50p).FS10010R)
                Next
            End If
            '請求データ読込
            If harMoDataEdit() = True Then
                ' Starting at rdsp resumes where the previous page stopped; the For statement
                ' reassigns the Static FS50p on each call.
                For FS50p = rdsp To FS50Edit.Count - 1   '仕入残高一覧終端
                    If lngharOut = 4 Then                       'OUTPUT行Ⅰ
                        intPage = intPage + 1
                        harheadPrint(intPage)                  'ヘッダー出力
                        ' The value stays 4 here; the increment below moves the first data line of
                        ' each page to row 5.
                        lngharOut = 4
                    End If
                    If lngharOut > intCnt Then              '１ページ目の行数出力チェック
                        ' The row that did not fit is kept in rdsp, so it becomes the first row of
                        ' the next page.
                        rdsp = FS50p                        '次のデータ取得位置保持
                        Return True
                    End If
                    lngharOut = lngharOut + 1               'OUTPUT行＋１
                    '連続仕入の時仕入先を無視 - 04/10/06
                    If FS50Edit.Item(FS50p).FS50010R <> Nothing Then
                        ' Supplier code, name and slip number print only on a slip's first line
                        ' (FS50060R = 1) or on the first data row of a page, so a slip that
                        ' continues onto a new page repeats them.
                        If FS50Edit.Item(FS50p).FS50060R = 1 Or lngharOut = 5 Then
                            ' When FC00040Z is "1" the code is printed at column 20 instead of 30.
                            If COMMONMDL.FC00040Z = "1" Then
                                Call prtProc(CInt(lngharOut), 20, FS50Edit.Item(FS50p).FS50030R)                    '管理コード
                            Else
                                Call prtProc(CInt(lngharOut), 30, FS50Edit.Item(FS50p).FS50030R)                   '仕入先コード
                            End If
                            ' Finds the supplier by FS50070R among the FS10 keys; a miss leaves
                            ' the name column blank.
                            lngIx = tblR.IndexOf(FS50Edit.Item(FS50p).FS50070R)
                            If lngIx <> -1 Then
                                Call prtProc(CInt(lngharOut), 130, cvCharByte(FS10at.Item(CInt(lngIx)).FS10060R, 1, 20))    '仕入先名称
                            End If
                            Call prtProc(CInt(lngharOut), 340, String.Format("{0,9:########0}", FS50Edit.Item(FS50p).FS50050R))    '伝票no
                        End If
                        Call prtProc(CInt(lngharOut), 440, String.Format("{0,2:#0}", FS50Edit.Item(FS50p).FS50060R))           '行番号
                        Call prtProc(CInt(lngharOut), 470, cvCharByte(hName(FS50Edit.Item(FS50p).FS50020R), 1, 6))      '伝票名区分
                        Call prtProc(CInt(lngharOut), 540, cvCharByte(FS50Edit.Item(FS50p).FS50230R, 1, 20))            '備考
                        Call prtProc(CInt(lngharOut), 760, String.Format("{0,11:###,###,##0}", FS50Edit.Item(FS50p).FS50200R))     '金額
                        Call prtProc(CInt(lngharOut), 870, FS50Edit.Item(FS50p).FS50240R)                   '手形期日

                        Call prtProc(CInt(lngharOut), 980, cvCharByte(FS50Edit.Item(FS50p).FS50120R, 1, 10))         '手形no
                        Call prtProc(CInt(lngharOut), 1080, cvCharByte(FS50Edit.Item(FS50p).FS50140R, 1, 20))        '銀行名
                    Else
                        ' When FS50010R is Nothing the row carries only FS50140R, printed in the
                        ' 備考 column, and the amount.
                        Call prtProc(CInt(lngharOut), 540, cvCharByte(FS50Edit.Item(FS50p).FS50140R, 1, 20))        '銀行名
                        Call prtProc(CInt(lngharOut), 760, String.Format("{0,11:###,###,##0}", FS50Edit.Item(FS50p).FS50200R))     '金額
                    End If
                Next
                '処理中であることを示すために
                Cursor.Current = Cursors.Default
                ' Reaching here means every row was printed; rdsp and intPage go back to 0 so the
                ' next job starts at the first row on page 1.
                rdsp = 0        '次のページへ初期化
                intPage = 0
                '処理中であることを示すために
                Cursor.Current = Cursors.Default
                ' If harMoDataEdit returns False, control skips this block and the function
                ' returns its default False without printing rows.
                Return False
            End If
        Catch ex As Exception
            ' When an exception escapes, rdsp and intPage keep their values.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Writes header rows 2 to 4 of the payment slip monitor, using the year, month and from/to
    ''' days chosen in the combo boxes; the column positions line up with the data columns in
    ''' harPrintMei.
    ''' </summary>
    Private Sub harheadPrint(ByVal intPageNo As Integer)
        Try
            Call prtProc(2, 20, cmbNen.Text & "年" & cmbMonth.Text & "月" & cmbDay.Text & "日～" & cmbtoDay.Text & "日迄")
            Call prtProc(2, 410, "≪　支払伝票モニタ　≫")
            Call prtProc(2, 1180, "Page. " & String.Format("{0,2:#0}", intPageNo))
            ' Date.Today is joined as text, so the creation date follows the current culture's
            ' date format.
            Call prtProc(3, 20, (Date.Today) & "作成")
            Call prtProc(4, 40, "伝票日付")
            Call prtProc(4, 130, "仕入先名")
            Call prtProc(4, 370, "伝票No")
            Call prtProc(4, 440, "行")
            Call prtProc(4, 470, "区分")
            Call prtProc(4, 540, "備　考")
            Call prtProc(4, 820, "金額")
            Call prtProc(4, 870, "手形期日")
            Call prtProc(4, 980, "手形No")
            Call prtProc(4, 1080, "銀行名")
            ' Row 5 is also the row harPrintMei uses for its first data line.
            Call prtLine(5, 20, 1280)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Prints one page of per-supplier daily and monthly totals; each npView entry must expose
    ''' viewCode, viewName, viewdKin and viewmKin, which are read late-bound from the ArrayList
    ''' items.
    ''' </summary>
    Private Function NpShiprintMei(ByVal npView As ArrayList) As Boolean
        ' These Statics are separate from those in harPrintMei, so each report keeps its own page
        ' count and resume position.
        Static NpShiePage As Integer = 0
        Static rdsp As Integer
        Static FS50p As Integer
        Dim lngharOut As Long
        Dim intCnt As Integer

        lngharOut = 4
        'ヘッダー処理
        intCnt = 54

        Try
            '処理中であることを示すために
            Cursor.Current = Cursors.WaitCursor

            For FS50p = rdsp To npView.Count - 1   '仕入残高一覧終端
                If lngharOut = 4 Then                       'OUTPUT行Ⅰ
                    NpShiePage = NpShiePage + 1
                    NpshiheadPrint(NpShiePage)                  'ヘッダー出力
                    ' The first entry goes directly on row 5 after the header.
                    lngharOut = 5
                End If
                ' Each entry takes two rows (5, 7, … 53), so 25 entries fit a page; at 55 the page
                ' ends and the current index is saved.
                If lngharOut > intCnt Then              '１ページ目の行数出力チェック
                    rdsp = FS50p                        '次のデータ取得位置保持
                    Return True
                End If

                Call prtProc(CInt(lngharOut), 30, npView.Item(FS50p).viewCode)   '仕入先コード
                Call prtProc(CInt(lngharOut), 160, cvCharByte(npView.Item(FS50p).viewName, 1, 20)) '仕入先名称
                Call prtProc(CInt(lngharOut), 390, String.Format("{0,11:###,###,##0}", npView.Item(FS50p).viewdKin))  '日報
                Call prtProc(CInt(lngharOut), 520, String.Format("{0,11:###,###,##0}", npView.Item(FS50p).viewmKin))  '月報

                ' Stepping by 2 leaves a blank line between entries.
                lngharOut = lngharOut + 2
            Next
            '処理中であることを示すために
            Cursor.Current = Cursors.Default
            ' All entries printed; resetting lets the next job start from the first entry on page
            ' 1.
            rdsp = 0        '次のページへ初期化
            NpShiePage = 0
            '処理中であることを示すために
            Cursor.Current = Cursors.Default
            Return False

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Header for the supplier daily report: a single day is shown, and the page is narrower than
    ''' the slip monitor, with the rule ending at column 620.
    ''' </summary>
    Private Sub NpshiheadPrint(ByVal intPageNo As Integer)
        Try
            Call prtProc(2, 20, cmbNen.Text & "年" & cmbMonth.Text & "月" & cmbDay.Text & "日")
            Call prtProc(2, 310, "≪　仕入日報　≫")
            Call prtProc(2, 540, "Page. " & String.Format("{0,2:#0}", intPageNo))
            Call prtProc(3, 20, (Date.Today) & "作成")
            Call prtProc(4, 20, "ｺｰﾄﾞ")
            Call prtProc(4, 160, "仕入先名")
            Call prtProc(4, 450, "日報")
            Call prtProc(4, 580, "月報")
            Call prtLine(5, 20, 620)
        Catch
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Prints one page of per-product daily and monthly totals with the same two-row layout and
    ''' 25-entry page as NpShiprintMei; npView is only read here.
    ''' </summary>
    Private Function NpSyShiprintMei(ByRef npView As ArrayList) As Boolean
        Static NpShiePage As Integer = 0
        Static rdsp As Integer
        ' NpSyShip and the other Statics belong to this function alone, so this report resumes and
        ' numbers pages independently of the supplier report.
        Static NpSyShip As Integer
        Dim lngharOut As Long
        Dim intCnt As Integer

        lngharOut = 4
        'ヘッダー処理
        intCnt = 54

        Try
            '処理中であることを示すために
            Cursor.Current = Cursors.WaitCursor

            For NpSyShip = rdsp To npView.Count - 1   '仕入残高一覧終端
                If lngharOut = 4 Then                       'OUTPUT行Ⅰ
                    NpShiePage = NpShiePage + 1
                    NpSyShiheadPrint(NpShiePage)                  'ヘッダー出力
                    lngharOut = 5
                End If
                If lngharOut > intCnt Then              '１ページ目の行数出力チェック
                    rdsp = NpSyShip                        '次のデータ取得位置保持
                    Return True
                End If
                Call prtProc(CInt(lngharOut), 30, npView.Item(NpSyShip).viewCode)   '商品コード
                Call prtProc(CInt(lngharOut), 160, cvCharByte(npView.Item(NpSyShip).viewName, 1, 20)) '商品名称
                Call prtProc(CInt(lngharOut), 390, String.Format("{0,11:###,###,##0}", npView.Item(NpSyShip).viewdKin))  '日報
                Call prtProc(CInt(lngharOut), 520, String.Format("{0,11:###,###,##0}", npView.Item(NpSyShip).viewmKin))  '月報

                lngharOut = lngharOut + 2
            Next
            '処理中であることを示すために
            Cursor.Current = Cursors.Default
            ' All entries printed; resetting the resume index and page number prepares for the
            ' next job.
            rdsp = 0        '次のページへ初期化
            NpShiePage = 0
            '処理中であることを示すために
            Cursor.Current = Cursors.Default
            Return False

        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Header for the product daily report; it matches NpshiheadPrint except for the title and the
    ''' name column label.
    ''' </summary>
    Private Sub NpSyShiheadPrint(ByVal intPageNo As Integer)
        Try
            Call prtProc(2, 20, cmbNen.Text & "年" & cmbMonth.Text & "月" & cmbDay.Text & "日")
            Call prtProc(2, 310, "≪　商品仕入日報　≫")
            Call prtProc(2, 540, "Page. " & String.Format("{0,2:#0}", intPageNo))
            Call prtProc(3, 20, (Date.Today) & "作成")
            Call prtProc(4, 20, "ｺｰﾄﾞ")
            Call prtProc(4, 160, "商品名")
            Call prtProc(4, 450, "日報")
            Call prtProc(4, 580, "月報")
            Call prtLine(5, 20, 620)
        Catch
            Throw
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Opens the selected slip in the slip display when the list row is double-clicked.
    ''' </summary>
    Private Sub shiView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles shiView.DoubleClick
        Dim intSel As Integer = 0
        Dim strDen As String = Nothing
        Dim msgerr As String = Nothing
        Dim lvItem As New ListViewItem
        Try
            If shiView.SelectedItems.Count > 0 Then
                ' Nothing opens while frmInpDen is visible; the user gets a warning instead.
                If frmInpDen.Visible = False Then
                    lvItem = shiView.SelectedItems(0)
                    '明細行ではない場合
                    If lvItem.SubItems(4).Text <> Nothing Then
                        ' The row's position indexes FS50Edit directly, so the list rows must keep
                        ' the same order and count as FS50Edit.
                        intSel = CInt(shiView.SelectedItems(0).Index.ToString)
                        ' This list passes "2" to 伝票DispMain; harView passes "3".
                        strDen = "2"
                        msgerr = 伝票DispMain(FS50Edit.Item(intSel).FS50050R, strDen)
                        If msgerr <> Nothing Then
                            Call errProc("frmNpShiire-shiView_DoubleClick", msgerr)
                        End If
                    End If
                Else
                    MsgBox("伝票入力フォーム起動中の為表示できません", MsgBoxStyle.Exclamation, "仕入日報")
                End If
            End If
        Catch ex As Exception
            Call errProc("frmNpShiire-shiView_DoubleClick", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same as shiView_DoubleClick, but checks the third cell and passes "3".
    ''' </summary>
    Private Sub harView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles harView.DoubleClick
        Dim intSel As Integer = 0
        Dim strDen As String = Nothing
        Dim msgerr As String = Nothing
        Dim lvItem As New ListViewItem
        Try
            If harView.SelectedItems.Count > 0 Then
                If frmInpDen.Visible = False Then
                    lvItem = harView.SelectedItems(0)
                    '明細行ではない場合
                    If lvItem.SubItems(2).Text <> Nothing Then
                        intSel = CInt(harView.SelectedItems(0).Index.ToString)
                        strDen = "3"
                        msgerr = 伝票DispMain(FS50Edit.Item(intSel).FS50050R, strDen)
                        If msgerr <> Nothing Then
                            Call errProc("frmNpShiire-harView_DoubleClick", msgerr)
                        End If
                    End If
                Else
                    MsgBox("伝票入力フォーム起動中の為表示できません", MsgBoxStyle.Exclamation, "仕入日報")
                End If
            End If
        Catch ex As Exception
            Call errProc("frmNpShiire-harView_DoubleClick", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows a double-click hint in the MellaVex status label when the selected row is one that can
    ''' open a slip, and clears it otherwise.
    ''' </summary>
    Private Sub shiView_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles shiView.MouseDown
        Dim lvItem As New ListViewItem
        Try
            If shiView.SelectedItems.Count > 0 Then
                lvItem = shiView.SelectedItems(0)
                If lvItem.SubItems(4).Text <> Nothing Then
                    MellaVex.ToolStripStatusLabelOp.Text = "ダブルクリックで伝票明細を表示します"
                Else
                    MellaVex.ToolStripStatusLabelOp.Text = Nothing
                End If
            End If
        Catch ex As Exception
            Call errProc("frmNpShiire-shiView_MouseDown", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the hint when the pointer leaves the list.
    ''' </summary>
    Private Sub shiView_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles shiView.MouseLeave
        Try
            MellaVex.ToolStripStatusLabelOp.Text = Nothing
        Catch ex As Exception
            Call errProc("frmNpShiire-shiView_MouseLeave", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same hint logic for harView, based on the third cell.
    ''' </summary>
    Private Sub harView_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles harView.MouseDown
        Dim lvItem As New ListViewItem
        Try
            If harView.SelectedItems.Count > 0 Then
                lvItem = harView.SelectedItems(0)
                If lvItem.SubItems(2).Text <> Nothing Then
                    MellaVex.ToolStripStatusLabelOp.Text = "ダブルクリックで伝票明細を表示します"
                Else
                    MellaVex.ToolStripStatusLabelOp.Text = Nothing
                End If
            End If
        Catch ex As Exception
            Call errProc("frmNpUriage-nyuView_MouseDown", ex.ToString)
        End Try
    End Sub

    Private Sub harView_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles harView.MouseLeave
        Try
            MellaVex.ToolStripStatusLabelOp.Text = Nothing
        Catch ex As Exception
            Call errProc("frmNpShiire-harView_MouseLeave", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the toolbar: search, a print drop-down holding print and preview, Excel, a separator
    ''' and close, then attaches the click handlers.
    ''' </summary>
    Private Sub toolStripMenuSet(ByVal toolStripName As System.Windows.Forms.ToolStrip)
        Try
            '検索
            With toolStripItemSearch
                .Text = "検索(&S)"
                ' Icons load from the icons folder under GetAppPath; if a file cannot be loaded
                ' the Bitmap constructor throws, errProc reports it, and the items after it are
                ' not added.
                .Image = New Bitmap(GetAppPath() & "/icons/page_find.gif")
            End With
            toolStripName.Items.Add(toolStripItemSearch)
            '印刷
            With toolStripItemPrint
                .Text = "印刷(&I)"
            End With

            With toolStripItemPrintPreView
                .Text = "プレビュー(&V)"
            End With

            ' Print and preview get no icon of their own and appear only inside this drop-down.
            With toolStripDropDownPrint
                .Text = "印刷(&P)"
                .Image = New Bitmap(GetAppPath() & "/icons/action_print.gif")
                .DropDownItems.Add(toolStripItemPrint)
                .DropDownItems.Add(toolStripItemPrintPreView)
            End With
            toolStripName.Items.Add(toolStripDropDownPrint)

            'エクセル
            With toolStripItemExcel
                .Text = "エクセル(&X)"
                .Image = New Bitmap(GetAppPath() & "/icons/table.gif")
            End With
            toolStripName.Items.Add(toolStripItemExcel)
            '区切り
            toolStripName.Items.Add(toolStripSep)
            '終了
            With toolStripItemEnd
                .Text = "閉じる(&E)"
                .Image = New Bitmap(GetAppPath() & "/icons/action_stop.gif")
            End With
            toolStripName.Items.Add(toolStripItemEnd)

            'ツールバー処理選択
            AddHandler toolStripItemSearch.Click, AddressOf toolstripSearch_Click      '検索
            ' AddHandler runs on every call, so a second call would make each click run its
            ' handler twice.
            AddHandler toolStripItemPrint.Click, AddressOf toolstripPrintPut_Click      '印刷
            AddHandler toolStripItemPrintPreView.Click, AddressOf toolstripPrintPreView_Click      '印刷
            AddHandler toolStripItemExcel.Click, AddressOf toolstripExcel_Click        'Excel
            AddHandler toolStripItemEnd.Click, AddressOf toolstripEnd_Click      '閉じる
        Catch ex As Exception
            Call errProc("frmNpShiire-toolStripMenuSet", ex.ToString)
        End Try
    End Sub

End Class
