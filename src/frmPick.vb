' The form lets the user pick a date from the year, month and day combos, and either every
' shipping destination or a range of destination codes. It loads the matching FS50 rows into
' FS50ArrayList through GetDispData and shows them in pickView, grouped by destination. Three
' outputs reuse that query: a landscape printout, a print preview that pages through PrintPage
' events, and an Excel sheet built through late-bound COM. Each output runs the query again from
' the current combo values. The print and Excel buttons are disabled whenever the criteria change,
' and dataDisp turns them back on only after a search returns at least one row. Destination names
' come from FT10, matched by code through a parallel list of FT10010 codes.
Imports System
Imports System.Drawing.Printing
Imports System.Windows.Forms
Public Class frmPick
    ''' <summary>
    ''' Filled only by GetDispData, which clears it first. The list view, the printout and the Excel
    ''' sheet all read these rows in their FS50070 order.
    ''' </summary>
    Private FS50ArrayList As New ArrayList   '配列
    ''' <summary>
    ''' A new instance is created on every print or preview request by intPrint, which also attaches
    ''' the page handlers to it.
    ''' </summary>
    Private prtDoc As System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' Set in intPrint. prtProc and prtLine use its height to turn a row number into a y position.
    ''' </summary>
    Private prtFont As Font                                     ' 宣言prtFont --- Fontオブジェクト
    ''' <summary>
    ''' Replaced on every page by prtDoc_PrintPage, so prtProc and prtLine can only draw while a
    ''' page is being printed.
    ''' </summary>
    Private prtObj As Graphics
    Private prtView As PrintPreviewDialog                       ' 宣言prtView --- プレビューダイアログ 

    'ツールボタン宣言
    Private toolStripItemSearch As New ToolStripButton                           '検索
    ''' <summary>
    ''' One Enabled flag on this drop-down gates both the print item and the preview item.
    ''' </summary>
    Private toolStripDropDownPrint As New ToolStripDropDownButton                '印刷
    Private toolStripItemPrint As New ToolStripMenuItem                          ''印刷
    Private toolStripItemPrintPreView As New ToolStripMenuItem                    ''プレビュー
    Private toolStripItemExcel As New ToolStripButton                            'エクセル
    Private toolStripSep As New ToolStripSeparator                                          '分類1
    Private toolStripItemEnd As New ToolStripButton                              '閉じる

    Private Sub frmPick_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Try
            Me.Dispose()
        Catch ex As Exception
            errProc("frmPick-FormClosing", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' The toolbar is built first and then initSet and viewInit run. The output buttons stay off
    ''' until a search finds rows.
    ''' </summary>
    Private Sub frmPick_Load(ByVal sender As System.Object, ByVal e As EventArgs) Handles MyBase.Load
        Try

            'フォームサイズ固定
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

            Call toolStripMenuSet(Me.ToolStrip)

            If initSet() Then                                               '初期設定

                If viewInit() Then
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                Else
                    errProc("frmPick_Load,", "リストビュー設定に失敗しました")
                End If

            Else
                errProc("frmPick_Load", "初期設定に失敗しました")
            End If

        Catch ex As Exception
            errProc("frmPick_Load", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Starts in all-codes mode with the range combos locked. It fills year, month and day in that
    ''' order, and the day list is built only if the month list succeeded. It then fills both code
    ''' combos from FT10. initSet stays True when a setup step fails and errProc reports it; only an
    ''' exception returns False.
    ''' </summary>
    Private Function initSet() As Boolean

        Dim strSQL As String = Nothing
        Dim FT10ArrayList = New ArrayList
        Dim cnt As Integer = 0
        Try

            initSet = True

            '出荷先コード
            cmbStart.Enabled = False
            cmbEnd.Enabled = False
            chkAll.Checked = True

            '年
            If Not setNen(cmbNen, Nothing, False, False) Then
                errProc("frmPick-initSet", "年度の設定に失敗しました。")
                Exit Function
            End If

            '月
            If setMdate(cmbMonth, Nothing, False) Then

                '日
                If setDay(cmbDay, Nothing) Then

                    strSQL = "select * from FT10 order by FT10010"
                    If fetchFT10(strSQL, FT10ArrayList) Then

                        ' Each entry is the code padded to 13 characters followed by the first 10
                        ' characters of the name. The fixed 13-character prefix is what startCode,
                        ' endCode, limitCheck and strStartEnd cut back out with Left and Trim.
                        For cnt = 0 To FT10ArrayList.Count - 1
                            cmbStart.Items.Add(FT10ArrayList(cnt).FT10010R.PadRight(13) & Strings.Left(FT10ArrayList(cnt).FT10060R, 10))
                            cmbEnd.Items.Add(FT10ArrayList(cnt).FT10010R.PadRight(13) & Strings.Left(FT10ArrayList(cnt).FT10060R, 10))
                        Next

                        ' If FT10 returned no rows, index 0 is out of range. The exception then
                        ' lands in the Catch and initSet returns False.
                        cmbStart.SelectedIndex = 0
                        cmbEnd.SelectedIndex = 0

                        toolStripDropDownPrint.Enabled = False
                        toolStripItemExcel.Enabled = False

                    End If

                Else
                    errProc("frmPick-initSet", "日の設定に失敗しました。")
                End If

            Else
                errProc("frmPick-initSet", "月の設定に失敗しました。")

            End If


        Catch ex As Exception
            initSet = False
        End Try
Exit_Proc:
    End Function

    ''' <summary>
    ''' A new month can change the valid days, so the day combo is rebuilt for the newly chosen
    ''' date.
    ''' </summary>
    Private Sub cmbMonth_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMonth.SelectedValueChanged
        Try
            If Not reDateSet() Then
                errProc("frmPick-cmbMonth_SelectedIndexChanged", "検索範囲再設定に失敗しました")
            End If

        Catch ex As Exception
            errProc("frmPick_cmbMonth_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Any toggle makes the shown results stale, so the outputs are disabled until the next search.
    ''' Checking the box resets both combos to the first code, which makes limitCheck pass.
    ''' </summary>
    Private Sub chkAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.Click
        Try

            toolStripDropDownPrint.Enabled = False
            toolStripItemExcel.Enabled = False


            If chkAll.Checked = True Then
                cmbStart.SelectedIndex = 0
                cmbEnd.SelectedIndex = 0
                cmbStart.Enabled = False
                cmbEnd.Enabled = False
            Else
                cmbStart.Enabled = True
                cmbEnd.Enabled = True
            End If

        Catch ex As Exception
            errProc("frmPick-chkAll_Click", ex.ToString)
        End Try
    End Sub

#Region "toolStripクリックイベント"

    ''' <summary>
    ''' Searching only refreshes pickView and the button state. The outputs fetch their own copy of
    ''' the data later.
    ''' </summary>
    Private Sub toolstripSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try

            '明細フォーカス設定
            pickView.Focus()

            If Not dataDisp() Then
                errProc("frmPick-toolstripSearch_Click", "リストビュー設定に失敗しました")
            End If

        Catch ex As Exception
            errProc("frmPick-toolstripSearch_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The range text from strStartEnd is added to the dialog title so the user can confirm the
    ''' scope before printing.
    ''' </summary>
    Private Sub toolstripPrintPut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim msgResult As String = Nothing
        Try

            msgResult = MsgBox("出荷指示書印刷を開始します", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "出荷指示書" & strStartEnd())
            ' The MsgBoxResult was stored as its numeric text, and CDbl turns it back into a
            ' number to compare with vbYes.
            If CDbl(msgResult) = vbYes Then

                ' A fresh PrintDocument is needed on each run so the handlers and page settings
                ' belong to this job only.
                If intPrint() Then
                    prtDoc.DocumentName = "出荷指示書"
                    prtDoc.Print()
                Else
                    errProc("frmPick-toolstripPrintPut_Click,", "印刷初期設定に失敗しました")
                End If
            End If

        Catch ex As Exception
            errProc("frmPick-toolstripPrintPut_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The preview opens non-modally as an MDI child of MellaVex. It renders through the same
    ''' prtDoc_PrintPage and printMei path as a real print.
    ''' </summary>
    Private Sub toolstripPrintPreView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim msgResult As String = Nothing
        Try

            msgResult = MsgBox("出荷指示書プレビューを開始します", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "出荷指示書" & strStartEnd())
            If CDbl(msgResult) = vbYes Then

                If intPrint() Then

                    prtDoc.DocumentName = "出荷指示書"
                    With prtView
                        .MdiParent = MellaVex
                        .Show()
                    End With

                Else
                    errProc("frmPick-toolstripPrintPreView_Click,", "印刷初期設定に失敗しました")

                End If
            End If

        Catch ex As Exception
            errProc("frmPick-toolstripPrintPreView_Click", ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Shows the confirmation first; prfExcel then builds and displays the workbook.
    ''' </summary>
    Private Sub toolstripExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim msgResult As String = Nothing
        Dim selNotider As String = Nothing

        Try

            msgResult = MsgBox("出荷指示書Excel出力を開始します", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "出荷指示書" & strStartEnd())
            If CDbl(msgResult) = vbYes Then

                '伝票日付編集
                selNotider = cmbNen.Text & sMark                '年
                selNotider = selNotider & cmbMonth.Text & sMark '月
                selNotider = selNotider & cmbDay.Text           '日
                selNotider = cnvSeireki(selNotider)


                ' Any exception inside prfExcel is rethrown and lands in the Catch below, so only
                ' a False return reaches this message.
                If Not prfExcel() Then
                    errProc("frmPick-toolstripExcel_Click", "出荷指示書Excel出力に失敗しました")
                End If
            End If

        Catch ex As Exception
            errProc("frmPick-toolstripExcel_Click", ex.ToString)

        End Try
    End Sub

    Private Sub toolstripEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.Dispose()

        Catch ex As Exception
            errProc("frmPick-toolstripEnd_Click", ex.ToString)

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' When the end code sorts before the start code, a warning is shown and the list is cleared.
    ''' It still returns True, so the caller shows no extra error.
    ''' </summary>
    Public Function dataDisp() As Boolean
        Try
            If Not limitCheck() Then
                MsgBox("開始・終了コード選択に誤りがあります", MsgBoxStyle.Exclamation, "出荷指示書")
                pickView.Items.Clear()
                toolStripDropDownPrint.Enabled = False
                toolStripItemExcel.Enabled = False
                Return True
            End If

            ' A search that finds nothing leaves an empty list and no output.
            pickView.Items.Clear()
            toolStripDropDownPrint.Enabled = False
            toolStripItemExcel.Enabled = False
            dataDisp = GetDispData()
            If dataDisp Then

                ' intFunc runs only after a successful fetch, because it reads the FS50ArrayList
                ' that GetDispData has just filled.
                If intFunc() Then
                    '印刷判定
                    If FS50ArrayList.Count > 0 Then
                        ' Enabling only when the row count is positive means an empty result can
                        ' never be printed or exported.
                        toolStripDropDownPrint.Enabled = True
                        toolStripItemExcel.Enabled = True
                    End If

                Else
                    errProc("frmPick-dataDisp", "初期表示に失敗しました。")
                End If
            End If
            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The filter keeps rows where FS50010 is '1', FS50040 equals the converted selected date,
    ''' FS50060 is not 99 and FS50120 is not 'zeicode'. In range mode it also keeps FS50070 values
    ''' between the start and end codes, with both ends included. The list is cleared before
    ''' fetchMei fills it. The wait cursor is reset only on the normal path.
    ''' </summary>
    Private Function GetDispData() As Boolean
        Dim strSQL As String = Nothing

        Try
            Cursor.Current = Cursors.WaitCursor                '★

            '★★
            strSQL = "select * from FS50 where FS50010 = '1'"
            strSQL = strSQL & " and FS50040 = '" & selDate() & "'"
            strSQL = strSQL & " and FS50060 <> " & 99
            strSQL = strSQL & " and FS50120 <> 'zeicode'"

            ''範囲指定
            If chkAll.Checked = False Then
                strSQL = strSQL & " and FS50070 between '" & startCode() & "'"
                strSQL = strSQL & " and '" & endCode() & "'"
            End If

            ' Sorting by FS50070 first keeps each destination's rows together. intFunc, prfExcel
            ' and printMei depend on this to show the code and name only at the start of a group.
            strSQL = strSQL & " order by FS50070,FS50120,FS50050,FS50060"

            FS50ArrayList.Clear()                                '初期化'

            GetDispData = fetchMei(strSQL, FS50ArrayList)

            Cursor.Current = Cursors.Default                   '★
        Catch ex As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Builds FT10ArrayList2 holding only the FT10010 codes, in the same order as FT10ArrayList. An
    ''' IndexOf position in it is therefore also the index of the full FT10 row. Each FS50 row
    ''' becomes one list item with eight values that match the viewInit columns.
    ''' </summary>
    Private Function intFunc() As Boolean
        Dim intForCnt As Integer = 0
        Dim view As New ListView
        Dim lvi As ListViewItem
        Dim idx = 0L
        Dim strSQL As String = Nothing
        Dim oldData As String = Nothing
        Dim FT10ArrayList = New ArrayList
        Dim FT10ArrayList2 = New ArrayList
        Dim FT10Index As Long = 0
        Try

            If FS50ArrayList.Count > 0 Then

                strSQL = "select * from FT10 order by FT10010"
                If fetchFT10(strSQL, FT10ArrayList) Then
                    For idx = 0 To FT10ArrayList.Count - 1
                        FT10ArrayList2.Add(FT10ArrayList(idx).FT10010R)
                    Next
                End If

                view = Me.pickView
                With view

                    .Items.Clear()

                    For intForCnt = 0 To FS50ArrayList.Count - 1

                        lvi = New ListViewItem

                        ' oldData starts as Nothing, so the first row opens a group. Later rows
                        ' with the same code leave the code cell and the name cell blank.
                        If oldData <> FS50ArrayList(intForCnt).FS50070R Then
                            lvi.Text = FS50ArrayList(intForCnt).FS50070R

                            ' IndexOf returns -1 when the code has no FT10 row, and the name
                            ' column is then left blank.
                            FT10Index = FT10ArrayList2.IndexOf(FS50ArrayList(intForCnt).FS50070R)
                            If FT10Index <> -1 Then
                                lvi.SubItems.Add(FT10ArrayList(FT10Index).FT10060R)
                            Else
                                lvi.SubItems.Add("")
                            End If

                            oldData = FS50ArrayList(intForCnt).FS50070R
                        Else
                            lvi.SubItems.Add("")
                        End If

                        lvi.SubItems.Add(FS50ArrayList(intForCnt).FS50120R)
                        lvi.SubItems.Add(FS50ArrayList(intForCnt).FS50140R)
                        ' The quantity is FS50180R multiplied by cmpMark of FS50010R and FS50020R,
                        ' then formatted with editSu(0).
                        lvi.SubItems.Add(Format(FS50ArrayList(intForCnt).FS50180R * cmpMark(FS50ArrayList(intForCnt).FS50010R, FS50ArrayList(intForCnt).FS50020R), editSu(0)))
                        lvi.SubItems.Add(FS50ArrayList(intForCnt).FS50160R)
                        lvi.SubItems.Add(FS50ArrayList(intForCnt).FS50110R)

                        ' The remark column is filled only when FS50060R is 1. Other rows simply
                        ' have one fewer value.
                        If FS50ArrayList(intForCnt).FS50060R = 1 Then
                            lvi.SubItems.Add(FS50ArrayList(intForCnt).FS50230R)
                        End If

                        .Items.Add(lvi)

                    Next
                    ' The condition Count - 1 >= 20 means 21 rows or more. In that case the view
                    ' widens from 685 to 699 pixels.
                    If FS50ArrayList.Count - 1 >= 20 Then
                        view.Width = 699
                    Else
                        view.Width = 685
                    End If

                    .Select()
                End With


            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    'エクセルプリント
    Private Function prfExcel() As Boolean

        '20080304 ガベージコレクション問題対応
        Dim xlApp As Object = New Object
        ' prfExcel runs GetDispData again with the current combo values, so the sheet matches the
        ' combos rather than the list on screen. Detail rows start at sheet row 4, below the three
        ' header rows.
        Dim intForCnt As Long = 0
        Dim IntEcelIdx As Long = 0
        Dim oldData As String = Nothing
        Dim strSQL As String = Nothing
        Dim FT10ArrayList = New ArrayList
        Dim FT10ArrayList2 = New ArrayList
        Dim FT10Index As Long = 0
        Dim dispFlg As Boolean
        Try
            Cursor.Current = Cursors.WaitCursor                '★

            dispFlg = GetDispData()

            strSQL = "select * from FT10 order by FT10010"
            If fetchFT10(strSQL, FT10ArrayList) Then
                For intForCnt = 0 To FT10ArrayList.Count - 1
                    FT10ArrayList2.Add(FT10ArrayList(intForCnt).FT10010R)
                Next
            End If

            ' Excel is reached by late binding, so it must be installed. A failure here is
            ' rethrown to toolstripExcel_Click.
            xlApp = CreateObject("Excel.Application")

            With xlApp
                .Workbooks.Add()
                With .Worksheets("Sheet1")
                    .Select()

                    '帳票定義呼び
                    If Not sheetDefine(xlApp.Worksheets("Sheet1")) Then
                        errProc("frmPick-prfExcel", "ｼｰﾄ定義に失敗しました。")
                    ElseIf Not hedFunc(xlApp.Worksheets("Sheet1")) Then
                        errProc("frmPick-prfExcel", "見出し作成に失敗しました。")
                    Else

                        '明細行
                        IntEcelIdx = 4
                        For intForCnt = 0 To FS50ArrayList.Count - 1

                            '変わり判定
                            If oldData <> FS50ArrayList(intForCnt).FS50070R Then
                                ' A change of destination skips one row to leave a blank line. For
                                ' example, codes A, A, B go to rows 4 and 5 for A, and row 7 for
                                ' B.
                                If oldData <> Nothing And FS50ArrayList(intForCnt).FS50070R <> oldData Then
                                    IntEcelIdx = IntEcelIdx + 1
                                End If
                                ' The "@" text format stops Excel from turning codes into numbers
                                ' and dropping their leading zeros.
                                .Cells(IntEcelIdx, 1).NumberFormat = "@"
                                .Cells(IntEcelIdx, 1).Value = FS50ArrayList(intForCnt).FS50070R

                                '得意先名
                                FT10Index = FT10ArrayList2.IndexOf(FS50ArrayList(intForCnt).FS50070R)
                                If FT10Index <> -1 Then
                                    .Cells(IntEcelIdx, 2).Value = FT10ArrayList(FT10Index).FT10060R
                                End If

                                oldData = FS50ArrayList(intForCnt).FS50070R
                            End If


                            .Cells(IntEcelIdx, 3).NumberFormat = "@"
                            .Cells(IntEcelIdx, 3).Value = FS50ArrayList(intForCnt).FS50120R
                            .Cells(IntEcelIdx, 4).Value = FS50ArrayList(intForCnt).FS50140R

                            .Cells(IntEcelIdx, 5).Value = Format(FS50ArrayList(intForCnt).FS50180R * cmpMark(FS50ArrayList(intForCnt).FS50010R, FS50ArrayList(intForCnt).FS50020R), editSu(0))

                            .Cells(IntEcelIdx, 6).Value = FS50ArrayList(intForCnt).FS50160R
                            .Cells(IntEcelIdx, 7).Value = FS50ArrayList(intForCnt).FS50110R

                            If FS50ArrayList(intForCnt).FS50060R = 1 Then
                                .Cells(IntEcelIdx, 8).Value = FS50ArrayList(intForCnt).FS50230R
                            End If

                            IntEcelIdx = IntEcelIdx + 1
                            ' barDisp is called once per row with the row index and the total
                            ' count. It is called once more after the loop with only the title in
                            ' the last argument.
                            Call barDisp("出荷指示書", intForCnt, FS50ArrayList.Count, Nothing)

                        Next

                        ''印刷範囲設定
                        If printSetup(xlApp.Worksheets("Sheet1"), "$1:$3", Nothing, Nothing) = False Then
                            errProc("frmPick-prfExcel", "ﾍﾟｰｼﾞ設定に失敗しました。")
                        End If

                        .UsedRange.Font.Size = 10
                        .Cells(4, 1).Select()

                        Call barDisp(Nothing, Nothing, Nothing, "出荷指示書")

                    End If
                End With

                Cursor.Current = Cursors.Default                '★

                'Exel画面表示**************************************
                .Visible = True
            End With
            Return True

        Catch ex As Exception
            Throw
        Finally
            'ガベージコレクション
            If System.Runtime.InteropServices.Marshal.IsComObject(xlApp) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlApp)
            xlApp = Nothing
            GC.Collect()
        End Try

    End Function

    ''' <summary>
    ''' Row 1 gets the selected date and the title in merged cells C1:D1. Row 2 gets today's date
    ''' with a "created" note. Row 3 gets the eight column headings that match the detail columns A
    ''' to H, with a border line on that row.
    ''' </summary>
    Private Function hedFunc(ByVal wsName) As Boolean
        Try
            With wsName
                .Cells(1, 1).Value = cmbNen.Text & "年" & cmbMonth.Text & "月" & cmbDay.Text & "日"

                With .Range(.Cells(1, 3), .Cells(1, 4))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "出荷指示書"
                End With

                .Cells(2, 1).Value = Today() & "作成"

                With .Range(.Cells(3, 1), .Cells(3, 8))
                    .HorizontalAlignment = -4108
                    .Borders(9).LineStyle = 1
                End With

                .Cells(3, 1).Value = "出荷先ｺｰﾄﾞ"
                .Cells(3, 2).Value = "出荷先名"
                .Cells(3, 3).Value = "商品ｺｰﾄﾞ"
                .Cells(3, 4).Value = "商品名"
                .Cells(3, 5).Value = "数量"
                .Cells(3, 6).Value = "単位"
                .Cells(3, 7).Value = "棚番"
                .Cells(3, 8).Value = "備考"

            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The widths are in Excel's character-width units and match the order of the columns that
    ''' hedFunc and prfExcel write.
    ''' </summary>
    Private Function sheetDefine(ByVal wsName) As Boolean
        Try
            With wsName
                .Columns("A").ColumnWidth = 12
                .Columns("B").ColumnWidth = 23
                .Columns("C").ColumnWidth = 12
                .Columns("D").ColumnWidth = 30
                .Columns("E").ColumnWidth = 4.63
                .Columns("F").ColumnWidth = 5.63
                .Columns("G").ColumnWidth = 5.63
                .Columns("H").ColumnWidth = 30
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' prtScaleSet runs before the page is drawn. prtObj is then pointed at this page's Graphics,
    ''' and printMei decides whether another page follows.
    ''' </summary>
    Private Sub prtDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        prtScaleSet(sender, e.Graphics)
        Try
            prtObj = e.Graphics
            e.HasMorePages = printMei()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The Static fields carry state from one page event to the next. ASyncIdx is the next row to
    ''' print and PrintCount is the page number. Both are reset after the last row, so the next job
    ''' starts again at row 0 and page 1. Every page runs GetDispData again and reloads FT10.
    ''' intForCnt is used both as the FT10 loop counter and as the row loop counter.
    ''' </summary>
    Private Function printMei() As Boolean
        Static intForCnt As Integer
        Static ASyncIdx As Integer
        Static PrintCount As Integer = 0
        Dim intLineMax As Integer = 54
        Dim strSQL As String = Nothing
        Dim oldData As String = Nothing
        Dim FT10ArrayList = New ArrayList
        Dim FT10ArrayList2 = New ArrayList
        Dim FT10Index As Long = 0
        Dim sLine As Long = 4
        Dim dispFlg As Boolean
        Try

            Cursor.Current = Cursors.WaitCursor                '★
            dispFlg = GetDispData()

            strSQL = "select * from FT10 order by FT10010"

            If fetchFT10(strSQL, FT10ArrayList) Then
                For intForCnt = 0 To FT10ArrayList.Count - 1
                    FT10ArrayList2.Add(FT10ArrayList(intForCnt).FT10010R)
                Next
            End If

            For intForCnt = ASyncIdx To FS50ArrayList.Count - 1

                ' sLine is 4 only on the first pass of each call, so the header prints once per
                ' page and raises the page number.
                If sLine = 4 Then
                    PrintCount = PrintCount + 1
                    Call headPrint(PrintCount)                                      '見出し出力
                    sLine = 4
                End If

                If sLine > intLineMax Then
                    ASyncIdx = intForCnt
                    printMei = True
                    Exit Function
                End If
                sLine = sLine + 1 '行数

                ' The sLine = 5 test repeats the code and name at the top of each page, so a group
                ' split across pages stays labelled.
                If oldData <> FS50ArrayList(intForCnt).FS50070R Or sLine = 5 Then
                    If oldData <> Nothing And FS50ArrayList(intForCnt).FS50070R <> oldData Then
                        sLine = sLine + 1
                    End If

                    '行
                    Call prtProc(sLine, 20, FS50ArrayList(intForCnt).FS50070R)
                    '得意先名
                    FT10Index = FT10ArrayList2.IndexOf(FS50ArrayList(intForCnt).FS50070R)
                    If FT10Index <> -1 Then
                        Call prtProc(sLine, 160, cvCharByte(FT10ArrayList(FT10Index).FT10060R, 1, 30))
                    End If
                    oldData = FS50ArrayList(intForCnt).FS50070R
                End If

                Call prtProc(sLine, 470, FS50ArrayList(intForCnt).FS50120R)
                Call prtProc(sLine, 610, cvCharByte(FS50ArrayList(intForCnt).FS50140R, 1, 34))
                ' The {0,5:...} format right-aligns the quantity in five characters, using the
                ' pattern from editSu(5).
                Call prtProc(sLine, 960, String.Format("{0,5:" & editSu(5) & "}", FS50ArrayList(intForCnt).FS50180R * cmpMark(FS50ArrayList(intForCnt).FS50010R, FS50ArrayList(intForCnt).FS50020R)))
                Call prtProc(sLine, 1020, cvCharByte(FS50ArrayList(intForCnt).FS50160R, 1, 4))
                Call prtProc(sLine, 1070, cvCharByte(FS50ArrayList(intForCnt).FS50110R, 1, 4))
                If FS50ArrayList(intForCnt).FS50060R = 1 Then
                    Call prtProc(sLine, 1120, cvCharByte(FS50ArrayList(intForCnt).FS50230R, 1, 20))
                End If

            Next

            Cursor.Current = Cursors.Default                   '★

            ' Resetting the counters here lets the next print or preview start from the first row
            ' and page 1.
            ASyncIdx = 0
            PrintCount = 0
            Cursor.Current = System.Windows.Forms.Cursors.Default    'カーソルを戻す

            printMei = False
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Sub headPrint(ByVal intPageNo As Integer)
        Try

            Call prtProc(2, 20, cmbNen.Text & "年" & cmbMonth.Text & "月" & cmbDay.Text & "日")

            'タイトル
            Call prtProc(2, 310, "≪　出荷指示書　≫")

            Call prtProc(2, 1240, "Page. " & String.Format("{0,2:#0}", intPageNo))


            Call prtProc(3, 20, Today() & "作成")

            Call prtProc(4, 20, "ｺｰﾄﾞ")
            Call prtProc(4, 160, "得意先名")
            Call prtProc(4, 470, "ｺｰﾄﾞ")
            Call prtProc(4, 610, "商品名")
            Call prtProc(4, 970, "数量")
            Call prtProc(4, 1020, "単位")
            Call prtProc(4, 1070, "棚番")
            Call prtProc(4, 1120, "備考")

            Call prtLine(5, 20, 1310)

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Picks the first paper size whose name contains "B4". It sets a 12-point font and landscape,
    ''' and uses StandardPrintController so no printing-status dialog appears. It also builds the
    ''' 800 by 600 preview at half zoom. The handlers are attached to the new document only.
    ''' </summary>
    Private Function intPrint() As Boolean
        Dim Paper As PaperSize
        Dim PreItem As System.Object

        Try

            prtDoc = New PrintDocument
            Paper = Nothing

            With prtDoc.PrinterSettings
                ' The first paper whose name contains "B4" is used. If none matches, the
                ' printer's default paper size is kept.
                For Each PreItem In .PaperSizes()
                    If PreItem.PaperName Like "*B4*" Then
                        Paper = PreItem
                        Exit For
                    End If
                Next
            End With

            If Paper IsNot Nothing Then prtDoc.DefaultPageSettings.PaperSize = Paper
            prtFont = New System.Drawing.Font("ＭＳ 明朝", 12)

            '横向き指定
            prtDoc.DefaultPageSettings.Landscape = True
            prtDoc.PrintController = New System.Drawing.Printing.StandardPrintController

            '印刷ハンドラー判定
            'レコードが終了した場合(e.HasMorePage = False)以外では
            '繰り返し呼び出される
            AddHandler prtDoc.PrintPage, AddressOf prtDoc_PrintPage
            AddHandler prtDoc.QueryPageSettings, AddressOf prtPageSet

            prtView = New PrintPreviewDialog
            'X　プロパティの設定
            prtView.Document = prtDoc
            prtView.StartPosition = FormStartPosition.CenterScreen
            prtView.Width = 800
            prtView.Height = 600
            prtView.PrintPreviewControl.Zoom = 0.5
            intPrint = True
            Exit Function
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The y position is Row times the font's line height on the current page's Graphics, stored as
    ''' an Integer. Col is used directly as the x position.
    ''' </summary>
    Private Sub prtProc(ByVal Row As Integer, ByVal Col As Integer, ByVal printStr As String)

        Dim prtY As Integer = 0


        Try

            prtY = Row * prtFont.GetHeight(prtObj)
            prtObj.DrawString(printStr, prtFont, Brushes.Black, Col, prtY)

        Catch ex As Exception
            Throw
        End Try
    End Sub

    '罫線行
    Private Sub prtLine(ByVal Row As Integer, ByVal startCol As Integer, ByVal endCol As Integer)

        Dim prtY As Integer = 0

        prtY = Row * prtFont.GetHeight(prtObj)
        prtLineDraw(prtObj, Pens.Black, startCol, prtY, endCol, prtY)

    End Sub

    ''' <summary>
    ''' Joins year, month and day with sMark and converts the result through cnvSeireki. GetDispData
    ''' uses it in the query, and reDateSet passes it to setDay.
    ''' </summary>
    Private Function selDate() As String
        '起動年月日
        selDate = cmbNen.Text & sMark                '年
        selDate = selDate & cmbMonth.Text & sMark    '月
        selDate = selDate & cmbDay.Text              '日

        selDate = cnvSeireki(selDate)            '年度計算

    End Function

    ''' <summary>
    ''' Defines the eight columns in the order in which intFunc adds the item text and its seven
    ''' subitems. The starting width of 685 is the narrow width intFunc falls back to.
    ''' </summary>
    Private Function viewInit() As Boolean
        Try

            With Me.pickView                              '明細画面
                .Columns.Clear()

                .Width = 685                                    '幅
                .View = View.Details
                .LabelEdit = False
                .HideSelection = False

                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True


                .Columns.Add("コード", 80, HorizontalAlignment.Left)
                .Columns.Add("得意先名", 100, HorizontalAlignment.Left)
                .Columns.Add("コード", 80, HorizontalAlignment.Left)
                .Columns.Add("商品名", 200, HorizontalAlignment.Left)
                .Columns.Add("数量", 40, HorizontalAlignment.Right)
                .Columns.Add("単位", 40, HorizontalAlignment.Left)
                .Columns.Add("棚番", 40, HorizontalAlignment.Left)
                .Columns.Add("備考", 100, HorizontalAlignment.Left)

            End With
            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

    '検索範囲再設定
    Private Function reDateSet() As Boolean
        Try
            If cmbDay.Text <> Nothing Then
                If Not setDay(cmbDay, selDate()) Then
                    errProc("frmPick-reDateSet", "日付設定に失敗しました。")
                End If
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '印刷範囲表示文字列
    Private Function strStartEnd() As String
        Dim strRtn As String = Nothing
        Try

            ' The result starts with ";" because it is appended directly to the "出荷指示書" title in
            ' the confirmation dialogs.
            strRtn = ";"
            'チェックによって分岐
            If chkAll.Checked = True Then
                strRtn = strRtn & "≪全件印刷≫"
            Else
                strRtn = strRtn & Trim(Strings.Left(cmbStart.Text, 13)) & "～" & Trim(Strings.Left(cmbEnd.Text, 13))
            End If
            strStartEnd = strRtn

        Catch ex As Exception
            Throw
        End Try
    End Function

    '検索範囲チェック
    Private Function limitCheck() As Boolean
        Try
            '変換
            If Trim(Strings.Left(cmbEnd.Text, 13)) < Trim(Strings.Left(cmbStart.Text, 13)) Then
                limitCheck = False
            Else
                limitCheck = True
            End If
            Exit Function

        Catch ex As Exception
            Throw
        End Try
    End Function

    'CDの取得
    Private Function startCode() As String
        Try

            ' Takes the code part of the combo text. Names never reach the query because of the
            ' fixed 13-character padding set up in initSet.
            startCode = Trim(Strings.Left(cmbStart.Text, 13))
            startCode = startCode
            Exit Function

        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function endCode() As String
        Try
            endCode = Trim(Strings.Left(cmbEnd.Text, 13))
            endCode = endCode
            Exit Function

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Adds the items in display order and attaches the click handlers last. Each icon is loaded
    ''' from GetAppPath plus an icons path, and a missing file throws. errProc then reports it, and
    ''' the remaining items and every handler are skipped.
    ''' </summary>
    Private Sub toolStripMenuSet(ByVal toolStripName As ToolStrip)
        Try

            '検索
            With toolStripItemSearch
                .Text = "検索(&S)"
                .Image = New Bitmap(GetAppPath() & "/icons/page_find.gif")
            End With
            toolStripName.Items.Add(toolStripItemSearch)

            '印刷
            toolStripItemPrint.Text = "印刷(&I)"
            toolStripItemPrintPreView.Text = "プレビュー(&V)"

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

            'セパレータ
            toolStripName.Items.Add(toolStripSep)

            '閉じる
            With toolStripItemEnd
                .Text = "閉じる(&E)"
                .Image = New Bitmap(GetAppPath() & "/icons/action_stop.gif")
            End With
            toolStripName.Items.Add(toolStripItemEnd)

            AddHandler toolStripItemSearch.Click, AddressOf toolstripSearch_Click
            AddHandler toolStripItemPrint.Click, AddressOf toolstripPrintPut_Click
            AddHandler toolStripItemPrintPreView.Click, AddressOf toolstripPrintPreView_Click
            AddHandler toolStripItemExcel.Click, AddressOf toolstripExcel_Click
            AddHandler toolStripItemEnd.Click, AddressOf toolstripEnd_Click

        Catch ex As Exception
            errProc("frmNpPick-toolStripMenuSet", ex.ToString)
        End Try
    End Sub

End Class
