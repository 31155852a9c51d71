Imports System.Drawing.Printing

''' <summary>
''' Lists each product's purchase quantity and amount for the chosen month and since the start of
''' the period, with a subtotal row for each category and a grand total row. FS30ArrayList is
''' rebuilt by a search and then read by the list view, the printout and the Excel export.
''' </summary>
Public Class frmshSyohin
    ''' <summary>
    ''' Starts as product master rows and is later replaced by display rows: products with purchase
    ''' data, subtotal rows with no syCode, and the grand total as the last entry. Printing and
    ''' Excel read the rebuilt list, so they only make sense after a search.
    ''' </summary>
    Private FS30ArrayList As ArrayList = New ArrayList        '商品別仕入データ
    Private FS10ArrayList As ArrayList = New ArrayList        '仕入先（範囲指定用）
    ''' <summary>
    ''' Purchase detail rows fetched by shiData; each row is matched to a product through FS50120R.
    ''' </summary>
    Private FS50ArrayList As ArrayList = New ArrayList        'メイン取引データセット

    ''' <summary>
    ''' A new PrintDocument is created by intPrint on every print or preview request.
    ''' </summary>
    Private prtDoc As PrintDocument                 '印刷オブジェクト
    Private prtFont As System.Drawing.Font          '印刷フォント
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
    ''' Builds the toolbar, then the list view columns, then the year and month combos, then the
    ''' supplier range. Print and Excel stay disabled until a search builds the display rows.
    ''' </summary>
    Private Sub frmshSyohin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'サイズ変更の禁止
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

            ' The toolbar items are added and their Click handlers attached in toolStripMenuSet,
            ' because the buttons are plain fields without WithEvents.
            toolStripMenuSet(ToolStrip)

            If viewInt() Then
                ' The operator is And, not AndAlso, so setMdate runs even when setNen fails.
                If setNen(cmbNen, Nothing, False, False) And setMdate(cmbMonth, Nothing, False) Then
                    If StartEndSet() Then
                        ' StartEndSet sets chkAll.Checked in code, which does not raise Click, so
                        ' the range combos are disabled here to match.
                        cmbScode.Enabled = False
                        cmbEcode.Enabled = False
                        toolStripDropDownPrint.Enabled = False
                        toolStripItemExcel.Enabled = False
                    Else
                        errProc("frmshSyohin-Load", "スタートエンド設定に失敗しました。")
                    End If
                Else
                    errProc("frmshSyohin-Load", "処理日付設定に失敗しました。")
                End If
            Else
                errProc("frmshSyohin-Load", "リストビュー設定に失敗しました。")
            End If
        Catch ex As Exception
            errProc("frmshSyohin-Load", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' When all suppliers are chosen, the range combos are locked and shiData adds no supplier
    ''' filter.
    ''' </summary>
    Private Sub chkAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.Click
        Try
            cmbScode.Enabled = Not chkAll.Checked ''開始終了コード
            cmbEcode.Enabled = Not chkAll.Checked
        Catch ex As Exception
            errProc("frmshSyohin-chkAll_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' dataDisp returns True on every path that does not throw. Failures therefore arrive
            ' as exceptions and are reported by the Catch below.
            If Not dataDisp() Then
                errProc("frmshSyohin-toolstripSearch_Click", "検索処理に失敗しました。")
            End If
        Catch ex As Exception
            errProc("frmshSyohin-toolstripSearch_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripPrintPut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Print runs prtDoc_PrintPage once per page until syMeiPrint reports that no page is
            ' left.
            If MsgBox("商品仕入管理表印刷を開始します", vbInformation + vbYesNo, "商品仕入管理表") = vbYes Then
                If intPrint() Then
                    prtDoc.DocumentName = "商品仕入管理表"
                    prtDoc.Print()
                Else
                    errProc("frmshSyohin-toolstripPrintPut_Click", "印刷初期設定に失敗しました")
                End If
            End If
        Catch ex As Exception
            errProc("frmshSyohin-toolstripPrintPut_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripPrintPreView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The preview is shown without blocking, as an MDI child of MellaVex, and renders its
            ' pages through the same PrintPage handler.
            If MsgBox("商品仕入管理表プレビューを開始します", vbInformation + vbYesNo, "商品仕入管理表") = vbYes Then
                If intPrint() Then
                    prtDoc.DocumentName = "商品仕入管理表"
                    With prtView
                        .MdiParent = MellaVex
                        .Show()
                    End With
                Else
                    errProc("frmshSyohin-toolstripPrintPreView_Click", "印刷初期設定に失敗しました")
                End If
            End If
        Catch ex As Exception
            errProc("frmshSyohin-toolstripPrintPreView_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If MsgBox("商品仕入管理表をエクセルに出力します", vbInformation + vbYesNo, "商品仕入管理表") = vbYes Then
                ' Exports FS30ArrayList exactly as the last successful search left it.
                If Not syExcel(FS30ArrayList) Then
                    errProc("frmshSyohin-toolstripExcel_Click", "商品仕入管理表作成に失敗しました")
                End If
            End If
        Catch ex As Exception
            errProc("frmshSyohin-toolstripExcel_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.Dispose()
        Catch ex As Exception
            errProc("frmshSyohin-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checks the code range, rebuilds the display rows and fills the list view. A range error only
    ''' shows a message and leaves the previous results in place.
    ''' </summary>
    Private Function dataDisp() As Boolean
        Dim strError As String = Nothing
        Try
            strError = startEndCheck()
            If strError = Nothing Then
                If GetDispData() Then
                    If syDispFunc(FS30ArrayList) Then
                        syView.Focus()
                    Else
                        errProc("frmshSyohin-dataDisp", "データ表示に失敗しました。")
                    End If
                    ' Print and Excel are enabled once the data is built, even if filling the list
                    ' view failed.
                    toolStripDropDownPrint.Enabled = True
                    toolStripItemExcel.Enabled = True
                Else
                    ' When the data could not be built, the list is cleared and export is disabled
                    ' so old rows cannot be printed.
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                    syView.Items.Clear()
                End If
            Else
                MsgBox(strError, MsgBoxStyle.Exclamation, "商品仕入管理表")
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''仕入先範囲セット
    Private Function StartEndSet() As Boolean
        Dim i As Integer = 0
        Try
            cmbScode.Items.Clear()
            cmbEcode.Items.Clear()
            If shiireSet("select FS10010,FS10020,FS10060 from FS10 order by FS10010", FS10ArrayList) Then
                For i = 0 To FS10ArrayList.Count - 1
                    cmbScode.Items.Add(FS10ArrayList(i).tkCode.PadRight(13) & Strings.Left(FS10ArrayList(i).tkName, 12))
                    cmbEcode.Items.Add(FS10ArrayList(i).tkCode.PadRight(13) & Strings.Left(FS10ArrayList(i).tkName, 12))
                Next
            End If
            ' Both combos start on the first supplier whenever any supplier exists.
            If cmbScode.Items.Count <> 0 Then
                cmbScode.SelectedIndex = 0
                cmbEcode.SelectedIndex = 0
            End If
            ' The default is all suppliers.
            chkAll.Checked = True
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing when the range is acceptable, otherwise a message. The codes are compared as
    ''' strings, so "10" sorts before "9" and a start of "9" with an end of "10" is rejected.
    ''' </summary>
    Private Function startEndCheck() As String
        Dim msg As String = Nothing
        Try
            If chkAll.Checked = False Then
                If Trim(Strings.Left(cmbScode.Text, 13)) > Trim(Strings.Left(cmbEcode.Text, 13)) Then
                    msg = "開始・終了コード選択に誤りがあります"
                End If
            End If
            Return msg
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Year and month are joined with sMark and converted by cnvSeireki. shiData uses the result to
    ''' derive its date ranges.
    ''' </summary>
    Private Function selDate() As String
        Return cnvSeireki(cmbNen.Text & sMark & cmbMonth.Text)
    End Function

    ''' <summary>
    ''' 商品ごとに当月・期首からの累計の仕入を集計し、分類計と合計の行を付ける
    ''' </summary>
    Private Function GetDispData() As Boolean
        Dim i As Integer = 0
        Dim lngTotal(1) As Long         ''0-当月仕入額,1-累計仕入額
        Dim bunKei As FETCHCLS.Syohin = Nothing
        Dim FS40ArrayList As New ArrayList
        Dim bunCodes As New ArrayList
        Dim editArray As New ArrayList

        Try
            Cursor.Current = Cursors.WaitCursor
            ' The subtotal loop below opens a new subtotal whenever syBunCode changes. It
            ' therefore relies on this ordering to keep each category's products together;
            ' otherwise one category would get several subtotal rows.
            If Not sySet("select FS30010,FS30020,FS30030 from FS30 order by FS30020,FS30010", FS30ArrayList) Then Return False
            ' shiData adds purchase totals into the product rows just loaded, so it must run after
            ' sySet.
            If Not shiData() Then Return False
            If Not blnSyPrt(FS30ArrayList) Then Return False

            ''分類名
            If fetchFS40("select * from FS40 order by FS40010", FS40ArrayList) Then
                For i = 0 To FS40ArrayList.Count - 1
                    bunCodes.Add(FS40ArrayList(i).FS40010R)
                Next
            End If

            ''仕入のある商品のみ、分類が変わるごとに分類計
            For i = 0 To FS30ArrayList.Count - 1
                ' Products with no purchase details are left out, along with their amounts.
                If FS30ArrayList(i).syDataCnt <> 0 Then
                    ' When the category changes, the finished subtotal is placed after its own
                    ' products.
                    If bunKei IsNot Nothing AndAlso bunKei.syBunCode <> FS30ArrayList(i).syBunCode Then
                        editArray.Add(bunKei)
                        bunKei = Nothing
                    End If
                    If bunKei Is Nothing Then
                        bunKei = New FETCHCLS.Syohin
                        bunKei.syBunCode = FS30ArrayList(i).syBunCode
                        ' The label is "(" plus the category code padded to 3, then the category
                        ' name when one is found, then ")". For example, code "5" with name "Foo"
                        ' gives "(5  Foo)".
                        bunKei.syName = "(" & FS30ArrayList(i).syBunCode.PadRight(3)
                        If bunCodes.IndexOf(FS30ArrayList(i).syBunCode) <> -1 Then
                            bunKei.syName = bunKei.syName & FS40ArrayList(bunCodes.IndexOf(FS30ArrayList(i).syBunCode)).FS40020R
                        End If
                        bunKei.syName = bunKei.syName & ")"
                    End If
                    editArray.Add(FS30ArrayList(i))
                    bunKei.syMuri = bunKei.syMuri + FS30ArrayList(i).syMuri
                    bunKei.syRuri = bunKei.syRuri + FS30ArrayList(i).syRuri
                    lngTotal(0) = lngTotal(0) + FS30ArrayList(i).syMuri
                    lngTotal(1) = lngTotal(1) + FS30ArrayList(i).syRuri
                End If
            Next
            ' The last category has no following change, so its subtotal is added here.
            If bunKei IsNot Nothing Then editArray.Add(bunKei)

            ''合計行
            Dim objSyohin As New FETCHCLS.Syohin
            objSyohin.syName = "◆◇　合計　◇◆"
            objSyohin.syMuri = lngTotal(0)
            objSyohin.syRuri = lngTotal(1)
            editArray.Add(objSyohin)

            ' The master list is replaced by the display rows. Product rows are the same objects
            ' that were updated by shiData.
            FS30ArrayList.Clear()
            FS30ArrayList.AddRange(editArray)
            Return True
        Catch ex As Exception
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' 期首から当月末までの仕入明細を商品に集計する（仕入は加算、返品・値引は減算）
    ''' </summary>
    Private Function shiData() As Boolean
        Dim strSQL As String = Nothing
        Dim fromTo As fromToDate = Nothing
        Dim fd As fromToDate = Nothing
        Dim syCodes As New ArrayList
        Dim i As Integer = 0
        Dim x As Integer = 0
        Dim sign As Long = 0

        Try
            ' fromTo is the range that selects the details and feeds the cumulative figures, and
            ' fd is the selected month. Both calls always run because of And. If either fails,
            ' nothing is added but True is still returned.
            If fromToEnd(selDate, fromTo, False) And fromToSet(selDate, fd) Then
                strSQL = "select * from FS50 where FS50010 = '3'"
                strSQL = strSQL & " and FS50060 <>" & 99
                ' The dates are compared as strings in the SQL, so the date values must share one
                ' sortable format.
                strSQL = strSQL & " and FS50040 between '" & fromTo.startDay & "'"
                strSQL = strSQL & " and '" & fromTo.endDay & "'"
                If chkAll.Checked = False Then
                    ' The supplier codes come from the combo text, trimmed, with single quotes
                    ' doubled so they stay inside the SQL literals.
                    strSQL = strSQL & " and FS50070 between '" & Replace(Trim(Strings.Left(cmbScode.Text, 13)), "'", "''") & "'"
                    strSQL = strSQL & " and '" & Replace(Trim(Strings.Left(cmbEcode.Text, 13)), "'", "''") & "'"
                End If
                strSQL = strSQL & " and FS50120 <> 'zeicode'"       '消費税コードを出力しない
                strSQL = strSQL & " order by FS50120"

                ' The status text is shown and MellaVex repainted before the fetch blocks the UI
                ' thread.
                MellaVex.ToolStripStatusLabelInfo.Text = "データを読込んでいます…"
                MellaVex.Refresh()
                If fetchMei(strSQL, FS50ArrayList) Then
                    ' syCodes is built in the same order as FS30ArrayList, so IndexOf on a product
                    ' code gives that product's index.
                    For i = 0 To FS30ArrayList.Count - 1
                        syCodes.Add(FS30ArrayList(i).syCode)
                    Next
                    For i = 0 To FS50ArrayList.Count - 1
                        x = syCodes.IndexOf(FS50ArrayList(i).FS50120R)
                        If x <> -1 Then
                            ' A detail adds when FS50020R is "1" and subtracts otherwise. For
                            ' example, quantity 10 and amount 5000 with FS50020R "2" lower both
                            ' totals by those values.
                            sign = If(FS50ArrayList(i).FS50020R = "1", 1, -1)
                            ' Only details inside fd count toward the monthly figures, while every
                            ' fetched detail counts toward the cumulative ones. syDataCnt counts
                            ' subtracted rows too, so a product whose details net to zero is still
                            ' listed.
                            If FS50ArrayList(i).FS50040R >= fd.startDay And FS50ArrayList(i).FS50040R <= fd.endDay Then '指定月
                                FS30ArrayList(x).syMsu = FS30ArrayList(x).syMsu + sign * FS50ArrayList(i).FS50180R
                                FS30ArrayList(x).syMuri = FS30ArrayList(x).syMuri + sign * FS50ArrayList(i).FS50200R
                            End If
                            FS30ArrayList(x).syRsu = FS30ArrayList(x).syRsu + sign * FS50ArrayList(i).FS50180R
                            FS30ArrayList(x).syRuri = FS30ArrayList(x).syRuri + sign * FS50ArrayList(i).FS50200R
                            FS30ArrayList(x).syDataCnt = FS30ArrayList(x).syDataCnt + 1     'データ件数＋１
                        End If
                    Next
                End If
                MellaVex.ToolStripStatusLabelInfo.Text = Nothing
                MellaVex.Refresh()
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The parameter hides the field of the same name; callers pass the field itself.
    ''' </summary>
    Private Function syDispFunc(ByRef FS30ArrayList As ArrayList) As Boolean
        Dim i As Integer = 0
        Try
            Cursor.Current = Cursors.WaitCursor
            With syView
                .Items.Clear()
                For i = 0 To FS30ArrayList.Count - 1
                    Dim syList As New ListViewItem
                    syList.Text = FS30ArrayList(i).syCode
                    syList.SubItems.Add(FS30ArrayList(i).syName)
                    ' Quantity cells are blank for rows without a code, because quantities of
                    ' different products are not summed.
                    syList.SubItems.Add(If(FS30ArrayList(i).syCode <> vbNullString, Format(FS30ArrayList(i).syMsu, editSu(0)), ""))
                    syList.SubItems.Add(Format(FS30ArrayList(i).syMuri, "#,##0"))
                    syList.SubItems.Add(If(FS30ArrayList(i).syCode <> vbNullString, Format(FS30ArrayList(i).syRsu, editSu(0)), ""))
                    syList.SubItems.Add(Format(FS30ArrayList(i).syRuri, "#,##0"))
                    ''分類計の色替え
                    If FS30ArrayList(i).syCode = Nothing And Not i = FS30ArrayList.Count - 1 Then
                        syList.BackColor = Color.AliceBlue
                    End If
                    .Items.Add(syList)
                Next
                ' The list is 589 wide when there are more than 20 rows, otherwise 575, the width
                ' set in viewInt.
                .Width = If(FS30ArrayList.Count > 20, 589, 575)
            End With
            Return True
        Catch ex As Exception
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Drives Excel through late-bound COM calls and writes one row per entry of FS30ArrayList, in
    ''' display order.
    ''' </summary>
    Private Function syExcel(ByRef FS30ArrayList As ArrayList) As Boolean
        Dim i As Integer = 0
        ' Row 1 holds the title and row 2 the column headings, so data starts on row 3.
        Dim xlRow As Long = 3
        Dim xlApp As Object = New Object
        Try
            Cursor.Current = Cursors.WaitCursor
            xlApp = CreateObject("Excel.Application")
            xlApp.Workbooks.Add()
            With xlApp.Worksheets("Sheet1")
                .Select()
                .Columns("A").ColumnWidth = 14
                .Columns("B").ColumnWidth = 30
                .Columns("C").ColumnWidth = 10
                .Columns("D").ColumnWidth = 12
                .Columns("E").ColumnWidth = 10
                .Columns("F").ColumnWidth = 12
                .Cells(1, 1).Value = Today & "作成"
                With .Range(.Cells(1, 2), .Cells(1, 2))
                    .HorizontalAlignment = xlCenter
                    .Value = "商品仕入管理表"
                End With
                .Cells(1, 3).Value = cmbNen.Text & "年" & cmbMonth.Text & "月度"
                .Cells(1, 5).Value = "(期首より" & keiM(cmbMonth.Text) & "ケ月)"
                With .Range(.Cells(2, 1), .Cells(2, 6))
                    .HorizontalAlignment = xlCenter
                    .Borders(xlEdgeBottom).LineStyle = xlContinuous
                End With
                .Cells(2, 1).Value = "商品コード"
                .Cells(2, 2).Value = "商品名"
                .Cells(2, 3).Value = "当月仕入数"
                .Cells(2, 4).Value = "当月仕入額"
                .Cells(2, 5).Value = "累計仕入数"
                .Cells(2, 6).Value = "累計仕入額"
                For i = 0 To FS30ArrayList.Count - 1
                    ' Cells formatted as text ("@") keep product codes such as leading-zero codes
                    ' exactly as stored.
                    .Cells(xlRow, 1).NumberFormat = "@"
                    .Cells(xlRow, 1).Value = FS30ArrayList(i).syCode
                    .Cells(xlRow, 2).Value = FS30ArrayList(i).syName
                    ' As on screen, quantities are written only for rows with a product code.
                    If FS30ArrayList(i).syCode <> vbNullString Then
                        .Cells(xlRow, 3).Value = Format(FS30ArrayList(i).syMsu, editSu(0))
                        .Cells(xlRow, 5).Value = Format(FS30ArrayList(i).syRsu, editSu(0))
                    End If
                    .Cells(xlRow, 4).Value = Format(FS30ArrayList(i).syMuri, "#,##0")
                    .Cells(xlRow, 6).Value = Format(FS30ArrayList(i).syRuri, "#,##0")
                    xlRow = xlRow + 1
                    barDisp("商品仕入管理表", i, FS30ArrayList.Count)
                Next
                If Not printSetup(xlApp.Worksheets("Sheet1"), "$1:$2", 0, 0) Then
                    errProc("frmshSyohin-syExcel", "ﾍﾟｰｼﾞ設定に失敗しました。")
                End If
                .UsedRange.Font.Size = 10
                .Cells(3, 1).Select()
                barDisp(, 0, 0, "商品仕入管理表")
            End With
            Cursor.Current = Cursors.Default
            ' Excel is made visible only after the sheet is filled, and the workbook stays open
            ' for the user.
            xlApp.Visible = True
            Return True
        Catch ex As Exception
            Throw
        Finally
            ' The Finally block releases this COM reference on success and on error; the visible
            ' Excel instance keeps running.
            If System.Runtime.InteropServices.Marshal.IsComObject(xlApp) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlApp)
            xlApp = Nothing
            GC.Collect()
        End Try
    End Function

    ''' <summary>
    ''' prtObj is set to this page's Graphics before drawing, because prtProc and prtLine draw
    ''' through it.
    ''' </summary>
    Private Sub prtDoc_PrintPage(ByVal sender As System.Object, ByVal e As PrintPageEventArgs)
        prtScaleSet(sender, e.Graphics)
        Try
            prtObj = e.Graphics
            e.HasMorePages = syMeiPrint()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 商品仕入管理表を１ページ分描く。次ページが必要な場合True
    ''' </summary>
    Private Function syMeiPrint() As Boolean
        ' The static variables keep their values across PrintPage calls: tabSy is the next row to
        ' draw and prtPageCnt the current page number. Both are reset after the last row, so the
        ' next print starts from the first row on page 1.
        Static i As Integer
        Static tabSy As Integer
        Static prtPageCnt As Integer = 0
        ' Rows 2 to 4 hold the header, so data goes on rows 5 to 54, which is 50 rows a page. With
        ' 120 rows the pages hold 50, 50 and 20 rows.
        Dim iRow As Long = 4 '開始行番号
        Dim prtMaxRow As Integer = 54 '１ページあたりの印刷行数

        Try
            For i = tabSy To FS30ArrayList.Count - 1
                If iRow = 4 Then 'ヘッダー
                    prtPageCnt = prtPageCnt + 1
                    syheadPrint(prtPageCnt)
                    iRow = 5
                End If
                ' The row that does not fit is not drawn; tabSy remembers it so that the next page
                ' starts with it.
                If iRow > prtMaxRow Then 'Page計算
                    tabSy = i
                    Return True
                End If
                prtProc(iRow, 20, FS30ArrayList(i).syCode)
                prtProc(iRow, 160, cvCharByte(FS30ArrayList(i).syName, 1, 24))
                If FS30ArrayList(i).syCode <> vbNullString Then
                    prtProc(iRow, 420, String.Format("{0,9}", Format(FS30ArrayList(i).syMsu, editSu(0))))
                    prtProc(iRow, 720, String.Format("{0,9}", Format(FS30ArrayList(i).syRsu, editSu(0))))
                End If
                ' Amounts are right-aligned in 11 characters with thousands grouping, so the
                ' columns line up.
                prtProc(iRow, 540, String.Format("{0,11:###,###,##0}", FS30ArrayList(i).syMuri))
                prtProc(iRow, 840, String.Format("{0,11:###,###,##0}", FS30ArrayList(i).syRuri))
                iRow = iRow + 1
            Next
            tabSy = 0
            prtPageCnt = 0
            Return False
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The header is drawn on rows 2 to 4 and the rule at the top of row 5, just above the first
    ''' data row.
    ''' </summary>
    Private Sub syheadPrint(ByVal intPageNo As Integer)
        Try
            prtProc(2, 20, cmbNen.Text & "年" & cmbMonth.Text & "月度分")
            prtProc(2, 410, "≪　商品仕入管理表　≫")
            prtProc(2, 760, "(期首より" & keiM(cmbMonth.Text) & "ケ月)")
            prtProc(2, 960, "Page. " & String.Format("{0,2:#0}", intPageNo))
            prtProc(3, 20, Date.Today & "作成")
            prtProc(3, 420, "<---------  月間  --------->")
            prtProc(3, 720, "<---------  累計  --------->")
            prtProc(4, 20, "商品ｺｰﾄﾞ")
            prtProc(4, 160, "商品名")
            prtProc(4, 460, "数量")
            prtProc(4, 590, "仕入額")
            prtProc(4, 760, "数量")
            prtProc(4, 890, "仕入額")
            prtLine(5, 20, 1030)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' A fresh PrintDocument per call means the handlers are attached to a new object and never
    ''' pile up. The first paper size whose name contains "B4" is chosen; if none matches, the
    ''' printer default stays. StandardPrintController prints without the progress dialog.
    ''' </summary>
    Private Function intPrint() As Boolean    '印刷初期設定
        Dim prtPaper As PaperSize
        Dim objSize As Object
        Try
            prtDoc = New PrintDocument
            prtPaper = Nothing
            For Each objSize In prtDoc.PrinterSettings.PaperSizes 'B4用紙検索
                If objSize.PaperName Like "*B4*" Then
                    prtPaper = objSize
                    Exit For
                End If
            Next
            If prtPaper IsNot Nothing Then prtDoc.DefaultPageSettings.PaperSize = prtPaper
            prtFont = New System.Drawing.Font("ＭＳ 明朝", 12)
            prtDoc.DefaultPageSettings.Landscape = True '横向き
            prtDoc.PrintController = New StandardPrintController
            AddHandler prtDoc.PrintPage, AddressOf prtDoc_PrintPage
            AddHandler prtDoc.QueryPageSettings, AddressOf prtPageSet

            ' The preview dialog is bound to this same document, so preview and print share all
            ' settings.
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

    ''' <summary>
    ''' Row is a line number scaled by the font's line height, and Col is used directly as the x
    ''' position. With a line height of 20, row 5 is drawn at y 100.
    ''' </summary>
    Private Sub prtProc(ByVal Row As Integer, ByVal Col As Integer, ByVal printStr As String)
        prtObj.DrawString(printStr, prtFont, Brushes.Black, Col, CInt(Row * prtFont.GetHeight(prtObj)))
    End Sub

    ''' <summary>
    ''' The rule is horizontal: both ends use the same y, derived from the row like prtProc's text.
    ''' </summary>
    Private Sub prtLine(ByVal Row As Integer, ByVal startCol As Integer, ByVal endCol As Integer)
        Dim intY As Integer = CInt(Row * prtFont.GetHeight(prtObj))
        prtLineDraw(prtObj, Pens.Black, startCol, intY, endCol, intY)
    End Sub

    ''' <summary>
    ''' The column widths total 570, within the 575 width of the list view.
    ''' </summary>
    Private Function viewInt() As Boolean
        Try
            With syView
                .Columns.Clear()
                .Width = 575
                .View = View.Details
                .LabelEdit = False
                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True
                .Columns.Add("コード", 70, HorizontalAlignment.Right)
                .Columns.Add("商品名", 180, HorizontalAlignment.Left)
                .Columns.Add("当月仕入数", 80, HorizontalAlignment.Right)
                .Columns.Add("当月仕入額", 80, HorizontalAlignment.Right)
                .Columns.Add("累計仕入数", 80, HorizontalAlignment.Right)
                .Columns.Add("累計仕入額", 80, HorizontalAlignment.Right)
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Icons are loaded from the icons folder under the application path. If one fails to load, the
    ''' Catch reports it, and later items and handlers are not added.
    ''' </summary>
    Private Sub toolStripMenuSet(ByVal toolStripName As System.Windows.Forms.ToolStrip)
        Try
            With toolStripItemSearch
                .Text = "検索(&S)"
                .Image = New Bitmap(GetAppPath() & "/icons/page_find.gif")
            End With
            toolStripName.Items.Add(toolStripItemSearch)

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
            AddHandler toolStripItemSearch.Click, AddressOf toolstripSearch_Click
            AddHandler toolStripItemPrint.Click, AddressOf toolstripPrintPut_Click
            AddHandler toolStripItemPrintPreView.Click, AddressOf toolstripPrintPreView_Click
            AddHandler toolStripItemExcel.Click, AddressOf toolstripExcel_Click
            AddHandler toolStripItemEnd.Click, AddressOf toolstripEnd_Click
        Catch ex As Exception
            errProc("frmshSyohin-toolStripMenuSet", ex.ToString)
        End Try
    End Sub
End Class
