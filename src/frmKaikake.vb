''' <summary>
''' Builds and outputs the monthly payables report for suppliers. On load it sets up the toolbar,
''' the list columns, the year and month combos, and the start and end supplier-code combos. A
''' search runs in this order: startEndCheck validates the code range, GetDispData loads suppliers
''' into FS10ArrayList, kaiData totals their transactions, zero rows are dropped and a totals row is
''' appended, and kaiDispFunc fills the list view. Print, preview and Excel all read the same
''' FS10ArrayList, so they are enabled only after a search finds data.
''' </summary>
Public Class frmKaikake
    ''' <summary>
    ''' Shared by StartEndSet (combo entries at load), GetDispData (report rows plus a trailing
    ''' totals row) and the print and Excel paths, which output whatever the last search left here.
    ''' </summary>
    Dim FS10ArrayList As ArrayList = New ArrayList            ''仕入先マスタデータ(月ごとに更新データ取得）
    ''' <summary>
    ''' Filled by fetchMei inside kaiData with transaction rows, then handed to kaiDataSyu together
    ''' with the supplier list.
    ''' </summary>
    Private FS50ArrayList As ArrayList = New ArrayList        'メイン取引データセット

    Private toolStripItemSearch As New ToolStripButton              '検索ボタン
    ''' <summary>
    ''' The print and preview menu items hang under this drop-down, so enabling or disabling it
    ''' switches both at once.
    ''' </summary>
    Private toolStripDropDownPrint As New ToolStripDropDownButton
    Private toolStripItemPrint As New ToolStripMenuItem             '印刷ボタン
    Private toolStripItemPrintPreView As New ToolStripMenuItem      'プレビューボタン
    Private toolStripItemExcel As New ToolStripButton               'エクセルボタン
    Private toolStripSep As New ToolStripSeparator
    Private toolStripItemEnd As New ToolStripButton                 '終了ボタン

    ''' <summary>
    ''' Each setup step runs only when the one before it returns True. The first failure is reported
    ''' through errProc, and the steps after it are skipped.
    ''' </summary>
    Private Sub frmKaikake_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ''二重枠に設定
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

            ' The toolbar must be built first, because the print and Excel buttons are disabled
            ' further down.
            toolStripMenuSet(ToolStrip)

            If viewInt() Then '' View初期設定 
                If setNen(cmbNen, Nothing, False, False) Then '' 処理年（西暦）設定
                    If setMdate(cmbMonth, Nothing, False) Then '' 経過月設定
                        If StartEndSet() Then
                            ' chkAll_Click handles only the Click event, which setting Checked in
                            ' code does not raise, so the code combos are disabled here by hand.
                            chkAll.Checked = True  ''開始終了コード有効状態
                            cmbScode.Enabled = False ''開始終了コード無効
                            cmbEcode.Enabled = False ''開始終了コード無効
                            ' Output stays off until a search returns data, since FS10ArrayList
                            ' holds only the combo source rows at this point.
                            toolStripDropDownPrint.Enabled = False  ''印刷ボタン無効
                            toolStripItemExcel.Enabled = False
                        Else
                            errProc("frmKaikake-Load", "スタートエンド設定に失敗しました。")
                        End If
                    Else
                        errProc("frmKaikake-Load", "処理日付設定に失敗しました。")
                    End If
                Else
                    errProc("frmKaikake-Load", "処理日付設定に失敗しました。")
                End If
            Else
                errProc("frmKaikake-Load", "伝票日付設定に失敗しました。")
            End If

        Catch ex As Exception
            errProc("frmKaikake-Load", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Click is raised after Checked has toggled, so the range combos are editable exactly when All
    ''' is unchecked.
    ''' </summary>
    Private Sub chkAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.Click
        Try
            ''全体チェックボックスがtrue=全て処理
            cmbScode.Enabled = Not chkAll.Checked ''開始終了コード
            cmbEcode.Enabled = Not chkAll.Checked
        Catch ex As Exception
            errProc("frmKaikake-chkAll_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' dataDisp rethrows its exceptions, so any failure during the search ends up in the Catch
    ''' here.
    ''' </summary>
    Private Sub toolstripSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            kaiView.Focus()
            If Not dataDisp() Then ''データ表示
                errProc("frmKaikake-toolstripSearch_Click", "検索処理に失敗しました。")
            End If
        Catch ex As Exception
            errProc("frmKaikake-toolstripSearch_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' kaiPrint with False sends the report straight to the printer, using the rows of the most
    ''' recent search.
    ''' </summary>
    Private Sub toolstripPrintPut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If MsgBox("買掛管理表印刷を開始します", vbInformation + vbYesNo, "買掛管理表") = vbYes Then
                If Not kaiPrint(FS10ArrayList, False) Then ''False=印刷実行
                    errProc("frmKaikake-toolstripPrintPut_Click", "買掛管理表印刷に失敗しました")
                End If
            End If
        Catch ex As Exception
            errProc("frmKaikake-toolstripPrintPut_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripPrintPreView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If MsgBox("買掛管理表プレビューを開始します", vbInformation + vbYesNo, "買掛管理表") = vbYes Then
                If Not kaiPrint(FS10ArrayList, True) Then ''True=プレビュー
                    errProc("frmKaikake-toolstripPrintPreView_Click", "買掛管理表プレビューに失敗しました")
                End If
            End If
        Catch ex As Exception
            errProc("frmKaikake-toolstripPrintPreView_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The workbook is built from FS10ArrayList as the last search left it, totals row included.
    ''' </summary>
    Private Sub toolstripExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If MsgBox("買掛管理表をエクセルに出力します", vbInformation + vbYesNo, "買掛管理表") = vbYes Then
                If Not kaiExcel(FS10ArrayList) Then
                    errProc("frmKaikake-toolstripExcel_Click", "買掛管理表作成に失敗しました")
                End If
            End If
        Catch ex As Exception
            errProc("frmKaikake-toolstripExcel_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Dispose closes the form at once and releases its controls, with no confirmation.
    ''' </summary>
    Private Sub toolstripEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.Dispose()
        Catch ex As Exception
            errProc("frmKaikake-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub

    ''
    ''   買掛管理データ表示処理
    ''
    Private Function dataDisp() As Boolean
        Dim strChkData As String = Nothing '' 開始終了コードブランクチェック

        ' A range error shows a message and leaves the list and the buttons unchanged. When no
        ' data is found, output is disabled and the list is cleared, so stale rows never sit next
        ' to enabled buttons.
        Try
            strChkData = startEndCheck()
            ' Nothing means the range was accepted or All is checked.
            If strChkData = Nothing Then
                If GetDispData() Then ''データ抽出処理（True=データ有り）
                    toolStripDropDownPrint.Enabled = True '' 印刷ボタン有効
                    toolStripItemExcel.Enabled = True

                    If kaiDispFunc(FS10ArrayList) Then ''データ表示
                        kaiView.Focus()
                    Else
                        errProc("frmKaikake-dataDisp", "データ表示に失敗しました。")
                    End If
                Else ''データなし
                    toolStripDropDownPrint.Enabled = False '' 印刷ボタン無効
                    toolStripItemExcel.Enabled = False
                    kaiView.Items.Clear()
                End If
            Else
                MsgBox(strChkData, vbExclamation + vbOKOnly, "買掛管理表")
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''開始終了コードセット
    Private Function StartEndSet() As Boolean
        Dim cnt As Long = 0

        ' Each entry is the code padded to 13 characters, then at most 12 characters of the name.
        ' startEndCheck and GetDispData take the first 13 characters and trim them to get the code
        ' back; for example, "A01" becomes "A01" plus 10 spaces plus the name.
        Try
            cmbScode.Items.Clear()
            cmbEcode.Items.Clear()
            ' If the fetch returns False, both combos stay empty and the method still returns
            ' True.
            If fetchFS10("select * from FS10 order by FS10010", FS10ArrayList) Then
                For cnt = 0 To FS10ArrayList.Count - 1
                    cmbScode.Items.Add(FS10ArrayList.Item(cnt).FS10010R.PadRight(13) & Strings.Left(FS10ArrayList.Item(cnt).FS10060R, 12))
                    cmbEcode.Items.Add(FS10ArrayList.Item(cnt).FS10010R.PadRight(13) & Strings.Left(FS10ArrayList.Item(cnt).FS10060R, 12))
                Next cnt
            End If

            ''コンボボックス初期化
            If cmbScode.Items.Count <> 0 Then
                cmbScode.SelectedIndex = 0 ''なにも入れないと空白を表示
                cmbEcode.SelectedIndex = 0
            End If
            chkAll.Checked = True ''全て処理有効
            Return True
        Catch
            Throw
        End Try
    End Function

    ''開始終了コードチェック
    Private Function startEndCheck() As String
        Dim strMsg As String = Nothing

        ' Returns Nothing when All is checked or start is not greater than end. Otherwise it
        ' returns the message that dataDisp shows. Codes are compared as text, so start "2" and
        ' end "10" is rejected because "2" sorts after "10". Equal codes pass.
        Try
            If chkAll.Checked = False Then '' 全体チェックなし=一部選択
                If (Trim(Strings.Left(cmbScode.Text, 13)) > Trim(Strings.Left(cmbEcode.Text, 13))) Then
                    strMsg = "開始・終了コード選択に誤りがあります"
                End If
            End If
            Return strMsg
        Catch
            Throw
        End Try
    End Function

    ''
    ''　日付取得
    ''
    Private Function selDate() As String
        ' Joins the year and month combo text with sMark and passes the result to cnvSeireki.
        ' kaiData hands the result to fromToSet to get the date range.
        Return cnvSeireki(cmbNen.Text & sMark & cmbMonth.Text)
    End Function

    Private Function GetDispData() As Boolean
        Dim kaiSQL As String = Nothing
        Dim cnt As Integer = 0
        Dim ary(4) As Long          ''0-前月残累計,1-支払累計,2-仕入累計,3-消費税累計,4-手形累計
        Dim vtaDat As FETCHCLS.kaiData       ''集計表示用データ定義

        Try
            Cursor.Current = Cursors.WaitCursor
            ' The where clause is added only for a partial range. BETWEEN includes both ends, and
            ' doubled quotes keep a code containing ' inside its literal.
            kaiSQL = "select FS10010,FS10020,FS10040,FS10060,FS10080,FS10090,FS10100,FS10150,FS10160,FS10170 from FS10"

            If chkAll.Checked = False Then '' 開始終了コード一部選択
                kaiSQL = kaiSQL & " where FS10010 between '" & Trim(Strings.Left(cmbScode.Text, 13)).Replace("'", "''") & "'"
                kaiSQL = kaiSQL & " and '" & Trim(Strings.Left(cmbEcode.Text, 13)).Replace("'", "''") & "'"
            End If
            kaiSQL = kaiSQL & " order by FS10010"

            ' The order matters. kaiSet loads the suppliers, kaiData adds the transaction figures
            ' to them, and blnKaiPrt checks there is something to show. Any False return reaches
            ' dataDisp as "no data", which clears the list.
            If Not kaiSet(kaiSQL, FS10ArrayList) Then Return False ''FS10からデータ取得（仕入先マスタ）
            If Not kaiData(FS10ArrayList) Then Return False ''未精算データ集計
            If Not blnKaiPrt(FS10ArrayList) Then Return False ''表示する取引先があるか

            ''金額またはデータ件数のある仕入先のみ残す
            For cnt = FS10ArrayList.Count - 1 To 0 Step -1
                ' The loop runs backward so that RemoveAt does not shift entries not yet visited.
                ' A supplier stays if any amount or its transaction count is nonzero; for example,
                ' all amounts zero with kaiDataCnt = 1 stays.
                If FS10ArrayList(cnt).kaizZan = 0 And FS10ArrayList(cnt).kaiNyu = 0 And
                   FS10ArrayList(cnt).kaiUri = 0 And FS10ArrayList(cnt).kaiZei = 0 And
                   FS10ArrayList(cnt).kaiTeg = 0 And FS10ArrayList(cnt).kaiDataCnt = 0 Then
                    FS10ArrayList.RemoveAt(cnt)
                End If
            Next

            ' Only the suppliers kept above are summed, into the five slots of ary in the order
            ' the declaration notes.
            For cnt = 0 To FS10ArrayList.Count - 1
                ary(0) += FS10ArrayList(cnt).kaizZan
                ary(1) += FS10ArrayList(cnt).kaiNyu
                ary(2) += FS10ArrayList(cnt).kaiUri
                ary(3) += FS10ArrayList(cnt).kaiZei
                ary(4) += FS10ArrayList(cnt).kaiTeg
            Next
            ''合計行（最終行）
            vtaDat = New FETCHCLS.kaiData
            ' The totals row is added last and gets no code. kaiDispFunc colours the last row and
            ' kaiExcel borders the last index on that basis, so nothing may be appended after it.
            vtaDat.kaiName = "◆◇　合計　◇◆"
            vtaDat.kaizZan = ary(0)
            vtaDat.kaiNyu = ary(1)
            vtaDat.kaiUri = ary(2)
            vtaDat.kaiZei = ary(3)
            vtaDat.kaiTeg = ary(4)
            FS10ArrayList.Add(vtaDat)
            Return True
        Catch
            Throw
        Finally
            ' The Finally restores the cursor on the early Return False paths and on exceptions as
            ' well.
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''未精算データを集計
    Private Function kaiData(ByRef FS10ArrayList As ArrayList) As Boolean
        Dim fromto As fromToDate = Nothing

        Try
            ' The date range comes from the selected year and month. A failure in the range, the
            ' fetch or the aggregation goes to errProc, and the search carries on.
            If fromToSet(selDate, fromto) Then '' fromto:日付範囲
                ' The status label is set and Refresh forces a repaint, because the UI thread
                ' stays busy during the fetch that follows.
                MellaVex.ToolStripStatusLabelInfo.Text = "データを読込んでいます…"
                MellaVex.Refresh()
                If fetchMei(kaiMeiSQL(fromto), FS50ArrayList) Then ''FS50からデータを取得
                    If Not kaiDataSyu(fromto, FS10ArrayList, FS50ArrayList) Then
                        errProc("frmKaikake-kaiData", "買掛管理データ集計に失敗しました")
                    End If
                End If
            Else
                errProc("frmKaikake-kaiData", "日付範囲取得に失敗しました")
            End If

            MellaVex.ToolStripStatusLabelInfo.Text = Nothing
            MellaVex.Refresh()
            Return True
        Catch
            Throw
        End Try
    End Function

    ''買掛管理データの表示
    Private Function kaiDispFunc(ByRef FS10ArrayList As ArrayList) As Boolean
        Dim cnt As Integer = 0
        Dim kaiZan As Long = 0

        ' Writes one row per entry with 10 cells, matching the 10 columns viewInt creates. The
        ' bill amount kaiTeg is not shown here, although print and Excel include it.
        Try
            Cursor.Current = Cursors.WaitCursor '' 砂時計表示

            With kaiView
                .Items.Clear() ''List初期化
                For cnt = 0 To FS10ArrayList.Count - 1 '' 配列分listに入れる
                    Dim lItem As New ListViewItem
                    lItem.Text = FS10ArrayList(cnt).kaiCode
                    lItem.SubItems.Add(FS10ArrayList(cnt).kaiName)
                    lItem.SubItems.Add(Format(FS10ArrayList(cnt).kaizZan, "#,##0"))
                    lItem.SubItems.Add(Format(FS10ArrayList(cnt).kaiNyu, "#,##0"))
                    ' The difference is the prior balance minus payments; for example, 100,000 −
                    ' 30,000 = 70,000.
                    lItem.SubItems.Add(Format((FS10ArrayList(cnt).kaizZan - FS10ArrayList(cnt).kaiNyu), "#,##0"))
                    lItem.SubItems.Add(Format(FS10ArrayList(cnt).kaiUri, "#,##0"))
                    lItem.SubItems.Add(Format(FS10ArrayList(cnt).kaiZei, "#,##0"))
                    ''当月残＝前月残－支払額＋仕入額＋消費税
                    kaiZan = FS10ArrayList(cnt).kaizZan - FS10ArrayList(cnt).kaiNyu + FS10ArrayList(cnt).kaiUri + FS10ArrayList(cnt).kaiZei
                    ' Continuing the example, 70,000 plus purchases 50,000 plus tax 5,000 gives a
                    ' current balance of 125,000.
                    lItem.SubItems.Add(Format(kaiZan, "#,##0"))
                    If FS10ArrayList(cnt).kaiYaku <> Nothing Then
                        lItem.SubItems.Add(FS10ArrayList(cnt).kaiYaku)
                    Else
                        lItem.SubItems.Add(" ")
                    End If
                    ' Only the first character of the tax-notice name fits the 30-pixel column.
                    lItem.SubItems.Add(Strings.Left(zeiName(FS10ArrayList(cnt).kaiZeiKub, False), 1))

                    ''合計行の色替え
                    If cnt = FS10ArrayList.Count - 1 Then
                        lItem.BackColor = Color.AliceBlue
                    End If
                    .Items.Add(lItem)
                Next cnt

                ''左右移動と位置合わせ
                If FS10ArrayList.Count >= 20 Then ''20件以上の場合ならリスト幅をひろげる
                    .Width = 759
                Else
                    .Width = 745
                End If
            End With

            Return True
        Catch
            Throw
        Finally
            Cursor.Current = Cursors.Default '' 砂時計表示を止める
        End Try
    End Function

    Private Function kaiMeiSQL(ByRef ftoDate As fromToDate) As String
        Dim strSQL As String = Nothing
        Try
            ' Only an upper date bound is applied, so every qualifying transaction up to endDay is
            ' read. kaiDataSyu gets fromto separately. FS50010 >= '3' is a text comparison.
            strSQL = "select * from FS50 where FS50010 >= '3'" ''仕入・支払
            strSQL = strSQL & " and FS50060 <>" & 99       ''合計行以外
            strSQL = strSQL & " and FS50040 <= '" & ftoDate.endDay & "'"
            strSQL = strSQL & " and FS50260 <> '*'" ''帳票対象外'*' はずす
            ' Rows are ordered by FS50070, then by FS50040.
            strSQL = strSQL & " order by FS50070,FS50040"
            Return strSQL
        Catch
            Throw
        End Try
    End Function

    Private Function kaiExcel(ByRef kaiData As ArrayList) As Boolean
        Dim cnt As Integer = 0
        Dim xlRow As Long = 0
        Dim lngZan As Long = 0
        Dim xlApp As New Object
        Try
            Cursor.Current = Cursors.WaitCursor
            ' Excel is driven through late binding, so member names such as Workbooks and Cells
            ' are resolved only at run time.
            xlApp = CreateObject("Excel.Application") ''エクセル起動
            With xlApp
                .Workbooks.Add()
                With .Worksheets("Sheet1") ''EXCELをsheet1で表示
                    .Select()
                    ' The sheet layout and the headings must succeed before any rows are written.
                    ' If either fails, the workbook is still shown, but empty.
                    If Not kaiFormat(xlApp.Worksheets("Sheet1")) Then ''ｼｰﾄ定義
                        errProc("frmKaikake-kaiExcel", "ｼｰﾄ定義に失敗しました。")
                    ElseIf Not kaiHeader(xlApp.Worksheets("Sheet1")) Then
                        errProc("frmKaikake-kaiExcel", "見出し作成に失敗しました。")
                    Else
                        ' Rows start at 3, below the title and heading rows, and advance by 2 (3,
                        ' 5, 7…), which leaves a blank row between suppliers.
                        xlRow = 1
                        For cnt = 0 To kaiData.Count - 1
                            ' This is the same nonzero filter GetDispData applies. The totals row
                            ' passes it when any total is nonzero.
                            If kaiData(cnt).kaizZan <> 0 Or kaiData(cnt).kaiNyu <> 0 Or
                               kaiData(cnt).kaiUri <> 0 Or kaiData(cnt).kaiZei <> 0 Or
                               kaiData(cnt).kaiTeg <> 0 Or kaiData(cnt).kaiDataCnt <> 0 Then
                                ''行セット
                                xlRow += 2
                                ' Text format keeps codes with leading zeros, such as "001", from
                                ' turning into numbers.
                                .Cells(xlRow, 1).NumberFormat = "@"
                                .Cells(xlRow, 1).Value = kaiData(cnt).kaiCode
                                .Cells(xlRow, 2).Value = kaiData(cnt).kaiName
                                .Cells(xlRow, 3).Value = Format(kaiData(cnt).kaizZan, "###,##0")
                                .Cells(xlRow, 4).Value = Format(kaiData(cnt).kaiNyu, "###,##0")
                                .Cells(xlRow, 5).Value = Format((kaiData(cnt).kaizZan - kaiData(cnt).kaiNyu), "###,##0")
                                .Cells(xlRow, 6).Value = Format(kaiData(cnt).kaiUri, "###,##0")
                                .Cells(xlRow, 7).Value = Format(kaiData(cnt).kaiZei, "###,##0")
                                lngZan = kaiData(cnt).kaizZan - kaiData(cnt).kaiNyu + kaiData(cnt).kaiUri + kaiData(cnt).kaiZei
                                .Cells(xlRow, 8).Value = Format(lngZan, "###,##0")
                                .Cells(xlRow, 9).Value = Format(kaiData(cnt).kaiTeg, "###,##0")
                                ' Total debt is the current balance plus outstanding bills; for
                                ' example, 125,000 + 20,000 = 145,000.
                                .Cells(xlRow, 10).Value = Format((kaiData(cnt).kaiTeg + lngZan), "###,##0")
                                .Cells(xlRow, 11).Value = kaiData(cnt).kaiYaku
                                .Cells(xlRow, 12).Value = zeiName(kaiData(cnt).kaiZeiKub, False)

                                ''合計行の枠設定
                                If cnt = kaiData.Count - 1 Then
                                    ' Top and bottom borders set the totals row apart. The check
                                    ' relies on the totals row being the last list entry.
                                    With .Range(.Cells(xlRow, 1), .Cells(xlRow, 12))
                                        .Borders(xlEdgeTop).LineStyle = xlContinuous
                                        .Borders(xlEdgeBottom).LineStyle = xlContinuous
                                    End With
                                End If
                            End If
                            ' Progress is reported for every entry, including entries the filter
                            ' skips, so it reaches kaiData.Count.
                            barDisp("買掛管理表", cnt, kaiData.Count, Nothing)
                        Next
                        ''ページ設定
                        If Not printSetup(xlApp.Worksheets("Sheet1"), "$1:$2", 0, 0) Then
                            errProc("frmKaikake-kaiExcel", "ﾍﾟｰｼﾞ設定に失敗しました。")
                        End If
                        .UsedRange.Font.Size = 10
                        .Cells(3, 1).Select()
                        barDisp(Nothing, 0, 0, "買掛管理表")
                    End If
                End With ''Sheet1
                Cursor.Current = System.Windows.Forms.Cursors.Default
                ' Excel is made visible and left open for the user. Only this process's reference
                ' is released below.
                .Visible = True
            End With ''xlApp
            Return True
        Catch
            Throw
        Finally
            ' Releasing the COM reference and collecting lets this process drop its hold on Excel
            ' while Excel stays open.
            If System.Runtime.InteropServices.Marshal.IsComObject(xlApp) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlApp)
            xlApp = Nothing
            System.GC.Collect()
        End Try
    End Function

    ''' <summary>
    ''' Sets widths for columns A to L, the 12 columns that kaiHeader and kaiExcel write.
    ''' </summary>
    Private Function kaiFormat(ByVal wsName) As Boolean
        Try
            With wsName
                .Columns("A").ColumnWidth = 10 ''コード
                .Columns("B").ColumnWidth = 24 ''名称
                .Columns("C").ColumnWidth = 10 ''前月繰越
                .Columns("D").ColumnWidth = 10 ''支払額
                .Columns("E").ColumnWidth = 10 ''差引
                .Columns("F").ColumnWidth = 10 ''仕入額
                .Columns("G").ColumnWidth = 10 ''消費税
                .Columns("H").ColumnWidth = 10 ''当月残
                .Columns("I").ColumnWidth = 10 ''手形残
                .Columns("J").ColumnWidth = 10 ''債務総額
                .Columns("K").ColumnWidth = 8  ''約定
                .Columns("L").ColumnWidth = 8  ''税通知
            End With
            Return True
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Row 1 holds the creation date, the title merged across C1:D1, the period and the elapsed
    ''' months. Row 2 holds the 12 headings with a bottom border. kaiExcel starts data at row 3 to
    ''' match.
    ''' </summary>
    Private Function kaiHeader(ByVal wsName) As Boolean
        Try
            wsName.Cells(1, 1).Value = Today & "作成"
            ''明細見出し
            With wsName.Range(wsName.Cells(1, 3), wsName.Cells(1, 4))
                .MergeCells = True
                .HorizontalAlignment = xlCenter
                .Value = "買掛管理表"
            End With
            ''年月表示
            wsName.Range(wsName.Cells(1, 7), wsName.Cells(1, 7)).Value = cmbNen.Text & "年" & cmbMonth.Text & "月度"
            With wsName.Range(wsName.Cells(1, 10), wsName.Cells(1, 10))
                .HorizontalAlignment = xlCenter
                .Value = "(期首より" & keiM(cmbMonth.Text) & "ケ月)"
            End With
            With wsName.Range(wsName.Cells(2, 1), wsName.Cells(2, 12))
                .HorizontalAlignment = xlCenter
                .Borders(xlEdgeBottom).LineStyle = xlContinuous
            End With
            wsName.Cells(2, 1).Value = "コード"
            wsName.Cells(2, 2).Value = "仕入先名"
            wsName.Cells(2, 3).Value = "前月残高"
            wsName.Cells(2, 4).Value = "支払額"
            wsName.Cells(2, 5).Value = "繰越額"
            wsName.Cells(2, 6).Value = "仕入額"
            wsName.Cells(2, 7).Value = "消費税"
            wsName.Cells(2, 8).Value = "当月残高"
            wsName.Cells(2, 9).Value = "未決済手形残"
            wsName.Cells(2, 10).Value = "債務総額"
            wsName.Cells(2, 11).Value = "約定"
            wsName.Cells(2, 12).Value = "税通知"
            Return True
        Catch
            Throw
        End Try
    End Function

    '' 印刷処理
    '' blnPreView-True:プレビュー False:印刷処理
    Private Function kaiPrint(ByRef kaiData As ArrayList, Optional ByVal blnPreView As Boolean = False) As Boolean
        Dim cnt As Integer = 0
        Dim intMeiCnt As Integer = 0        ''改頁時リセット
        Dim intLineCnt As Integer = 0       ''改頁カウンタ
        Dim amount As Long = 0              ''当月残
        Dim keiMonth As String = keiM(cmbMonth.Text)

        ' Each report call returns 0 on success, and any other value makes the method return
        ' False. A page is finished with DrawForm before the next NewPage, and the last page after
        ' the loop.
        Try
            With frmkanriPrint.管理表AxFBRX.FbReports
                Cursor.Current = Cursors.WaitCursor  ''実行中マーク
                frmkanriPrint.Text = "買掛管理表"    ''プレビュータイトル
                .FileName = GetAppPath() & "\FBD\" & "KAIKAKE.fbd"
                .Title = "買掛管理表プリンタ出力"
                .PaperName = "A4"

                If .BeginDoc <> 0 Then Return False

                For cnt = 0 To kaiData.Count - 1
                    If kaiData(cnt).kaizZan <> 0 Or kaiData(cnt).kaiNyu <> 0 Or
                       kaiData(cnt).kaiUri <> 0 Or kaiData(cnt).kaiZei <> 0 Or
                       kaiData(cnt).kaiTeg <> 0 Or kaiData(cnt).kaiDataCnt <> 0 Then

                        ' A new page starts before the first printed row and when intMeiCnt
                        ' exceeds 30. Since intMeiCnt counts up from 0 after each row, a page
                        ' holds rows 0 to 30, which is 31 rows; the 32nd row opens the next page.
                        If intLineCnt = 0 Or intMeiCnt > 30 Then ''改ページ
                            If intLineCnt <> 0 Then
                                If .DrawForm <> 0 Then Return False
                            End If
                            If .NewPage <> 0 Then Return False
                            ' intLineCnt serves as the page number passed to kaikakeHeader,
                            ' counting 1, 2, 3…
                            intLineCnt = intLineCnt + 1
                            intMeiCnt = 0
                            If Not kaikakeHeader(intLineCnt, keiMonth) Then Return False
                        End If

                        .setFieldLines(intMeiCnt, "コード", kaiData(cnt).kaiCode)
                        .setFieldLines(intMeiCnt, "仕入先名", kaiData(cnt).kaiName)
                        .setFieldLines(intMeiCnt, "前月繰越額", Format(kaiData(cnt).kaizZan, "#,##0"))
                        .setFieldLines(intMeiCnt, "支払額", Format(kaiData(cnt).kaiNyu, "#,##0"))
                        .setFieldLines(intMeiCnt, "差引金額", Format(kaiData(cnt).kaizZan - kaiData(cnt).kaiNyu, "#,##0"))
                        .setFieldLines(intMeiCnt, "仕入額", Format(kaiData(cnt).kaiUri, "#,##0"))
                        .setFieldLines(intMeiCnt, "消費税", Format(kaiData(cnt).kaiZei, "#,##0"))
                        amount = kaiData(cnt).kaizZan - kaiData(cnt).kaiNyu + kaiData(cnt).kaiUri + kaiData(cnt).kaiZei
                        .setFieldLines(intMeiCnt, "当月残高", Format(amount, "#,##0"))
                        .setFieldLines(intMeiCnt, "手形残", Format(kaiData(cnt).kaiTeg, "#,##0"))
                        ' Total debt adds the bills to the current balance, the same as column J
                        ' in kaiExcel.
                        .setFieldLines(intMeiCnt, "債務総額", Format(amount + kaiData(cnt).kaiTeg, "#,##0"))
                        .setFieldLines(intMeiCnt, "約定", kaiData(cnt).kaiYaku)
                        .setFieldLines(intMeiCnt, "税通知", zeiName(kaiData(cnt).kaiZeiKub, False))
                        intMeiCnt = intMeiCnt + 1
                    End If
                Next
                If .DrawForm <> 0 Then Return False
                If .EndDoc <> 0 Then Return False

                ' For preview, frmkanriPrint is placed inside MellaVex at (30, 30). TopLevel must
                ' be False first, because a top-level form cannot be added to another control's
                ' Controls.
                If blnPreView Then ''プレビュー実行
                    .Preview()
                    With frmkanriPrint
                        .TopLevel = False   ''フォームの位置設定
                        .Location = New Point(30, 30)
                        MellaVex.Controls.Add(frmkanriPrint) ''プレビュー表示フォームへの追加
                        .Show()
                        .BringToFront()
                    End With
                Else
                    .Print()
                End If
            End With
            Return True
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The print date comes from the system clock, while the report year and month come from the
    ''' combos. Both are written on every page together with the page number.
    ''' </summary>
    Private Function kaikakeHeader(ByVal intPageCnt As Integer, ByVal keiMonth As String) As Boolean
        Try
            With frmkanriPrint.管理表AxFBRX.FbReports
                .setFieldText("処理年", Now.Year)
                .setFieldText("処理月", Now.Month)
                .setFieldText("処理日", Now.Day)
                .setFieldText("作成年", cmbNen.Text)
                .setFieldText("作成月", cmbMonth.Text)
                .setFieldText("経過月", keiMonth)
                .setFieldText("ページカウンタ", intPageCnt)
            End With
            Return True
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Sets up 10 columns whose order must match the cells kaiDispFunc adds. Their widths total
    ''' 740, inside the 745-pixel list.
    ''' </summary>
    Private Function viewInt() As Boolean
        Try
            With kaiView
                .Columns.Clear()                                                    '' Listリセット
                .Width = 745
                .View = View.Details                                                '' 枠
                .LabelEdit = False                                                  '' 見出し編集
                .HideSelection = False                                              '' フォーカス破棄時反転維持
                ' Column reorder changes only the display order; kaiDispFunc still writes cells by
                ' their original index.
                .AllowColumnReorder = True                                          '' 見出しの並び替え
                .FullRowSelect = True                                               '' 行全体選択
                .GridLines = True                                                   '' 枠線
                .Columns.Add("コード", 70, HorizontalAlignment.Right)          '' Listの桁幅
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
            Return True
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Must be called once, since the handlers are attached on every call. If an icon file is
    ''' missing, New Bitmap throws, errProc reports it, and the remaining items and all click
    ''' handlers are left unset.
    ''' </summary>
    Private Sub toolStripMenuSet(ByVal toolStripName As System.Windows.Forms.ToolStrip)
        Try
            With toolStripItemSearch
                .Text = "検索(&S)"
                .Image = New Bitmap(GetAppPath() & "/icons/page_find.gif")
            End With
            toolStripName.Items.Add(toolStripItemSearch)

            ' The two menu items carry text only. Their click handlers, not the drop-down button,
            ' start printing and preview.
            toolStripItemPrint.Text = "印刷(&I)"
            toolStripItemPrintPreView.Text = "プレビュー(&V)"
            With toolStripDropDownPrint
                .Text = "印刷(&P)"
                .Image = New Bitmap(GetAppPath() & "/icons/action_print.gif")
                .DropDownItems.Add(toolStripItemPrint)
                .DropDownItems.Add(toolStripItemPrintPreView)
            End With
            toolStripName.Items.Add(toolStripDropDownPrint)

            With toolStripItemExcel
                .Text = "エクセル(&X)"
                .Image = New Bitmap(GetAppPath() & "/icons/table.gif")
            End With
            toolStripName.Items.Add(toolStripItemExcel)
            toolStripName.Items.Add(toolStripSep)

            With toolStripItemEnd
                .Text = "閉じる(&E)"
                .Image = New Bitmap(GetAppPath() & "/icons/action_stop.gif")
            End With
            toolStripName.Items.Add(toolStripItemEnd)
            ''イベント定義
            AddHandler toolStripItemSearch.Click, AddressOf toolstripSearch_Click '' 検索
            AddHandler toolStripItemPrint.Click, AddressOf toolstripPrintPut_Click '' 印刷ボタン
            AddHandler toolStripItemPrintPreView.Click, AddressOf toolstripPrintPreView_Click '' プレビューボタン
            AddHandler toolStripItemExcel.Click, AddressOf toolstripExcel_Click '' エクセルボタン
            AddHandler toolStripItemEnd.Click, AddressOf toolstripEnd_Click '' 終了ボタン

        Catch ex As Exception
            errProc("frmKaikake-toolStripMenuSet", ex.ToString)
        End Try
    End Sub
End Class
