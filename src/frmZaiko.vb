Option Strict Off
Option Explicit On

Imports FBR

''' <summary>
''' Lists stock per product for a chosen year and month, optionally limited to a range of
''' classifications, shelves or product codes, and can print or export the same rows to Excel. Load
''' builds the toolbar, fills the year, month and range lists, and sets up empty columns. Search
''' runs GetDispData to fill zaikoArrayList and then zaikoDisp to show it. Print and Excel read the
''' same list through zaikoRow, so all three outputs share the column order from zaiHeader.
''' </summary>
Public Class frmZaiko

    'Fetch用変数
    Dim zaikoArrayList As ArrayList = New ArrayList

    ''' <summary>
    ''' クイック検索を行う
    ''' </summary>
    Private toolStripItemSearch As ToolStripButton = New ToolStripButton

    ''' <summary>
    ''' 印刷を行うドロップダウンボタン
    ''' </summary>
    Private toolStripDropDownPrint As ToolStripDropDownButton = New ToolStripDropDownButton

    ''' <summary>
    ''' 印刷を行う
    ''' </summary>
    Private toolStripItemPrint As ToolStripMenuItem = New ToolStripMenuItem

    ''' <summary>
    ''' 印刷プレビューを行う
    ''' </summary>
    Private toolStripItemPrintPreView As ToolStripMenuItem = New ToolStripMenuItem

    ''' <summary>
    ''' エクセルファイルに出力を行う
    ''' </summary>
    Private toolStripItemExcel As ToolStripButton = New ToolStripButton

    ''' <summary>
    ''' セパレータ
    ''' </summary>
    Private toolStripSep As ToolStripSeparator = New ToolStripSeparator

    ''' <summary>
    ''' 閉じるを行う
    ''' </summary>
    Private toolStripItemEnd As ToolStripButton = New ToolStripButton

    ''' <summary>
    ''' Closing disposes the form, and any failure is reported instead of being rethrown.
    ''' </summary>
    Private Sub frmZaiko_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Dispose()
        Catch ex As Exception
            Call errProc("frmZaiko-FormClosing", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' CInt(FC00310Z) - 1 picks the title name, so "1" gives the first entry and "2" the second.
    ''' Any other value raises an exception that the Catch below hands to errProc, and the remaining
    ''' setup steps are skipped.
    ''' </summary>
    Private Sub frmZaiko_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strYOKU() As String = {"固定原価法", "移動平均法"}
        Try
            '画面のプロパティを設定
            Me.FormBorderStyle = FormBorderStyle.FixedSingle

            'ツールストリップの文字設定
            Call toolStripMenuSet(Me.ToolStrip)

            '画面のタイトル
            Me.Text = "在庫管理表【" & strYOKU(CInt(FC00310Z) - 1) & "】"

            '印刷ボタン、ファイル出力は検索後に使用可
            Me.toolStripDropDownPrint.Enabled = False
            ' Print and Excel stay disabled because they read zaikoArrayList, which only
            ' GetDispData fills and which only it enables them for.
            Me.toolStripItemExcel.Enabled = False

            '年と月に現在の年と日付を設定
            If setNen(Me.cmbNen, Nothing, False, False) = False Then
                ' The month is filled only if the year succeeded. Either failure is reported, but
                ' loading continues.
                Call errProc("frmZaiko-Load", "年度の設定に失敗しました。")
            ElseIf setMdate(Me.cmbMonth, Nothing, False) = False Then
                Call errProc("frmZaiko-Load", "月の設定に失敗しました。")
            End If

            'コード順
            Me.opCode.Checked = True
            ' opCode is checked first so the range lists start with product codes. zaiviewInit
            ' then builds the columns with no rows.
            Call rangeSet()
            Call zaiviewInit()

        Catch ex As Exception
            Call errProc("frmZaiko-Load", ex.ToString)
        End Try
    End Sub

    '----------------------------------------------------------------------------------
    '   機能：　範囲指定のコンボボックスを選択中の順で設定する
    '----------------------------------------------------------------------------------
    Private Function rangeSet() As Boolean
        ' Rebuilds both range lists for the checked option and returns the result of that option's
        ' fetch. cmbStart is filled first and then copied into cmbEnd, so both lists hold the same
        ' entries in the same order.
        Dim wList As New ArrayList
        Dim i As Integer

        Try
            Me.cmbStart.Items.Clear()
            Me.cmbEnd.Items.Clear()

            ' opBun is tested first, then opTana. Any other state falls to product codes, which
            ' makes opCode the default.
            If opBun.Checked Then
                '分類
                rangeSet = FETCHCLS.fetchFS40("select * from FS40 order by FS40010", wList)
                For i = 0 To wList.Count - 1
                    ' The classification code is padded to 3 characters and followed by up to 8
                    ' characters of its name, and limitSet cuts the first 3 back out. Example:
                    ' code "5" with name "ABCDEFGHIJ" gives "5  ABCDEFGH".
                    Me.cmbStart.Items.Add(wList(i).FS40010R.PadRight(3) & Strings.Left(wList(i).FS40020R, 8))
                Next
            ElseIf opTana.Checked Then
                '棚番
                rangeSet = FETCHCLS.fetchTana("select * from FS49 order by FS49010", wList)
                For i = 0 To wList.Count - 1
                    ' Shelf entries hold only the shelf code, which limitSet reads through its
                    ' 50-character branch.
                    Me.cmbStart.Items.Add(wList(i).FS49010R)
                Next
            Else
                '商品
                rangeSet = FETCHCLS.fetchFS30("select * from FS30 where FS30120 = '1' order by FS30010", wList)
                For i = 0 To wList.Count - 1
                    ' The product code is padded to 13 characters and followed by up to 10
                    ' characters of the name, matching the 13-character cut in limitSet.
                    Me.cmbStart.Items.Add(wList(i).FS30010R.PadRight(13) & Strings.Left(wList(i).FS30030R, 10))
                Next
            End If

            For i = 0 To Me.cmbStart.Items.Count - 1
                Me.cmbEnd.Items.Add(Me.cmbStart.Items(i))
            Next
            ' The first entry is selected only when the fetch reported success.
            If rangeSet Then
                Me.cmbStart.SelectedIndex = 0
                Me.cmbEnd.SelectedIndex = 0
            End If

            '全てをオン
            Me.chkAll.Checked = True
            ' Every rebuild turns "all" back on. The checkbox can be used only after a successful
            ' fetch, and the combos stay disabled until the user clears it.
            Me.chkAll.Enabled = rangeSet
            Me.cmbStart.Enabled = False
            Me.cmbEnd.Enabled = False

        Catch ex As Exception
            ' Rethrown so the caller (Load or the option click) reports it through errProc.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' One handler serves all three option buttons, so switching the range kind rebuilds both lists
    ''' and resets to "all".
    ''' </summary>
    Private Sub opCode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opCode.Click, opBun.Click, opTana.Click
        Try
            Call rangeSet()
        Catch ex As Exception
            Call errProc("frmZaiko-opCode_Click", ex.ToString)
        End Try
    End Sub

    Private Sub chkAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.Click
        Try
            ' Turning "all" back on resets both ends to the first entry. Clearing it enables the
            ' combos.
            If Me.chkAll.Checked Then
                Me.cmbStart.SelectedIndex = 0
                Me.cmbEnd.SelectedIndex = 0
            End If
            Me.cmbStart.Enabled = Not Me.chkAll.Checked
            Me.cmbEnd.Enabled = Not Me.chkAll.Checked
        Catch ex As Exception
            Call errProc("frmZaiko-chkAll_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the sort column in sortKey and the start and end codes cut from the combo text. The
    ''' cut lengths match rangeSet: classification uses FS30020 and 3 characters, product code uses
    ''' FS30010 and 13, and shelf uses FS30110 and 50, which covers the whole shelf entry.
    ''' </summary>
    Private Function limitSet(ByRef StartCode As String, ByRef EndCode As String, ByRef sortKey As String) As Boolean
        Dim intLen As Integer
        Try
            If opBun.Checked = True Then
                sortKey = "FS30020"
                intLen = 3
            ElseIf opCode.Checked = True Then
                sortKey = "FS30010"
                intLen = 13
            Else
                sortKey = "FS30110"
                intLen = 50
            End If
            ' Trim drops the PadRight padding. Example: "5  ABCDEFGH" cut to 3 characters gives "5
            ' ", which becomes "5".
            StartCode = Trim(Strings.Left(cmbStart.Text, intLen))
            ' The range passes when "all" is checked or when end is not less than start. The test
            ' is a string comparison, so "10" sorts before "9".
            EndCode = Trim(Strings.Left(cmbEnd.Text, intLen))
            ' 終了が開始より前の場合は範囲指定の誤り
            Return chkAll.Checked Or EndCode >= StartCode
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Joins the year text, sMark and the month text and passes the result to cnvSeireki. It is
    ''' recomputed from the current combo text on every call.
    ''' </summary>
    Private Function selDate() As String
        selDate = cnvSeireki(cmbNen.Text & sMark & cmbMonth.Text)
    End Function

    ''' <summary>
    ''' 検索ボタン押下イベントです。
    ''' </summary>
    Private Sub toolstripSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strErr As String = Nothing
        Try
            ' The list and its columns are cleared first, so a search that ends with a message
            ' leaves the list empty.
            Call zaiviewInit()

            'テーブルからデータを取得してリストビューに設定する
            strErr = GetDispData()

            ' GetDispData returns Nothing when there is no message for the user. Any message also
            ' disables print and Excel.
            If strErr = Nothing Then
                Call zaikoDisp()
            Else
                MsgBox(strErr, MsgBoxStyle.Exclamation, "在庫管理表")
                '印刷系メニューを使えなくする
                toolStripDropDownPrint.Enabled = False
                toolStripItemExcel.Enabled = False
            End If

        Catch ex As Exception
            Call errProc("frmZaiko-toolstripSearch_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripPrintPut_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ' Anything other than Yes returns without printing.
            If MsgBox("在庫管理表印刷を開始します", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "在庫管理表") <> vbYes Then
                Exit Sub
            End If

            ' A False result means one of the report calls returned a nonzero code.
            If Not printZaiko(False) Then
                Call errProc("frmZaiko-toolstripPrintPut_Click", "データ印刷に失敗しました")
            End If

        Catch ex As Exception
            Call errProc("frmZaiko-toolstripPrintPut_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripPrintPreView_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If MsgBox("在庫管理表プレビューを開始します", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "在庫管理表") <> vbYes Then
                Exit Sub
            End If

            ' Passing True shows a preview instead of sending to the printer.
            If Not printZaiko(True) Then
                Call errProc("frmZaiko-toolstripPrintPreView_Click", "印刷プレビューに失敗しました")
            End If

        Catch ex As Exception
            Call errProc("frmZaiko-toolstripPrintPreView_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' エクセル出力メニュー押下イベントです。
    ''' </summary>
    Private Sub toolstripExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If MsgBox("在庫管理表エクセル出力を開始します", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "在庫管理表") <> vbYes Then
                Exit Sub
            End If

            ' zaikoExcel reruns GetDispData, so the workbook reflects the current combo settings
            ' rather than the rows already on screen.
            If Not zaikoExcel() Then
                Call errProc("frmZaiko-toolstripExcel_Click", "在庫管理表Excel出力に失敗しました")
            End If

        Catch ex As Exception
            Call errProc("frmZaiko-toolstripExcel_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.Dispose()
        Catch ex As Exception
            Call errProc("frmZaiko-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 一覧・印刷・エクセルの見出し
    ''' </summary>
    Private Function zaiHeader() As String()
        ' These titles serve as list headers, as report field names in printZaiko and as Excel
        ' headers. Their order must match the nine values from zaikoRow and the widths in
        ' zaiviewInit.
        Return New String() {"コード", "商品名", "繰越数", "繰越金額", kubName("5", "1") & "数", kubName("5", "2") & "数", "在庫数", "評価単価", "在庫金額"}
    End Function

    Private Function zaiviewInit() As Boolean
        Dim strHed() As String = zaiHeader()
        ' Nine widths, one per header. Only index 1, the product name, is left-aligned.
        Dim intWidth() As Integer = {80, 200, 60, 80, 60, 60, 60, 80, 80}
        Dim i As Integer
        Try
            With zaiView
                .Items.Clear()
                ' Columns are cleared as well as items, so the headers and their kubName text are
                ' rebuilt each time.
                .Columns.Clear()
                .View = View.Details
                .LabelEdit = False
                .HideSelection = False
                .FullRowSelect = True
                .GridLines = True
                'ヘッダー設定
                For i = 0 To strHed.Length - 1
                    .Columns.Add(strHed(i), intWidth(i), If(i = 1, HorizontalAlignment.Left, HorizontalAlignment.Right))
                Next
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing on success or a message for the user. It loads the products in range, works
    ''' out the transaction date window, aggregates movements, edits the rows and sets prices. Print
    ''' and Excel are enabled only when every step succeeds.
    ''' </summary>
    Private Function GetDispData() As String
        Dim intErr As Boolean = Nothing
        Dim strFrom As String = Nothing
        Dim strTo As String = Nothing
        Dim strErr As String = Nothing
        Dim strwhere As String = Nothing
        Dim strTranFrom As String = Nothing
        Dim strTranTo As String = Nothing
        Dim strSplit() As String = {}
        Dim strDaysIn() As String = {}
        Dim strSQL As String = Nothing
        Dim strSelDate2 As String = Nothing

        Try
            ' limitSet fills strFrom, strTo and strwhere, the sort column. A failed check produces
            ' the range error at the end.
            If limitSet(strFrom, strTo, strwhere) Then

                Cursor.Current = Cursors.WaitCursor
                ' Days per month from January to December, with February fixed at 29. They are
                ' used only when FC00280Z equals lastDay. Example: month 4 picks index 3, which
                ' gives "30".
                strDaysIn = "31.29.31.30.31.30.31.31.30.31.30.31".Split(".")

                '在庫管理の商品
                strSQL = "select * from FS30 where FS30120 = '1'"
                If Not chkAll.Checked Then
                    ' Single quotes in the codes are doubled before being placed in the SQL
                    ' literal. Example: O'K becomes O''K.
                    strSQL = strSQL & " and " & strwhere & " between '" & Replace(strFrom, "'", "''") & "'"
                    strSQL = strSQL & " and '" & Replace(strTo, "'", "''") & "'"
                End If
                strSQL = strSQL & " order by " & strwhere
                If Not opCode.Checked Then
                    ' For classification or shelf order, FS30010 is appended so products with an
                    ' equal key are ordered by code.
                    strSQL = strSQL & ",FS30010"
                End If

                ' zaikoSet fills zaikoArrayList. False gives the "no product data" message.
                If FETCHCLS.zaikoSet(strSQL, zaikoArrayList) Then

                    ' strSplit(1) is the month part of selDate(), which picks the month-end day
                    ' below.
                    strSplit = Split(selDate(), sMark)

                    If FC00280Z = lastDay Then
                        ' The end date uses the selected month's month-end entry from strDaysIn.
                        ' The other branch uses FC00280Z as the day.
                        strTranTo = selDate() & sMark & strDaysIn(CInt(strSplit(1)) - 1)
                    Else
                        strTranTo = selDate() & sMark & FC00280Z
                    End If

                    '前回の棚卸の翌月から集計
                    strSQL = "select * from FS50"
                    ' When FZ60Set succeeds, the start date is derived from strSelDate2. It is one
                    ' month later when the closing day is lastDay, or otherwise the day after
                    ' FC00280Z in that month. Without it there is no lower bound, so every FS50
                    ' row up to strTranTo is counted.
                    If FETCHCLS.FZ60Set(selDate(), zaikoArrayList, strSelDate2) Then
                        If FC00280Z = lastDay Then
                            strTranFrom = DateAdd("m", 1, cnvSeireki(strSelDate2))
                        Else
                            strTranFrom = DateAdd("d", 1, strSelDate2 & sMark & FC00280Z)
                        End If
                        strSQL = strSQL & " where FS50040 between '" & strTranFrom & "' and '" & strTranTo & "'"
                    Else
                        strSQL = strSQL & " where FS50040 <= '" & strTranTo & "'"
                    End If
                    ' Rows whose FS50060 equals ToriKubX.denData are excluded, and the ordering
                    ' below sets the sequence the aggregation sees them in.
                    strSQL = strSQL & " and FS50060 <> " & ToriKubX.denData
                    strSQL = strSQL & " order by FS50120,FS50040,FS50010 DESC,FS50050,FS50060"

                    '入出庫の集計
                    If zaikoDataSyu(selDate(), strSQL, zaikoArrayList, intErr) Then

                        '在庫データ設定
                        If 在庫管理表データEdit(zaikoArrayList, chkAllData.Checked) Then
                            ' Prices are set only after the edit step succeeds. A False edit
                            ' result gives the "no output data" message.
                            If tankaSet(zaikoArrayList) Then
                                toolStripDropDownPrint.Enabled = True
                                toolStripItemExcel.Enabled = True
                            End If
                        Else
                            strErr = "出力データがありません"
                        End If

                    Else
                        ' strErr stays Nothing on this path, so the caller goes on to zaikoDisp
                        ' with whatever zaikoArrayList holds.
                        Call errProc("frmZaiko-GetDispData", "在庫データ集計に失敗しました")
                    End If

                Else
                    strErr = "商品データがありません"
                End If

            Else
                strErr = "範囲指定に誤りがあります"
            End If

            ' The cursor is restored only on a normal return, because exceptions are rethrown.
            Cursor.Current = Cursors.Default

            Return strErr

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' 評価単価の設定(棚卸単価が無い商品は最後の棚卸単価)
    ''' </summary>
    Private Function tankaSet(ByRef zaikoArrayList As ArrayList) As Boolean
        ' For each product with a zero zaiTgTanka, fetches one from FZ60TANKA for the selected
        ' period. It then sets zaiTanka from zaikoTanka. It returns True unless an exception
        ' occurs.
        Dim i As Integer
        Try
            For i = 0 To zaikoArrayList.Count - 1
                If zaikoArrayList(i).zaiTgTanka = 0 Then
                    zaikoArrayList(i).zaiTgTanka = FETCHCLS.FZ60TANKA(selDate(), zaikoArrayList(i).zaiCode)
                End If
                zaikoArrayList(i).zaiTanka = zaikoTanka(i, zaikoArrayList)
            Next
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' 1商品の表示項目(見出しと同じ並び)
    ''' </summary>
    Private Function zaikoRow(ByVal i As Integer) As String()
        ' Builds the nine display strings for item i of zaikoArrayList. Example: zaiTasu 10,
        ' zaiKuri 5, zaiNyu 20 and zaiSyu 8 give tasu 15 and syuTasu 27.
        Dim tasu As Single
        Dim syuTasu As Single
        Dim irisu As Long
        Dim kei As Long
        Dim dispTanka As Single

        Try
            With zaikoArrayList(i)
                '繰越数
                tasu = .zaiTasu + .zaiKuri
                '在庫数 = 繰越 + 入庫 - 出庫
                syuTasu = tasu + .zaiNyu - .zaiSyu
                ' When FC00310Z is "1", the shown price comes from zaikoTanka and the carry amount
                ' from zaiTanka. Otherwise zaiKuriTanka is shown and zaiIdoTanka prices the carry.
                ' The stock amount uses the shown price in both cases.
                If FC00310Z = "1" Then
                    dispTanka = zaikoTanka(i, zaikoArrayList)
                    irisu = cmpDec(tasu, .zaiTanka)
                Else
                    dispTanka = .zaiKuriTanka
                    irisu = cmpDec(tasu, .zaiIdoTanka)
                End If
                kei = cmpDec(syuTasu, dispTanka)

                ' The order matches zaiHeader. Quantities use editSu(0), amounts use thousands
                ' separators and the unit price shows two decimals.
                Return New String() {CStr(.zaiCode), .zaiName, Format(tasu, editSu(0)), Format(irisu, "###,##0"),
                                     Format(.zaiNyu, editSu(0)), Format(.zaiSyu, editSu(0)), Format(syuTasu, editSu(0)),
                                     Format(dispTanka, "###0.00"), Format(kei, "###,##0")}
            End With
        Catch ex As Exception
            Throw
        End Try
    End Function

    'ListView 在庫一覧表生成
    Private Function zaikoDisp() As Boolean
        ' Rebuilds every row from zaikoArrayList. Finally restores the cursor even on failure.
        Dim i As Integer
        Try
            Cursor.Current = Cursors.WaitCursor
            zaiView.Items.Clear()
            For i = 0 To zaikoArrayList.Count - 1
                zaiView.Items.Add(New ListViewItem(zaikoRow(i)))
            Next
            zaiView.Select()
            Return True
        Catch ex As Exception
            Throw
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' 在庫管理表の印刷(True:プレビュー)
    ''' </summary>
    Private Function printZaiko(Optional ByVal blnPreView As Boolean = False) As Boolean
        ' zaikoR is used only for the blnZaiPrt check. The printed rows come from zaikoArrayList
        ' through zaikoRow.
        Dim zaikoR() As FETCHCLS.Zaiko = zaikoArrayList.ToArray(GetType(FETCHCLS.Zaiko))
        Dim strHed() As String = zaiHeader()
        Dim strRow() As String
        Dim keiMonth As String = keiM(cmbMonth.Text)
        Dim ret As Integer
        Dim i As Integer
        Dim j As Integer
        Dim intLine As Integer = 0
        Dim pCnt As Integer = 0

        Try
            '印刷データの確認
            If Not blnZaiPrt(zaikoR) Then
                MsgBox("出力データがありません", MsgBoxStyle.Information, "在庫管理表")
                ' Returns True after the message, so the caller reports no print failure.
                Return True
            End If

            Cursor.Current = Cursors.WaitCursor
            frmkanriPrint.Text = "在庫管理表"
            With frmkanriPrint.管理表AxFBRX.FbReports
                .FileName = FETCHCLS.GetAppPath() & "\FBD\ZAIKO.fbd"
                .Title = "在庫管理表プリンタ出力"
                .PaperName = "A4"

                ' Every report call is checked for 0, and any other code ends the print with
                ' False.
                ret = .BeginDoc
                If ret <> 0 Then Return False

                For i = 0 To zaikoArrayList.Count - 1
                    '改ページ(40行)
                    If i Mod 40 = 0 Then
                        If i > 0 Then
                            ret = .DrawForm
                            If ret <> 0 Then Return False
                        End If
                        ret = .NewPage
                        If ret <> 0 Then Return False
                        pCnt = pCnt + 1
                        intLine = 0
                        ' Header fields are written on every new page, and their return codes are
                        ' not checked.
                        ret = .setFieldText("作成年", cmbNen.Text)
                        ret = .setFieldText("作成月", cmbMonth.Text)
                        ret = .setFieldText("作成日", Now.Day)
                        ret = .setFieldText("経過月", keiMonth)
                        ret = .setFieldText("ページカウンタ", pCnt)
                    End If

                    strRow = zaikoRow(i)
                    For j = 0 To strHed.Length - 1
                        ' Each header title is used as the field name for its column on line
                        ' intLine.
                        ret = .setFieldLines(intLine, strHed(j), strRow(j))
                    Next
                    intLine = intLine + 1
                Next

                ' This final DrawForm outputs the last, possibly partial, page before EndDoc.
                ret = .DrawForm
                If ret <> 0 Then Return False
                ret = .EndDoc
                If ret <> 0 Then Return False

                If blnPreView Then
                    .Preview()
                    With frmkanriPrint
                        ' TopLevel must be False before the form is added to MellaVex's controls,
                        ' because WinForms rejects adding a top-level control.
                        .TopLevel = False
                        .Location = New Point(30, 30)
                        MellaVex.Controls.Add(frmkanriPrint)
                        .Show()
                        .BringToFront()
                    End With
                Else
                    .Print()
                End If
            End With
            Cursor.Current = Cursors.Default

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' 在庫管理表のエクセル出力
    ''' </summary>
    Private Function zaikoExcel() As Boolean
        ' Re-aggregates and then writes a title row, a header row 3 and one row per product from
        ' row 4. It makes Excel visible and releases this program's reference to Excel.
        Dim xlApp As Object = New Object
        Dim zaikoR() As FETCHCLS.Zaiko
        Dim strHed() As String = zaiHeader()
        Dim strRow() As String
        Dim strErr As String = Nothing
        Dim i As Integer
        Dim j As Integer

        Try
            '現在の設定で再集計
            strErr = GetDispData()
            zaikoR = zaikoArrayList.ToArray(GetType(FETCHCLS.Zaiko))
            ' An aggregation message and an empty print check give the same message, and both
            ' return True.
            If strErr <> Nothing Or Not blnZaiPrt(zaikoR) Then
                MsgBox("出力データがありません", MsgBoxStyle.Information, "在庫管理表")
                Return True
            End If

            Cursor.Current = Cursors.WaitCursor
            xlApp = CreateObject("Excel.Application")
            xlApp.Workbooks.Add()
            With xlApp.Worksheets(1)
                .Name = "在庫管理表"
                '見出し
                .Cells(1, 1).Value = CStr(DateTime.Today) & "作成"
                .Cells(1, 2).Value = "在庫管理表"
                .Cells(1, 5).Value = cmbNen.Text & "年" & cmbMonth.Text & "月度分"
                .Cells(1, 8).Value = "(期首より" & keiM(cmbMonth.Text) & "ケ月)"
                For j = 0 To strHed.Length - 1
                    .Cells(3, j + 1).Value = strHed(j)
                Next
                ' The header row is centered with top and bottom borders.
                With .Range(.Cells(3, 1), .Cells(3, strHed.Length))
                    .HorizontalAlignment = xlCenter
                    .Borders(xlEdgeTop).LineStyle = xlContinuous
                    .Borders(xlEdgeBottom).LineStyle = xlContinuous
                End With
                '明細
                For i = 0 To zaikoArrayList.Count - 1
                    strRow = zaikoRow(i)
                    ' Column 1 is set to text before writing, so codes with leading zeros are not
                    ' turned into numbers.
                    .Cells(i + 4, 1).NumberFormat = "@"
                    For j = 0 To strRow.Length - 1
                        .Cells(i + 4, j + 1).Value = strRow(j)
                    Next
                    barDisp("在庫管理表", i, zaikoArrayList.Count, Nothing)
                Next
                ' Passes rows 1 to 3, the title and header rows, to printSetup.
                If printSetup(xlApp.Worksheets(1), "$1:$3", 0, 0) = False Then
                    errProc("frmZaiko-zaikoExcel", "ﾍﾟｰｼﾞ設定に失敗しました。")
                End If
            End With
            barDisp(Nothing, 0, 0, "在庫管理表")
            Cursor.Current = Cursors.Default

            ' Excelの表示
            xlApp.Visible = True

            Return True
        Catch ex As Exception
            Throw
        Finally
            ' Runs on success or failure and drops only this program's reference. Excel stays open
            ' once it has been made visible.
            If xlApp IsNot Nothing AndAlso System.Runtime.InteropServices.Marshal.IsComObject(xlApp) Then
                System.Runtime.InteropServices.Marshal.ReleaseComObject(xlApp)
            End If
            xlApp = Nothing
            GC.Collect()
        End Try
    End Function

#Region "toolStrip"
    ''' <summary>
    ''' Adds the search, print drop-down with print and preview, Excel, separator and close items in
    ''' that order. Handlers are attached with AddHandler, so calling this twice would duplicate
    ''' both the items and the handlers.
    ''' </summary>
    Private Sub toolStripMenuSet(ByVal toolStripName As ToolStrip)

        Try
            '検索
            With toolStripItemSearch
                .Text = "検索"
                ' Icons are loaded from the icons folder under the application path. A missing
                ' file throws, which is reported, and the items after it are not added.
                .Image = New System.Drawing.Bitmap(FETCHCLS.GetAppPath() & "/icons/page_find.gif")
            End With
            toolStripName.Items.Add(toolStripItemSearch)

            '印刷
            toolStripItemPrint.Text = "印刷"
            toolStripItemPrintPreView.Text = "プレビュー"

            With toolStripDropDownPrint
                .Text = "印刷"
                .Image = New System.Drawing.Bitmap(FETCHCLS.GetAppPath() & "/icons/action_print.gif")
                .DropDownItems.Add(toolStripItemPrint)
                .DropDownItems.Add(toolStripItemPrintPreView)
            End With
            toolStripName.Items.Add(toolStripDropDownPrint)

            'エクセル
            With toolStripItemExcel
                .Text = "エクセル"
                .Image = New System.Drawing.Bitmap(FETCHCLS.GetAppPath() & "/icons/table.gif")
            End With
            toolStripName.Items.Add(toolStripItemExcel)

            toolStripName.Items.Add(toolStripSep)

            ' 閉じる
            With toolStripItemEnd
                .Text = "閉じる"
                .Image = New System.Drawing.Bitmap(FETCHCLS.GetAppPath() & "/icons/action_stop.gif")
            End With
            toolStripName.Items.Add(toolStripItemEnd)

            AddHandler toolStripItemSearch.Click, AddressOf Me.toolstripSearch_Click
            AddHandler toolStripItemPrint.Click, AddressOf Me.toolstripPrintPut_Click
            AddHandler toolStripItemPrintPreView.Click, AddressOf Me.toolstripPrintPreView_Click
            AddHandler toolStripItemExcel.Click, AddressOf Me.toolstripExcel_Click
            AddHandler toolStripItemEnd.Click, AddressOf Me.toolstripEnd_Click

        Catch ex As Exception
            errProc("frmZaiko-toolStripMenuSet", ex.ToString)
        End Try

    End Sub
#End Region

End Class
