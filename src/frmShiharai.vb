Imports System.Drawing.Printing

''' <summary>
''' Shows a supplier payment schedule. The closing day and the optional start and end supplier codes
''' choose the suppliers, their purchase and payment records are totalled, and each supplier gets
''' one row in shiView, in print and in Excel. A search must run first, because the print and Excel
''' buttons stay disabled until GetDispData finds rows.
''' </summary>
Public Class frmShiharai
    ''' <summary>
    ''' At load, StartEndSet fills this list to build the code combos. Each search passes the same
    ''' list to kaiShiemSet and then trims, sorts and totals it. Afterwards it holds the shown rows
    ''' with the total row last, and the list view, the printout and the Excel sheet all read it in
    ''' that order.
    ''' </summary>
    Dim FS10ArrayList As ArrayList = New ArrayList            ''仕入先マスタデータ
    ''' <summary>
    ''' Filled by fetchMei in GetDispData and handed to kaiDataSyu, which adds its records into the
    ''' supplier totals.
    ''' </summary>
    Private FS50ArrayList As ArrayList = New ArrayList        'メイン取引データセット

    Private prtDoc As PrintDocument                 '印刷オブジェクト
    Private prtFont As System.Drawing.Font          '印刷フォント
    ''' <summary>
    ''' Holds the Graphics of the page being drawn. prtDoc_PrintPage sets it before shiMeiPrint
    ''' runs, and prtProc and prtLine draw only through it.
    ''' </summary>
    Private prtObj As System.Drawing.Graphics       '印刷イメージ定義
    Private prtView As PrintPreviewDialog           'プリントプレビュー

    Private toolStripItemSearch As New ToolStripButton              '検索ボタン
    Private toolStripDropDownPrint As New ToolStripDropDownButton
    Private toolStripItemPrint As New ToolStripMenuItem             '印刷ボタン
    Private toolStripItemPrintPreView As New ToolStripMenuItem      'プレビューボタン
    Private toolStripItemExcel As New ToolStripButton               'エクセルボタン
    Private toolStripSep As New ToolStripSeparator
    Private toolStripItemEnd As New ToolStripButton                 '終了ボタン

    ''' <summary>
    ''' The set-up order matters: the toolbar and the list view columns come first, then the year,
    ''' month and closing-day lists, then the code combos that StartEndSet loads.
    ''' </summary>
    Private Sub frmShiharai_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ''二重枠に設定
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

            ' Adds the buttons and wires their Click handlers. It must run only once per form, or
            ' the items and handlers would be added twice.
            toolStripMenuSet(ToolStrip)

            If viewInt() Then '' View初期設定 
                ' These calls are joined with And, not AndAlso, so all three run even when an
                ' earlier one returns False.
                If setNen(cmbNen, Nothing, False, False) And setMdate(cmbMonth, Nothing, False) And shimeDaySet() Then
                    If StartEndSet() Then
                        chkAll.Checked = True  ''開始終了コード有効状態
                        cmbScode.Enabled = False ''開始終了コード無効
                        cmbEcode.Enabled = False
                        ' Print and Excel stay disabled until a search finds rows, because
                        ' FS10ArrayList still holds only master data at this point.
                        toolStripDropDownPrint.Enabled = False  ''印刷ボタン無効
                        toolStripItemExcel.Enabled = False
                    Else
                        errProc("frmShiharai-Load", "スタートエンド設定に失敗しました。")
                    End If
                Else
                    errProc("frmShiharai-Load", "処理日付設定に失敗しました。")
                End If
            Else
                errProc("frmShiharai-Load", "リストビュー設定に失敗しました。")
            End If

        Catch ex As Exception
            errProc("frmShiharai-Load", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' When the all box is ticked, the code combos are disabled, and both startEndCheck and
    ''' GetDispData then ignore them.
    ''' </summary>
    Private Sub chkAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.Click
        Try
            ''全体チェックボックスがtrue=全て処理
            cmbScode.Enabled = Not chkAll.Checked ''開始終了コード
            cmbEcode.Enabled = Not chkAll.Checked
        Catch ex As Exception
            errProc("frmShiharai-chkAll_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            shiView.Focus()
            If Not dataDisp() Then ''データ表示
                errProc("frmShiharai-toolstripSearch_Click", "検索処理に失敗しました。")
            End If
        Catch ex As Exception
            errProc("frmShiharai-toolstripSearch_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' intPrint builds a new PrintDocument on each click, so every print starts from a fresh
    ''' document with its handlers attached.
    ''' </summary>
    Private Sub toolstripPrintPut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If MsgBox("支払予定表印刷を開始します", vbInformation + vbYesNo, "支払予定表") = vbYes Then
                If intPrint() Then
                    prtDoc.DocumentName = "支払予定表"
                    prtDoc.Print()
                Else
                    errProc("frmShiharai-toolstripPrintPut_Click", "印刷初期設定に失敗しました")
                End If
            End If
        Catch ex As Exception
            errProc("frmShiharai-toolstripPrintPut_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripPrintPreView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If MsgBox("支払予定表プレビューを開始します", vbInformation + vbYesNo, "支払予定表") = vbYes Then
                ' The preview dialog renders pages through the same PrintPage handler as the print
                ' button, so a preview runs shiMeiPrint from the first record to the last.
                If intPrint() Then
                    prtDoc.DocumentName = "支払予定表"
                    With prtView
                        .MdiParent = MellaVex
                        ' The preview is shown modeless as an MDI child of MellaVex, so the form
                        ' stays usable while it is open.
                        .Show()
                    End With
                Else
                    errProc("frmShiharai-toolstripPrintPreView_Click", "印刷初期設定に失敗しました")
                End If
            End If
        Catch ex As Exception
            errProc("frmShiharai-toolstripPrintPreView_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If MsgBox("支払予定表をエクセルに出力します", vbInformation + vbYesNo, "支払予定表") = vbYes Then
                ' Exports the list as the last search left it, including the total row.
                If Not shiExcel(FS10ArrayList) Then
                    errProc("frmShiharai-toolstripExcel_Click", "支払予定表作成に失敗しました")
                End If
            End If
        Catch ex As Exception
            errProc("frmShiharai-toolstripExcel_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Disposing the form closes it, so a later use needs a new instance that runs Load
            ' again.
            Me.Dispose()
        Catch ex As Exception
            errProc("frmShiharai-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub

    ''
    ''   支払予定データ表示処理
    ''
    Private Function dataDisp() As Boolean
        Dim strChkData As String = Nothing '' 開始終了コードブランクチェック

        Try
            ' startEndCheck returns Nothing when the range is valid, and otherwise returns the
            ' message to show.
            strChkData = startEndCheck()
            If strChkData = Nothing Then
                ' GetDispData returns False both when no supplier qualifies and when one of its
                ' steps fails. Either way, the buttons are disabled and the view is cleared.
                If GetDispData() Then ''データ抽出処理（True=データ有り）
                    toolStripDropDownPrint.Enabled = True '' 印刷ボタン有効
                    toolStripItemExcel.Enabled = True
                    If Not shiDispFunc(FS10ArrayList) Then ''データ表示
                        errProc("frmShiharai-dataDisp", "データ表示に失敗しました。")
                    End If
                Else ''データなし
                    toolStripDropDownPrint.Enabled = False '' 印刷ボタン無効
                    toolStripItemExcel.Enabled = False
                    shiView.Items.Clear()
                End If
            Else
                MsgBox(strChkData, vbExclamation + vbOKOnly, "支払予定表")
            End If
            ' Returns True after a shown message or an empty result as well. Only exceptions reach
            ' the caller.
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''締日セット
    Private Function shimeDaySet() As Boolean
        Dim FS42ArrayList As New ArrayList
        Dim lc As Integer = 0

        Try
            If Not fetchFS42("select * from FS42 order by FS42010", FS42ArrayList) Then Return False
            For lc = 0 To FS42ArrayList.Count - 1
                cmbDay.Items.Add(shimeChar(FS42ArrayList(lc).FS42010R))
            Next
            ' FS42 must return at least one row, because index 0 on an empty list raises
            ' ArgumentOutOfRangeException.
            cmbDay.SelectedIndex = 0
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''開始終了コードセット
    Private Function StartEndSet() As Boolean
        Dim cnt As Long = 0

        Try
            cmbScode.Items.Clear()
            cmbEcode.Items.Clear()
            ' The master rows loaded here stay in FS10ArrayList until the first search passes the
            ' list to kaiShiemSet.
            If fetchFS10("select * from FS10 order by FS10010", FS10ArrayList) Then
                For cnt = 0 To FS10ArrayList.Count - 1
                    ' Each entry is the code padded to 13 characters followed by the first 12
                    ' characters of the name. startEndCheck and GetDispData take the first 13
                    ' characters and trim them to get the code back. For example, code "A01" gives
                    ' "A01" followed by 10 spaces and then the name.
                    cmbScode.Items.Add(FS10ArrayList.Item(cnt).FS10010R.PadRight(13) & Strings.Left(FS10ArrayList.Item(cnt).FS10060R, 12))
                    cmbEcode.Items.Add(FS10ArrayList.Item(cnt).FS10010R.PadRight(13) & Strings.Left(FS10ArrayList.Item(cnt).FS10060R, 12))
                Next cnt
            End If

            ''コンボボックス初期化
            If cmbScode.Items.Count <> 0 Then
                ' Both combos start on the first code. Without this they would show blank text.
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

        Try
            ' The range is checked only when a partial range is chosen.
            If chkAll.Checked = False Then '' 全体チェックなし=一部選択
                ' The codes are compared as text, character by character. For example, start "A02"
                ' with end "A01" produces the message.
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
    ''　締日付取得
    ''
    Private Function selDate() As String
        ' The day list shows closing-day text, so shimeInt turns it back into a day number before
        ' cnvSeireki converts the joined date.
        Return cnvSeireki(cmbNen.Text & sMark & cmbMonth.Text & sMark & shimeInt(cmbDay.Text))
    End Function

    Private Function GetDispData() As Boolean
        Dim SQL As String = Nothing
        Dim cnt As Integer = 0
        ' Long totals, indexed as the trailing comment lists. They are summed after filtering and
        ' sorting, so they cover exactly the rows that are shown.
        Dim sumDate(3) As Long      ''0-前月残累計,1-支払累計,2-仕入累計,3-消費税累計
        Dim fromto As fromToDate = Nothing
        Dim KTClass As FETCHCLS.kaiData

        Try
            Cursor.Current = Cursors.WaitCursor
            SQL = "select FS10010,FS10020,FS10040,FS10060,FS10080,FS10090,FS10100,FS10150,FS10160,FS10170 from FS10"
            ' Only suppliers whose FS10140 matches the chosen closing day are selected.
            SQL = SQL & " where FS10140 = '" & shimeInt(cmbDay.Text) & "'"
            If chkAll.Checked = False Then '' 開始終了コード一部選択
                ' Single quotes in the chosen codes are doubled so that they stay inside the SQL
                ' string literal.
                SQL = SQL & " and FS10010 between '" & Trim(Strings.Left(cmbScode.Text, 13)).Replace("'", "''") & "'"
                SQL = SQL & " and '" & Trim(Strings.Left(cmbEcode.Text, 13)).Replace("'", "''") & "'"
            End If
            SQL = SQL & " order by FS10010"

            ''支払条件は約定コードのまま取得（支払予定日計算用）
            If Not kaiShiemSet(SQL, FS10ArrayList, True) Then Return False

            ''締日の期間で支払・仕入を集計
            If fromToShime(selDate, fromto) Then
                ' The status text is set and the main window refreshed so the message shows while
                ' the query blocks the UI thread.
                MellaVex.ToolStripStatusLabelInfo.Text = "データを読込んでいます…"
                MellaVex.Refresh()
                ' The filters compare FS50010 as text from '3' upward, exclude total lines where
                ' FS50060 is 99, keep only records dated up to the period's end day, and skip
                ' records whose FS50260 is marked '*'.
                SQL = "select * from FS50 where FS50010 >= '3'" ''仕入・支払
                SQL = SQL & " and FS50060 <>" & 99       ''合計行以外
                SQL = SQL & " and FS50040 <= '" & fromto.endDay & "'"
                SQL = SQL & " and FS50260 <> '*'" ''帳票対象外'*' はずす
                SQL = SQL & " order by FS50070,FS50040"
                If fetchMei(SQL, FS50ArrayList) Then
                    If Not kaiDataSyu(fromto, FS10ArrayList, FS50ArrayList) Then
                        errProc("frmShiharai-GetDispData", "支払予定データ集計に失敗しました")
                    End If
                End If
                MellaVex.ToolStripStatusLabelInfo.Text = Nothing
                MellaVex.Refresh()
            Else
                ' A failed date-range lookup is reported but does not stop the method, so the
                ' supplier rows go on unaggregated.
                errProc("frmShiharai-GetDispData", "日付範囲取得に失敗しました")
            End If

            If Not blnKaiPrt(FS10ArrayList) Then Return False ''表示する仕入先があるか

            ''金額またはデータ件数のある仕入先のみ残す
            For cnt = FS10ArrayList.Count - 1 To 0 Step -1
                ' A supplier is dropped only when all four amounts and its record count are zero.
                ' A supplier with records that net to zero stays.
                If FS10ArrayList(cnt).kaizZan = 0 And FS10ArrayList(cnt).kaiNyu = 0 And
                   FS10ArrayList(cnt).kaiUri = 0 And FS10ArrayList(cnt).kaiZei = 0 And
                   FS10ArrayList(cnt).kaiDataCnt = 0 Then
                    FS10ArrayList.RemoveAt(cnt)
                End If
            Next

            ''支払予定日順
            If chkSort.Checked Then
                If Not shiSort(FS10ArrayList) Then Return False
            End If

            For cnt = 0 To FS10ArrayList.Count - 1
                sumDate(0) += FS10ArrayList(cnt).kaizZan
                sumDate(1) += FS10ArrayList(cnt).kaiNyu
                sumDate(2) += FS10ArrayList(cnt).kaiUri
                sumDate(3) += FS10ArrayList(cnt).kaiZei
            Next
            ''合計行（最終行）
            KTClass = New FETCHCLS.kaiData
            KTClass.kaiName = "◆◇　合計　◇◆"
            KTClass.kaizZan = sumDate(0)
            KTClass.kaiNyu = sumDate(1)
            KTClass.kaiUri = sumDate(2)
            KTClass.kaiZei = sumDate(3)
            FS10ArrayList.Add(KTClass)
            Return True
        Catch
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''支払予定日でソートする
    Private Function shiSort(ByRef FS10ArrayList As ArrayList) As Boolean
        ' The parameter has the same name as the form field, so inside this method FS10ArrayList
        ' means the list that was passed in.
        Dim lc As Integer = 0
        Dim sortStr(-1) As String
        Dim Index(-1) As Long
        Dim FS10ArrayListKari As New ArrayList

        Try
            For lc = 0 To FS10ArrayList.Count - 1
                ReDim Preserve sortStr(lc)
                ' The sort keys are the dateNyu output for each supplier's terms in the chosen
                ' year and month, so the order follows the string order of those dates.
                sortStr(lc) = dateNyu(cmbNen.Text, cmbMonth.Text, FS10ArrayList(lc).kaiYaku)
            Next
            ' comSortAsc fills Index with the original positions in ascending key order.
            If comSortAsc(sortStr, Index) = False Then Return False

            For lc = 0 To FS10ArrayList.Count - 1
                ' The same objects are moved in the new order, not copied.
                FS10ArrayListKari.Add(FS10ArrayList(CInt(Index(lc))))
            Next
            ' Clearing and refilling keeps the same list object, so the form field sees the sorted
            ' order.
            FS10ArrayList.Clear()
            FS10ArrayList.AddRange(FS10ArrayListKari)
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''支払予定データの表示
    Private Function shiDispFunc(ByRef FS10ArrayList As ArrayList) As Boolean
        Dim i As Integer = 0

        Try
            Cursor.Current = Cursors.WaitCursor

            With shiView
                .Items.Clear()
                For i = 0 To FS10ArrayList.Count - 1
                    ' The subitems must be added in the same order as the nine columns made by
                    ' viewInt.
                    Dim itmx As New ListViewItem
                    itmx.Text = FS10ArrayList(i).kaiCode
                    itmx.SubItems.Add(FS10ArrayList(i).kaiName)
                    itmx.SubItems.Add(strYaku(FS10ArrayList(i).kaiYaku))
                    ' The carry-over column is the previous balance minus payments. For example,
                    ' 10,000 - 4,000 = 6,000.
                    itmx.SubItems.Add(Format(FS10ArrayList(i).kaizZan - FS10ArrayList(i).kaiNyu, "#,##0"))
                    itmx.SubItems.Add(Format(FS10ArrayList(i).kaiUri, "#,##0"))
                    itmx.SubItems.Add(Format(FS10ArrayList(i).kaiZei, "#,##0"))
                    itmx.SubItems.Add(Format(FS10ArrayList(i).kaiUri + FS10ArrayList(i).kaiZei, "#,##0"))
                    ' Only the total row lacks a code, so it gets an empty date cell and a tinted
                    ' background.
                    If FS10ArrayList(i).kaiCode <> Nothing Then
                        itmx.SubItems.Add(dateNyu(cmbNen.Text, cmbMonth.Text, FS10ArrayList(i).kaiYaku))
                    Else
                        ''合計行の色替え
                        itmx.SubItems.Add("")
                        itmx.BackColor = Color.AliceBlue
                    End If
                    itmx.SubItems.Add(Format(kaiZan(FS10ArrayList(i)), "#,##0"))
                    .Items.Add(itmx)
                Next
            End With

            ' More than 20 rows, counting the total row, widen the view by 14.
            If FS10ArrayList.Count > 20 Then
                shiView.Width = 869
            Else
                shiView.Width = 855
            End If
            Return True
        Catch ex As Exception
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''残高＝前月残－支払額＋仕入額＋消費税
    Private Function kaiZan(ByVal kaiData As FETCHCLS.kaiData) As Long
        ' For example, 10,000 - 4,000 + 5,000 + 500 = 11,500.
        Return kaiData.kaizZan - kaiData.kaiNyu + kaiData.kaiUri + kaiData.kaiZei
    End Function

    Private Function shiExcel(ByRef FS10ArrayList As ArrayList) As Boolean
        Dim lc As Integer = 0
        ' Rows 1 and 2 hold the title and column headings, and printSetup repeats them on every
        ' page with "$1:$2", so data starts at row 3.
        Dim i As Long = 3
        Dim objApp As Object = New Object
        Dim objSheet As Object

        Try
            Cursor.Current = Cursors.WaitCursor
            objApp = CreateObject("Excel.Application")
            objApp.Workbooks.Add()
            objSheet = objApp.Worksheets("Sheet1")
            objSheet.Select()

            With objSheet
                .Columns("A").ColumnWidth = 10
                .Columns("B").ColumnWidth = 24
                .Columns("C").ColumnWidth = 8
                .Columns("D").ColumnWidth = 10
                .Columns("E").ColumnWidth = 10
                .Columns("F").ColumnWidth = 10
                .Columns("G").ColumnWidth = 10
                .Columns("H").ColumnWidth = 10
                .Columns("I").ColumnWidth = 10
                ' The title row holds the creation date, the report name in cells C1:D1 merged,
                ' and the closing date in G1.
                .Cells(1, 1).Value = Today & "作成"
                With .Range(.Cells(1, 3), .Cells(1, 4))
                    .MergeCells = True
                    .HorizontalAlignment = xlCenter
                    .Value = "支払予定表"
                End With
                .Cells(1, 7).Value = cmbNen.Text & sMark & cmbMonth.Text & sMark & cmbDay.Text & "締"
                With .Range(.Cells(2, 1), .Cells(2, 9))
                    .HorizontalAlignment = xlCenter
                    .Borders(xlEdgeTop).LineStyle = xlContinuous
                    .Borders(xlEdgeBottom).LineStyle = xlContinuous
                End With
                .Cells(2, 1).Value = "コード"
                .Cells(2, 2).Value = "仕入先名"
                .Cells(2, 3).Value = "約定日"
                .Cells(2, 4).Value = "繰越額"
                .Cells(2, 5).Value = "仕入額"
                .Cells(2, 6).Value = "消費税額"
                .Cells(2, 7).Value = "支払予定額"
                .Cells(2, 8).Value = "支払予定日"
                .Cells(2, 9).Value = "残高"

                For lc = 0 To FS10ArrayList.Count - 1
                    ' The text format is set before the value so the code is stored as text and
                    ' keeps any leading zeros.
                    .Cells(i, 1).NumberFormat = "@"
                    .Cells(i, 1).Value = FS10ArrayList(lc).kaiCode
                    .Cells(i, 2).Value = FS10ArrayList(lc).kaiName
                    .Cells(i, 3).Value = strYaku(FS10ArrayList(lc).kaiYaku)
                    ' Amounts are written as already formatted strings with thousands separators.
                    .Cells(i, 4).Value = Format(FS10ArrayList(lc).kaizZan - FS10ArrayList(lc).kaiNyu, "#,##0")
                    .Cells(i, 5).Value = Format(FS10ArrayList(lc).kaiUri, "#,##0")
                    .Cells(i, 6).Value = Format(FS10ArrayList(lc).kaiZei, "#,##0")
                    .Cells(i, 7).Value = Format(FS10ArrayList(lc).kaiUri + FS10ArrayList(lc).kaiZei, "#,##0")
                    ' The total row has no code, so its payment date cell stays empty.
                    If FS10ArrayList(lc).kaiCode <> Nothing Then
                        .Cells(i, 8).Value = dateNyu(cmbNen.Text, cmbMonth.Text, FS10ArrayList(lc).kaiYaku)
                    End If
                    .Cells(i, 9).Value = Format(kaiZan(FS10ArrayList(lc)), "#,##0")
                    i = i + 1
                    ' The progress bar counts every entry, including the total row, and is cleared
                    ' below after page setup.
                    barDisp("支払予定表", lc, FS10ArrayList.Count)
                Next

                ''ページ設定
                If Not printSetup(objSheet, "$1:$2", 0, 0) Then
                    errProc("frmShiharai-shiExcel", "ﾍﾟｰｼﾞ設定に失敗しました。")
                End If
                .UsedRange.Font.Size = 10
                .Cells(3, 1).Select()
                barDisp(, 0, 0, "支払予定表")
            End With

            objSheet = Nothing
            Cursor.Current = Cursors.Default
            ' Excel is left open and visible for the user, and only this reference is released in
            ' Finally.
            objApp.Visible = True
            Return True
        Catch ex As Exception
            ' Excel is quit only if it is not yet visible, so a workbook already handed to the
            ' user stays open.
            If System.Runtime.InteropServices.Marshal.IsComObject(objApp) AndAlso Not objApp.Visible Then
                objApp.Quit()
            End If
            Throw
        Finally
            ' Releasing the COM reference and collecting lets the process let go of Excel once the
            ' user closes it.
            If System.Runtime.InteropServices.Marshal.IsComObject(objApp) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(objApp)
            objApp = Nothing
            GC.Collect()
        End Try
    End Function

    Private Sub prtDoc_PrintPage(ByVal sender As System.Object, ByVal e As PrintPageEventArgs)
        prtScaleSet(sender, e.Graphics)
        Try
            ' prtObj must be set before shiMeiPrint, because prtProc and prtLine draw only through
            ' it. A True return asks the document for another page.
            prtObj = e.Graphics
            e.HasMorePages = shiMeiPrint()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 支払予定表を１ページ分描く。次ページが必要な場合True
    ''' </summary>
    Private Function shiMeiPrint() As Boolean
        ' These Static values keep the resume index and the page number between PrintPage calls.
        ' They are reset only after the last record is drawn.
        Static i As Integer
        Static tabShi As Integer
        Static prtPageCnt As Integer = 0
        ' Each call starts at row 4, so every page begins with a header.
        Dim iRow As Long = 4 '開始行番号
        Dim prtMaxRow As Integer = 54 '１ページあたりの印刷行数

        Try
            ' Resumes at the record where the previous page stopped. This is 0 on the first page.
            ' An empty list prints no header and returns False.
            For i = tabShi To (FS10ArrayList.Count - 1) Step 1
                If iRow = 4 Then 'ヘッダー
                    prtPageCnt = prtPageCnt + 1
                    shiheadPrint(prtPageCnt)
                    ' The header takes rows 2 to 4 and the rule line, so data starts at row 5.
                    ' With prtMaxRow at 54, a page holds 50 rows. For example, 120 entries print
                    ' as 50, 50 and 20.
                    iRow = 5
                End If

                ' The record that does not fit is not drawn. Its index is saved so the next page
                ' starts with it.
                If iRow > prtMaxRow Then 'Page計算
                    tabShi = i
                    Return True
                End If

                ' Every entry takes a print row, including the total row, whose code prints blank.
                prtProc(iRow, 20, FS10ArrayList.Item(i).kaiCode) 'コード
                prtProc(iRow, 160, cvCharByte(FS10ArrayList.Item(i).kaiName, 1, 20)) '仕入先名
                prtProc(iRow, 380, cvCharByte(strYaku(FS10ArrayList.Item(i).kaiYaku), 1, 10)) '約定
                prtProc(iRow, 500, String.Format("{0,11:###,###,##0}", FS10ArrayList.Item(i).kaizZan - FS10ArrayList.Item(i).kaiNyu)) '繰越額
                prtProc(iRow, 620, String.Format("{0,11:###,###,##0}", FS10ArrayList.Item(i).kaiUri)) '仕入額
                prtProc(iRow, 740, String.Format("{0,11:###,###,##0}", FS10ArrayList.Item(i).kaiZei)) '消費税
                prtProc(iRow, 850, String.Format("{0,11:###,###,##0}", FS10ArrayList.Item(i).kaiUri + FS10ArrayList.Item(i).kaiZei)) '支払予定額
                If FS10ArrayList.Item(i).kaiCode <> Nothing Then
                    prtProc(iRow, 970, dateNyu(cmbNen.Text, cmbMonth.Text, FS10ArrayList.Item(i).kaiYaku)) '支払予定日
                End If
                prtProc(iRow, 1090, String.Format("{0,11:###,###,##0}", kaiZan(FS10ArrayList.Item(i)))) '残高
                iRow = iRow + 1
            Next

            tabShi = 0
            prtPageCnt = 0
            Return False
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Sub shiheadPrint(ByVal intPageNo As Integer)
        Try
            prtProc(2, 20, cmbNen.Text + "年" + cmbMonth.Text + "月" + cmbDay.Text + "日締")
            prtProc(2, 310, "≪　支払予定表　≫")
            prtProc(2, 1110, "Page. " + String.Format("{0,2:#0}", intPageNo))    'Page
            prtProc(3, 20, Date.Today + "作成") '作成月

            prtProc(4, 20, "ｺｰﾄﾞ")
            prtProc(4, 160, "仕入先名")
            prtProc(4, 380, "約定")
            prtProc(4, 540, "繰越額")
            prtProc(4, 660, "仕入額")
            prtProc(4, 780, "消費税")
            prtProc(4, 860, "支払予定額")
            prtProc(4, 970, "支払予定日")
            prtProc(4, 1150, "残高")
            ' The rule line is drawn at row 5's Y, which is the top edge of the first data row.
            prtLine(5, 20, 1200)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Function intPrint() As Boolean    '印刷初期設定
        Dim prtPaper As PaperSize
        Dim objSize As Object

        Try
            prtDoc = New PrintDocument
            prtPaper = Nothing
            ' Takes the first paper size whose name contains "B4". If none is found, the printer's
            ' default paper size stays in use.
            For Each objSize In prtDoc.PrinterSettings.PaperSizes 'B4用紙検索
                If objSize.PaperName Like "*B4*" Then
                    prtPaper = objSize
                    Exit For
                End If
            Next
            If prtPaper IsNot Nothing Then prtDoc.DefaultPageSettings.PaperSize = prtPaper
            prtFont = New System.Drawing.Font("ＭＳ 明朝", 12)
            prtDoc.DefaultPageSettings.Landscape = True '横向き
            ' StandardPrintController prints without showing the progress dialog.
            prtDoc.PrintController = New StandardPrintController
            ' The handlers are attached to the new document only, so repeated calls do not stack
            ' them.
            AddHandler prtDoc.PrintPage, AddressOf prtDoc_PrintPage
            AddHandler prtDoc.QueryPageSettings, AddressOf prtPageSet

            prtView = New PrintPreviewDialog
            prtView.Document = prtDoc
            prtView.StartPosition = FormStartPosition.CenterParent
            prtView.Width = 800
            prtView.Height = 600
            prtView.PrintPreviewControl.Zoom = 0.5
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Sub prtProc(ByVal Row As Integer, ByVal Col As Integer, ByVal printStr As String)
        ' Row is a line number, so Y is the row times the font's line height on prtObj, while Col
        ' is used directly as X.
        prtObj.DrawString(printStr, prtFont, Brushes.Black, Col, CInt(Row * prtFont.GetHeight(prtObj)))
    End Sub

    Private Sub prtLine(ByVal Row As Integer, ByVal startCol As Integer, ByVal endCol As Integer)
        Dim intY As Integer = CInt(Row * prtFont.GetHeight(prtObj))
        prtLineDraw(prtObj, Pens.Black, startCol, intY, endCol, intY)
    End Sub

    Private Function viewInt() As Boolean
        Try
            With shiView
                ' The columns are cleared first, so a repeated call does not add a second set. The
                ' nine columns must match the subitem order in shiDispFunc.
                .Columns.Clear()                                                    '' Listリセット
                .Width = 855
                .View = View.Details                                                '' 枠
                .LabelEdit = False                                                  '' 見出し編集
                .HideSelection = False                                              '' フォーカス破棄時反転維持
                .AllowColumnReorder = True                                          '' 見出しの並び替え
                .FullRowSelect = True                                               '' 行全体選択
                .GridLines = True                                                   '' 枠線
                .Columns.Add("コード", 70, HorizontalAlignment.Left)
                .Columns.Add("仕入先名", 170, HorizontalAlignment.Left)
                .Columns.Add("約定", 70, HorizontalAlignment.Left)
                .Columns.Add("繰越額", 85, HorizontalAlignment.Right)
                .Columns.Add("仕入額", 85, HorizontalAlignment.Right)
                .Columns.Add("消費税", 85, HorizontalAlignment.Right)
                .Columns.Add("支払予定額", 85, HorizontalAlignment.Right)
                .Columns.Add("支払予定日", 85, HorizontalAlignment.Left)
                .Columns.Add("残高", 85, HorizontalAlignment.Right)
            End With
            Return True
        Catch
            Throw
        End Try
    End Function

    Private Sub toolStripMenuSet(ByVal toolStripName As System.Windows.Forms.ToolStrip)
        Try
            With toolStripItemSearch
                .Text = "検索(&S)"
                ' The icons are loaded from the icons folder under the application path. If a file
                ' is missing, the error is reported, and the items after it are neither added nor
                ' wired.
                .Image = New Bitmap(GetAppPath() & "/icons/page_find.gif")
            End With
            toolStripName.Items.Add(toolStripItemSearch)

            ' The ampersand marks the access key, so Alt with that letter triggers the item.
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
            errProc("frmShiharai-toolStripMenuSet", ex.ToString)
        End Try
    End Sub
End Class
