Imports System.Drawing.Printing

''' <summary>
''' Lists the slips for one date and prints one postal transfer slip per flagged slip. The account
''' holder's details come from the yubin section of artemis_sys.ini.
''' </summary>
Public Class frmyubinPrt
    '使用クラス宣言

    Private FS50ArrayList As ArrayList = New ArrayList
    ''' <summary>
    ''' FT10 rows used to look up the customer name and address for each slip.
    ''' </summary>
    Private FT10ArrayList As ArrayList = New ArrayList
    ''' <summary>
    ''' Keys parallel to FT10ArrayList, used to find a customer's position by key.
    ''' </summary>
    Private FT10IndexArray As ArrayList = New ArrayList

    ''' <summary>
    ''' Disposed and replaced by a new PrintDocument each time intPrint runs, so each print job
    ''' starts from a fresh document with exactly one PrintPage handler attached.
    ''' </summary>
    Private prtDoc As PrintDocument     'プリントドキュメントオブジェクト
    ''' <summary>
    ''' Created in intPrint and used by prtProc both to draw text and to turn a row number into a
    ''' vertical position through its line height.
    ''' </summary>
    Private prtFont As Font             '使用フォント一覧
    ''' <summary>
    ''' Set from e.Graphics at the start of each PrintPage call. prtProc draws through it, so
    ''' prtProc can only be called while a page is being printed.
    ''' </summary>
    Private prtObj As Graphics          '印刷オブジェクト
    ''' <summary>
    ''' Rebuilt in intPrint alongside prtDoc and bound to it, with its size and zoom set there. The
    ''' previous dialog is disposed before a new one is made.
    ''' </summary>
    Private prtView As PrintPreviewDialog

    ''' <summary>
    ''' These toolbar items exist from construction. toolStripMenuSet gives them text and icons,
    ''' adds them to the strip and wires their Click handlers in code, because they are not declared
    ''' with Handles.
    ''' </summary>
    Private toolStripItemSearch As New ToolStripButton              '検索ボタン
    Private toolStripItemPrint As New ToolStripMenuItem             '印刷ボタン
    Private toolStripSep As New ToolStripSeparator
    Private toolStripItemEnd As New ToolStripButton               '終了ボタン

    ''' <summary>
    ''' The FS50 row currently being printed.
    ''' </summary>
    Private prtPageCnt As Integer       '印刷中データ位置
    ''' <summary>
    ''' The row where the next PrintPage call resumes its search.
    ''' </summary>
    Private prtStartCnt As Integer      '次ページ印刷開始位置

    ''' <summary>
    ''' Closing the form disposes it. Any error is reported through errProc, so the close is not
    ''' interrupted.
    ''' </summary>
    Private Sub frmyubinPrt_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            '破棄
            Me.Dispose()

        Catch ex As Exception
            errProc("frmyubinPrt_FormClosing", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The order matters: the toolbar is built first, then the date combos, then the list columns.
    ''' A failure in initSet is reported and skips viewInit, so the list has no columns in that
    ''' case.
    ''' </summary>
    Private Sub frmyubinPrt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '各種ボーダーの設定
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

            'ToolStrip
            Call toolStripMenuSet(ToolStrip)

            '初期設定
            If initSet() = True Then
                'ビュー初期表示
                If viewInit() = True Then
                    ' Printing stays disabled until a search returns rows.
                    toolStripItemPrint.Enabled = False
                Else
                    errProc("frmyubinPrt_Load,", "リストビュー設定に失敗しました")
                End If

            Else
                errProc("frmyubinPrt_Load", "初期設定に失敗しました")
            End If

        Catch ex As Exception
            errProc("frmyubinPrt_Load", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Each time the settings tab is selected, the four subscriber values are read again from the
    ''' INI file into the text boxes, so unsaved edits are replaced by the stored values.
    ''' </summary>
    Private Sub yubinTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles yubinTab.Click
        Dim retValue As String = Nothing
        Dim inpKozakigouS As String = Nothing
        Dim inpKozaNoS As String = Nothing
        Try

            ' Index 0 is the print tab. Any other index is treated as the subscriber settings tab,
            ' which turns both search and print off.
            If yubinTab.SelectedIndex = 0 Then
                'タブ・印刷時
                toolStripItemSearch.Enabled = True
                ' Printing is enabled again only when the list holds rows.
                If yubinView.Items.Count <> 0 Then
                    toolStripItemPrint.Enabled = True
                End If

            Else
                'タブ・加入者設定
                toolStripItemSearch.Enabled = False
                toolStripItemPrint.Enabled = False
                'マスタを読み込む　
                retValue = (IniFileRead("yubin", "myouji", "", filePathName(FETCHCLS.GetAppPath(), "artemis_sys.ini")))
                myouji.Text = retValue
                retValue = (IniFileRead("yubin", "namae", "", filePathName(FETCHCLS.GetAppPath(), "artemis_sys.ini")))
                namae.Text = retValue
                inpKozakigouS = (IniFileRead("yubin", "kozakigou", "", filePathName(FETCHCLS.GetAppPath(), "artemis_sys.ini")))
                kozakigou.Text = inpKozakigouS
                inpKozaNoS = (IniFileRead("yubin", "kozano", "", filePathName(FETCHCLS.GetAppPath(), "artemis_sys.ini")))
                kozano.Text = inpKozaNoS
            End If
        Catch ex As Exception
            errProc("frmyubinPrt_yubinTab_Click", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then writes the four trimmed subscriber values to artemis_sys.ini
    ''' under the application path. printMei and inp加入者Check read them back from there.
    ''' </summary>
    Private Sub btnUpd_Click(ByVal sender As System.Object, ByVal byvale As System.EventArgs) Handles btnUpd.Click
        Dim ans As String = Nothing
        Try
            ans = MsgBox("加入者情報を保存します、よろしいですか", MsgBoxStyle.Exclamation + vbYesNo, "払込取扱票")
            If ans = vbYes Then

                ' Values are trimmed before saving, so leading and trailing spaces never reach the
                ' printed slip.
                COMMONMDL.IniFileWrite("yubin", "myouji", Trim(myouji.Text), FETCHCLS.GetAppPath() & "\artemis_sys.ini")
                COMMONMDL.IniFileWrite("yubin", "namae", Trim(namae.Text), FETCHCLS.GetAppPath() & "\artemis_sys.ini")
                COMMONMDL.IniFileWrite("yubin", "kozakigou", Trim(kozakigou.Text), FETCHCLS.GetAppPath() & "\artemis_sys.ini")
                COMMONMDL.IniFileWrite("yubin", "kozano", Trim(kozano.Text), FETCHCLS.GetAppPath() & "\artemis_sys.ini")
                MsgBox("加入者情報の保存が完了しました。", MsgBoxStyle.Information, "払込取扱票")
            End If

        Catch ex As Exception
            errProc("frmyubinPrt_btnUpd_Click", ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Fills the year, month and day combos in that order. A setter that fails is reported and
    ''' stops the remaining setters, but the function still returns True. False is returned only
    ''' when an exception is raised.
    ''' </summary>
    Private Function initSet() As Boolean
        initSet = True

        Dim inpText As String = Nothing
        '印刷ファイルリストデータ・配列(Arraylist)
        Dim prtFileArrayList As New ArrayList
        Dim prtFileArrayCnt As Integer = 0
        Try
            '年度設定
            If setNen(cmbNen) = False Then
                errProc("frmyubinPrt-initSet", "年度の設定に失敗しました。")
                Exit Try
            End If
            'コンボ初期設定 月
            If setMdate(cmbMonth) = False Then
                errProc("frmyubinPrt-initSet", "月の設定に失敗しました。")
                Exit Try
            End If
            'コンボ初期設定 日
            If setDay(cmbDay) = False Then
                errProc("frmyubinPrt-initSet", "日の設定に失敗しました。")
                Exit Try
            End If

            '印刷ボタン非活性
            Me.toolStripItemPrint.Enabled = False

        Catch ex As Exception
            initSet = False
        End Try
    End Function

    ''' <summary>
    ''' A change of month rebuilds the day list through reDateSet, so the days offered match the
    ''' newly chosen month.
    ''' </summary>
    Private Sub cmbMonth_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMonth.SelectedValueChanged
        Try
            '検索設定の再設定
            If reDateSet() = False Then
                errProc("frmyubinPrt-cmbMonth_SelectedIndexChanged", "検索範囲再設定に失敗しました")
                Exit Sub
            End If

        Catch ex As Exception
            errProc("frmyubinPrt_cmbMonth_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Every check or uncheck by the user recomputes the print flags of all rows at once through
    ''' flagSet, rather than updating only the row that changed.
    ''' </summary>
    Private Sub yubinView_ItemChecked(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles yubinView.ItemChecked
        Try
            flagSet()

        Catch ex As Exception
            errProc("frmyubinPrt-yubinView_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the search for the date now selected in the combos. A False result from dataDisp is
    ''' reported here, while exceptions from it are caught by this handler's Catch.
    ''' </summary>
    Private Sub toolstripSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            yubinView.Focus()
            'データ表示

            If dataDisp() = False Then
                errProc("frmyubinPrt-toolstripSearch_Click", "リストビュー設定に失敗しました")
            End If
        Catch ex As Exception
            errProc("frmyubinPrt-toolstripSearch_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the number of slips about to be printed, plus any missing-setting message from
    ''' inp加入者Check. On Yes it builds a new print document and starts the job. The setting check
    ''' runs when the variable is declared, before the Try block.
    ''' </summary>
    Private Sub toolstripItemPut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim retValue As String = Nothing
        Dim dataCnt As Long = 0
        Dim chkKozaJoho As String = inp加入者Check()
        Try
            ' The count shown uses the same rule as flagSet: the checked rows, or all rows when
            ' none are checked.
            If yubinView.CheckedItems.Count = 0 Then
                dataCnt = yubinView.Items.Count
            Else
                dataCnt = yubinView.CheckedItems.Count
            End If
            ' A missing setting changes the dialog to a warning, but the user can still print.
            If chkKozaJoho = Nothing Then
                retValue = MsgBox("払込取扱票印刷を開始します" & vbCrLf & "【" & dataCnt & "件のデータを選択中です】", MsgBoxStyle.Information + vbYesNo, "払込取扱票")
            Else
                retValue = MsgBox(chkKozaJoho & vbCrLf & "払込取扱票印刷を開始しますか" & vbCrLf & "【" & dataCnt & "件のデータを選択中です】", MsgBoxStyle.Exclamation + vbYesNo, "払込取扱票")
            End If
            If retValue = vbYes Then
                ' intPrint builds the document and attaches prtDoc_PrintPage. Print then raises
                ' PrintPage once per page, for as long as printMei reports more pages.
                If intPrint() = True Then
                    prtDoc.DocumentName = "払込取扱票"
                    '印刷
                    prtDoc.Print()
                Else
                    errProc("frmyubinPrt-toolstripItemPut_Click,", "印刷初期設定に失敗しました")
                End If
            End If
        Catch ex As Exception
            errProc("frmyubinPrt-toolstripItemPrint_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Disposes the form directly. Data loaded by the search is not kept once the form is gone.
    ''' </summary>
    Private Sub toolstripEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.Dispose()
        Catch ex As Exception
            errProc("frmyubinPrt-toolstripEnd_Click", ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Fetches the FS50 rows for the chosen date, rebuilds the list, and enables printing only when
    ''' rows came back. flagSet then marks every row, since a freshly built list has no checks. When
    ''' the fetch returns False, the list is cleared and printing is disabled.
    ''' </summary>
    Function dataDisp() As Boolean

        Try
            If GetDispData() = True Then
                If intFunc() = True Then
                    If FS50ArrayList.Count = 0 Then
                    Else
                        toolStripItemPrint.Enabled = True
                        flagSet()
                    End If
                Else
                    errProc("frmyubinPrt-dataDisp", "初期表示に失敗しました。")
                End If
            Else
                Me.yubinView.Items.Clear()
                Me.toolStripItemPrint.Enabled = False
            End If

            ' True is returned whenever no exception occurs, even when intFunc failed and its
            ' failure was only reported.
            dataDisp = True

        Catch ex As Exception
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Builds one SQL query from fixed conditions on FS50010 and FS50060, plus the date chosen in
    ''' the combos, and loads the result into FS50ArrayList. The list is cleared first, so it only
    ''' ever holds the latest search. The result of fetchMei becomes this function's result.
    ''' </summary>
    Private Function GetDispData() As Boolean
        GetDispData = Nothing

        Dim selectStr As String = Nothing
        Try

            Cursor.Current = Cursors.WaitCursor

            selectStr = "select * from FS50 where FS50010 = '1'"
            '振替日                                          
            selectStr = selectStr & " and FS50040 = '" & Replace(Me.selDate(), "'", "''") & "'"

            selectStr = selectStr & " and FS50060 = " & 99
            ' Ordering by date and then slip number fixes the row order. Both the list and the
            ' printed pages follow this order.
            selectStr = selectStr & " order by FS50040,FS50050"


            FS50ArrayList.Clear()

            'データ取得
            GetDispData = FETCHCLS.fetchMei(selectStr, FS50ArrayList)

            ' The default cursor is restored only on the normal path. An exception is rethrown
            ' before this line runs.
            Cursor.Current = Cursors.Default

        Catch ex As Exception
            Throw
        End Try

    End Function


    ''' <summary>
    ''' Reloads the whole FT10 table, then builds one list row per FS50 row in the same order. List
    ''' item li always stands for FS50ArrayList(li), and flagSet depends on that pairing when it
    ''' copies checks into flags.
    ''' </summary>
    Private Function intFunc() As Boolean
        intFunc = Nothing

        Dim li As Integer = 0       '配列カウンタ
        Dim strSQL As String = Nothing
        '出力データ配列(Listview型ダミー)
        Dim outPutData As New ListView
        Dim i As Long = 0           'カウンタ
        Dim getIndex As Long = 0    '行数保存
        Try

            'ビュー初期表示
            If FS50ArrayList.Count > 0 Then
                ' The handler is detached while items are rebuilt, so adding rows does not run
                ' flagSet once per item.
                RemoveHandler yubinView.ItemChecked, AddressOf yubinView_ItemChecked
                ' Every search reads all of FT10, ordered by FT10010, so customer lookups always
                ' reflect the current table.
                strSQL = "select * from FT10 order by FT10010"
                FT10ArrayList.Clear()
                FT10IndexArray.Clear()
                If FETCHCLS.fetchFT10(strSQL, FT10ArrayList) = True Then
                    'インデックス番号格納
                    For i = 0 To FT10ArrayList.Count - 1
                        ' FT10IndexArray(i) holds the key of FT10ArrayList(i), so IndexOf on a key
                        ' gives the position of that row in FT10ArrayList.
                        FT10IndexArray.Add(FT10ArrayList.Item(i).FT10010R)
                    Next
                End If


                ' outPutData now refers to yubinView itself, so every change in this block acts on
                ' the form's list.
                outPutData = yubinView
                With outPutData
                    '既存を削除
                    .Items.Clear()
                    '出力データ分繰り返し
                    For li = 0 To FS50ArrayList.Count - 1

                        Dim yubinItem As New ListViewItem
                        yubinItem.Text = FS50ArrayList.Item(li).FS50030R '日付
                        yubinItem.SubItems.Add(FS50ArrayList.Item(li).FS50050R) '伝票No
                        ' IndexOf is a linear search over the keys and returns -1 when the slip's
                        ' customer key is not in FT10.
                        getIndex = FT10IndexArray.IndexOf(FS50ArrayList.Item(li).FS50070R)
                        ' A customer key with no match shows a blank name instead of failing.
                        If getIndex <> -1 Then
                            yubinItem.SubItems.Add(FT10ArrayList.Item(getIndex).FT10060R) '得意先名
                        Else
                            yubinItem.SubItems.Add("")
                        End If
                        ' Amounts are shown with thousands separators, for example 1234567 as
                        ' "1,234,567".
                        yubinItem.SubItems.Add(Format(FS50ArrayList.Item(li).FS50200R, "#,##0")) '金額
                        .Items.Add(yubinItem)     '設定値追加
                    Next

                    ' Widens the list once there are 11 or more rows.
                    If FS50ArrayList.Count - 1 >= 10 Then
                        'スクロールバー表示分短く
                        outPutData.Width = 399
                    Else
                        outPutData.Width = 385
                    End If
                    '先頭選択
                    .Select()
                End With

            End If

            ' Re-attaches the check handler once the rows are in place, so later checks by the
            ' user run flagSet again.
            AddHandler yubinView.ItemChecked, AddressOf yubinView_ItemChecked
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Disposes the previous preview, font and document, then creates a new PrintDocument on B4
    ''' portrait with a 12-point font. It attaches the page handler to this new document only and
    ''' binds a preview dialog to it.
    ''' </summary>
    Private Function intPrint() As Boolean
        intPrint = Nothing

        Try
            'プリントドキュメントオブジェクトインスタンス
            If Me.prtView IsNot Nothing Then Me.prtView.Dispose()
            If Me.prtFont IsNot Nothing Then Me.prtFont.Dispose()
            If Me.prtDoc IsNot Nothing Then Me.prtDoc.Dispose()
            ' A new document each time keeps PrintPage handlers from piling up across print jobs.
            Me.prtDoc = New PrintDocument

            '用紙設定(B4)
            Dim ps As PaperSize = Nothing
            With Me.prtDoc.PrinterSettings
                For Each s As Object In .PaperSizes
                    ' The first paper size whose name contains "B4" is taken. All print positions
                    ' assume that sheet in portrait.
                    If s.PaperName Like "*B4*" Then
                        ps = s
                        Exit For
                    End If
                Next
            End With

            ' When no paper name contains "B4", the printer's default paper size is left in place.
            If ps IsNot Nothing Then Me.prtDoc.DefaultPageSettings.PaperSize = ps
            '印刷フォントオブジェクト
            Me.prtFont = New Font("ＭＳ Ｐゴシック", 12)
            '印刷の向き：縦
            Me.prtDoc.DefaultPageSettings.Landscape = False

            'インスタンス設定
            Me.prtDoc.PrintController = New System.Drawing.Printing.StandardPrintController

            'イベントプロシージャ
            'プリントプロシージャイベント
            AddHandler Me.prtDoc.PrintPage, AddressOf prtDoc_PrintPage
            '印刷イメージオブジェクト設定
            Me.prtView = New PrintPreviewDialog

            'インスタンス設定
            Me.prtView.Document = Me.prtDoc

            'フォーム起動中央位置
            Me.prtView.StartPosition = FormStartPosition.CenterScreen

            'フォーム大きさ
            Me.prtView.Width = 800
            Me.prtView.Height = 600

            ' The preview starts at half size, inside the 800 by 600 window set above.
            Me.prtView.PrintPreviewControl.Zoom = 0.5
            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Draws one string at a grid position. Row is multiplied by the font's line height to get the
    ''' vertical position, while Col is used directly as the horizontal position. For example, with
    ''' a line height of 16, row 4 lands at 64. With printFalg set, the text runs leftward from Col,
    ''' so it ends at Col.
    ''' </summary>
    Private Sub prtProc(ByVal Row As Integer, ByVal Col As Integer, ByVal printStr As String, Optional ByVal printFalg As Boolean = False)


        Dim x As Integer = 0
        Dim str_Direction As StringFormat = New StringFormat

        Try
            'ここで印刷処理を構成
            x = (Row * Me.prtFont.GetHeight(Me.prtObj))
            If printFalg = True Then
                '右端合わせ
                str_Direction.FormatFlags = StringFormatFlags.DirectionRightToLeft
                Me.prtObj.DrawString(printStr, Me.prtFont, Brushes.Black, Col, x, str_Direction)
            Else
                Me.prtObj.DrawString(printStr, Me.prtFont, Brushes.Black, Col, x)
            End If

        Catch ex As Exception
            Throw
        End Try


    End Sub

    ''' <summary>
    ''' Called once per page by prtDoc.Print. printMei draws one slip, and its result decides
    ''' whether PrintPage is raised again.
    ''' </summary>
    Private Sub prtDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        prtScaleSet(sender, e.Graphics)

        Try
            '印刷オブジェクトインスタンス
            Me.prtObj = e.Graphics

            '明細印刷
            e.HasMorePages = printMei()

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Draws one slip for the next flagged row. Boxed fields are written one character per box from
    ''' a table of x positions. The subscriber symbol goes left to right, while account numbers and
    ''' amounts go from the last digit backward, so they stay right-aligned. Row starts at 1 on
    ''' every page.
    ''' </summary>
    Private Function printMei() As Boolean

        Dim Row As Long = 1             '印刷行
        Dim setIndex As Long = 0        '添字設定
        Dim listRow As Integer = 0      '印刷列
        Dim inpPostArr As Integer()     '印字位置データ
        Dim inpKozaNo As String = Nothing
        Dim inpShiharaishaName As String = Nothing
        Dim seikyuShobn As String = Nothing
        Dim dateSss As String = Nothing
        Dim strChk2 As String = Nothing

        Dim zeiRow As Integer = 9      '通信欄印刷行
        Dim printMode As String = Nothing
        Try
            '設定ファイルから取得
            inpShiharaishaName = (IniFileRead("yubin", "myouji", "", filePathName(FETCHCLS.GetAppPath(), "artemis_sys.ini")))
            strChk2 = (IniFileRead("yubin", "namae", "", filePathName(FETCHCLS.GetAppPath(), "artemis_sys.ini")))
            dateSss = (IniFileRead("yubin", "kozakigou", "", filePathName(FETCHCLS.GetAppPath(), "artemis_sys.ini")))
            inpKozaNo = (IniFileRead("yubin", "kozano", "", filePathName(FETCHCLS.GetAppPath(), "artemis_sys.ini")))

            'カーソル形状設定
            Cursor.Current = Cursors.WaitCursor
            ' Each call prints only the first flagged row at or after prtStartCnt, so every
            ' flagged row gets its own page. prtStartCnt must be 0 before a print job starts; it
            ' is reset to 0 whenever no further flagged row follows.
            For Me.prtPageCnt = Me.prtStartCnt To FS50ArrayList.Count - 1
                If FS50ArrayList.Item(Me.prtPageCnt).FS50260R = "*" Then

                    '印刷対象の場合
                    setIndex = FT10IndexArray.IndexOf(FS50ArrayList.Item(Me.prtPageCnt).FS50070R)
                    ' The first printed line on every page is row 4.
                    Row = Row + 3

                    '加入者記号
                    inpPostArr = {82, 106, 130, 154, 180, 216}
                    For cntP As Integer = 1 To dateSss.Length
                        Call prtProc(Row, inpPostArr(cntP - 1), Mid(dateSss, cntP, 1))
                    Next

                    '加入者口座番号
                    inpPostArr = {400, 377, 354, 330, 305, 278, 256}
                    For cntP As Integer = 1 To inpKozaNo.Length
                        Call prtProc(Row, inpPostArr(cntP - 1), inpKozaNo.Substring(inpKozaNo.Length - cntP, 1))
                    Next

                    '金額設定
                    inpPostArr = {624, 602, 576, 550, 526, 500, 470, 450}
                    For cntP As Integer = 1 To CStr(FS50ArrayList.Item(Me.prtPageCnt).FS50200R).Length
                        Call prtProc(Row, inpPostArr(cntP - 1), CStr(FS50ArrayList.Item(Me.prtPageCnt).FS50200R).Substring(CStr(FS50ArrayList.Item(Me.prtPageCnt).FS50200R).Length - cntP, 1))
                    Next

                    '加入者記号(受領証)
                    inpPostArr = {722, 748, 776, 800, 822, 860}
                    For cntP As Integer = 1 To dateSss.Length
                        Call prtProc(Row, inpPostArr(cntP - 1), Mid(dateSss, cntP, 1))
                    Next

                    '加入者名
                    Row = Row + 3
                    ' Surname and given name are joined with no space for the main part of the
                    ' slip. The receipt side prints them on two separate lines instead.
                    Call prtProc(Row, 110, inpShiharaishaName & strChk2)

                    '加入者口座番号(受領証)
                    inpPostArr = {898, 874, 848, 822, 800, 776, 748}
                    For cntP As Integer = 1 To inpKozaNo.Length
                        Call prtProc(Row, inpPostArr(cntP - 1), inpKozaNo.Substring(inpKozaNo.Length - cntP, 1))
                    Next

                    Row = Row + 2
                    '加入者名(上段)
                    Call prtProc(Row, 730, inpShiharaishaName)

                    Row = Row + 1
                    '加入者名(下段)
                    Call prtProc(Row, 730, strChk2)

                    Dim denNo As String
                    '通信欄
                    If chkDenNo.Checked = True Then
                        denNo = "【伝票No】 " & FS50ArrayList.Item(Me.prtPageCnt).FS50050R
                        Call prtProc(zeiRow, 112, denNo)
                        zeiRow = zeiRow + 1
                    End If
                    ' The same message text from the form is printed on every slip in the job.
                    Call prtProc(zeiRow, 112, Me.txt通信欄.Text)

                    Row = Row + 4
                    '金額(受領証)
                    inpPostArr = {898, 874, 848, 822, 800, 776, 748, 730}
                    For cntP As Integer = 1 To CStr(FS50ArrayList.Item(Me.prtPageCnt).FS50200R).Length
                        Call prtProc(Row, inpPostArr(cntP - 1), CStr(FS50ArrayList.Item(Me.prtPageCnt).FS50200R).Substring(CStr(FS50ArrayList.Item(Me.prtPageCnt).FS50200R).Length - cntP, 1))
                    Next
                    Row = Row + 2

                    '御依頼主郵便番号
                    If setIndex <> -1 Then
                    ' With the hyphen removed, "123-4567" becomes "1234567". It is printed as
                    ' "123" and "4567" in the boxes, and as "123-4567" on the receipt side.
                    printMode = Replace(FT10ArrayList.Item(setIndex).FT10080R, "-", "")
                    Call prtProc(Row, 130, Strings.Left(printMode, 3))
                    Call prtProc(Row, 176, Mid(printMode, 4, 4))
                    Call prtProc(Row, 730, "〒")
                    seikyuShobn = Strings.Left(printMode, 3) & "-" & Mid(printMode, 4, 4)
                    Call prtProc(Row, 750, seikyuShobn)

                    Row = Row + 1
                    '御依頼主住所
                    Call prtProc(Row, 730, FT10ArrayList.Item(setIndex).FT10090R)
                    Row = Row + 1

                    '御依頼主住所
                    Call prtProc(Row, 130, FT10ArrayList.Item(setIndex).FT10090R)

                    '御依頼主住所
                    Call prtProc(Row, 730, FT10ArrayList.Item(setIndex).FT10100R)
                    Row = Row + 1
                    '御依頼主住所
                    Call prtProc(Row, 130, FT10ArrayList.Item(setIndex).FT10100R)
                    Row = Row + 1
                    '御依頼主名
                    printMode = Strings.Left(FT10ArrayList.Item(setIndex).FT10060R, 10)
                    Call prtProc(Row, 890, printMode, True)
                    Row = Row + 2
                    Call prtProc(Row, 420, printMode, True)

                    Row = Row + 2
                    ' After hyphens are removed, the value is split into characters 1 to 3, 4 to 6
                    ' and 7 to 10. For example, "012-345-6789" gives "012", "345" and "6789".
                    printMode = Replace(FT10ArrayList.Item(setIndex).FT10110R, "-", "")
                    Call prtProc(Row, 210, Strings.Left(printMode, 3))
                    Call prtProc(Row, 260, Mid(printMode, 4, 3))
                    Call prtProc(Row, 306, Mid(printMode, 7, 4))
                    End If

                    '印字位置保持
                    If nextDataCheck(Me.prtPageCnt, FS50ArrayList) = True Then
                        '次ページへ
                        Me.prtStartCnt = Me.prtPageCnt + 1
                        Return True
                    Else
                        Me.prtStartCnt = 0
                        Return False
                    End If
                End If
            Next
            ' This point is reached only when no flagged row exists from prtStartCnt onward. The
            ' page is then left blank and the job ends.
            Cursor.Current = Cursors.Default
            '印字位置初期化
            Me.prtStartCnt = 0
            Cursor.Current = Cursors.Default
            Return False

        Catch ex As Exception
            Throw
        End Try
    End Function

    '検索日付取得
    Private Function selDate() As String
        ' Joins year, month and day with sMark and converts the result through cnvSeireki. The
        ' returned string must match the stored format of FS50040.
        Dim retDate As String = cmbNen.Text & sMark
        ' The month and day are taken as the combo texts, joined with the same sMark separator as
        ' the year.
        retDate = retDate & cmbMonth.Text & sMark
        retDate &= cmbDay.Text
        retDate = cnvSeireki(retDate)
        Return retDate
    End Function

    'ListView初期表示
    Private Function viewInit() As Boolean

        ' Sets up a detail view with checkboxes and four columns. Their order must match the
        ' subitems intFunc adds: date, slip number, customer name and amount. The checkboxes are
        ' how rows are chosen for printing.
        Try

            With yubinView
                'カラム作成
                .Columns.Clear()
                .Width = 385
                .CheckBoxes = True


                .View = View.Details
                .LabelEdit = False

                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True

                '項目追加
                .Columns.Add("伝票日付", 100, HorizontalAlignment.Left)
                .Columns.Add("伝票番号", 80, HorizontalAlignment.Right)
                .Columns.Add("得意先名", 120, HorizontalAlignment.Left)
                .Columns.Add("金額", 80, HorizontalAlignment.Right)

            End With
            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

    Private Function reDateSet() As Boolean

        '再設定
        Try
            ' The days are rebuilt for the newly selected month only once a day is already set.
            If cmbDay.Text <> Nothing Then
                ' The date passed in is built from the current year and month and the day already
                ' chosen. The call's result is only reported, and the function still returns True.
                If setDay(cmbDay, Me.selDate()) = False Then
                    errProc("frmyubinPrt-reDateSet", "日付設定に失敗しました。")
                End If
            End If

            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Sub toolStripMenuSet(ByVal toolStripName As ToolStrip)
        'Toolストリップ設定
        Try
            '検索ボタン設定

            With Me.toolStripItemSearch
                ' The icons are loaded from the icons folder under the application path. A missing
                ' file raises an exception that is reported, and the buttons after it are then not
                ' added or wired.
                .Text = "検索(&S)"
                .Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/page_find.gif")
            End With
            toolStripName.Items.Add(Me.toolStripItemSearch)

            '印刷ボタン設定
            With Me.toolStripItemPrint
                .Text = "印刷(&P)"
                .Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/action_print.gif")
            End With
            toolStripName.Items.Add(Me.toolStripItemPrint)

            toolStripName.Items.Add(Me.toolStripSep)
            '終了ボタン設定
            With Me.toolStripItemEnd
                .Text = "閉じる(&E)"
                .Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/action_stop.gif")
            End With
            toolStripName.Items.Add(Me.toolStripItemEnd)


            'イベント設定
            AddHandler Me.toolStripItemSearch.Click, AddressOf toolstripSearch_Click
            ' The print button runs toolstripItemPut_Click, whose confirmation text and count
            ' depend on the flags that flagSet maintains.
            AddHandler Me.toolStripItemPrint.Click, AddressOf toolstripItemPut_Click
            AddHandler Me.toolStripItemEnd.Click, AddressOf toolstripEnd_Click

        Catch ex As Exception
            errProc("frmyubinPrt-toolStripMenuSet", ex.ToString)
        End Try
    End Sub
    'リストビューチェック設定
    Private Sub flagSet()
        ' Works in two passes: it first finds out whether any row is checked, then clears every
        ' flag to " " and sets "*" again. For example, with three rows and only the second
        ' checked, the flags become " ", "*", " ". It assumes the list items and FS50ArrayList
        ' have the same length and order.
        Dim flagTest As Boolean = False
        Dim li As Integer = 0
        Try
            '全件ループ
            For li = 0 To yubinView.Items.Count - 1
                If yubinView.Items.Item(li).Checked = True Then
                    '1件でもチェックがあればループを抜ける
                    flagTest = True
                    Exit For
                End If
            Next
            '対象をArrayListからクリアする
            '全部クリア
            For li = 0 To FS50ArrayList.Count - 1
                FS50ArrayList.Item(li).FS50260R = " "
            Next

            ' With nothing checked, every row is flagged, so printing with no selection prints all
            ' listed slips. toolstripItemPut_Click counts the rows with the same rule.
            If flagTest = False Then
                'チェックの付いているものがなければ全てに印刷チェックを行う
                For li = 0 To FS50ArrayList.Count - 1
                    FS50ArrayList.Item(li).FS50260R = "*"
                Next

            Else
                'チェックフラグ対象を設定

                For li = 0 To FS50ArrayList.Count - 1
                    '該当項目にチェックがついている場合
                    If yubinView.Items.Item(li).Checked = True Then
                        '対象添字設定
                        FS50ArrayList.Item(li).FS50260R = "*"
                    End If
                Next
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when any row after position i carries the "*" flag. For flags "*", " ", "*" and
    ''' i = 0, it finds row 2 and returns True. For i = 2, it returns False. The parameter hides the
    ''' field of the same name, and the caller passes that field.
    ''' </summary>
    Private Function nextDataCheck(ByVal i As Integer, ByRef FS50ArrayList As ArrayList) As Boolean
        Dim k As Integer = 0

        Try
            For k = i + 1 To FS50ArrayList.Count - 1
                If FS50ArrayList.Item(k).FS50260R = "*" Then
                    '次のデータあり
                    Return True
                End If
            Next
            '全件チェックしてなければ次ページなし
            Return False
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function inp加入者Check() As String
        ' Reads the four subscriber values and returns a message for the first one missing,
        ' checked in the order name, symbol, then number. When both the symbol and the number are
        ' empty, only the symbol message is returned.
        Dim returnValue As String = Nothing
        Dim originName As String = Nothing
        Dim inpShiharaishaName As String = Nothing
        Dim inpKozakigou As String = Nothing
        Dim inpKozaNo As String = Nothing

        '設定ファイルから取得
        originName = (IniFileRead("yubin", "myouji", "", filePathName(FETCHCLS.GetAppPath(), "artemis_sys.ini")))
        inpShiharaishaName = (IniFileRead("yubin", "namae", "", filePathName(FETCHCLS.GetAppPath(), "artemis_sys.ini")))
        inpKozakigou = (IniFileRead("yubin", "kozakigou", "", filePathName(FETCHCLS.GetAppPath(), "artemis_sys.ini")))
        inpKozaNo = (IniFileRead("yubin", "kozano", "", filePathName(FETCHCLS.GetAppPath(), "artemis_sys.ini")))
        Try
            ' The name is reported missing only when both of its parts are empty. Comparing a
            ' String to Nothing is also true for an empty string, so blank INI values count as
            ' unset.
            If originName = Nothing And inpShiharaishaName = Nothing Then
                returnValue = "加入者名が設定されていません"

            ElseIf inpKozakigou = Nothing Then
                returnValue = "口座記号が設定されていません"

            ElseIf inpKozaNo = Nothing Then
                returnValue = "口座番号が設定されていません"

            End If
            ' Nothing means every field is set. Any other value is a warning message only and does
            ' not block printing.
            Return returnValue

        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
