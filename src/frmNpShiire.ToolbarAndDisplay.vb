Option Strict Off
Option Explicit On

Partial Public Class frmNpShiire
    Inherits System.Windows.Forms.Form

#Region "cmbDaySet"
    ''# 機能      : 選択年月の日数をコンボボックスにセットし、本日の日を選択する
    ''# 返り値    : True --> 成功終了  False --> 異常終了
    ''# ------------------------------------------------------------------------------
    Private Function cmbDaySet(ByVal cmbNen As System.Windows.Forms.ComboBox, ByVal cmbMonth As System.Windows.Forms.ComboBox, _
                                ByVal cmbDay As System.Windows.Forms.ComboBox) As Boolean
        ' Builds a date string from the year and month combo texts and today's day, zero-padded to
        ' two digits (on the 7th the day part is "07"), joined with sMark, and returns whatever
        ' setDay reports for cmbDay.
        Return setDay(cmbDay, cmbNen.Text & sMark & cmbMonth.Text & sMark & Format(Date.Today.Day, "00"))
    End Function
#End Region

#Region "NpPage_Click"
    ''# 機能      : タブクリック時
    ''# ------------------------------------------------------------------------------
    Private Sub NpPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NpPage.Click
        ' Refreshes the print and Excel buttons for the newly selected tab before adjusting the
        ' end-date combos, and any exception is reported through errProc instead of escaping the
        ' event handler.
        Try
            ' オペレーション可否設定ファンクション
            menuEnabled()
            ' 仕入・支払モニタのみ日付範囲を指定する
            If NpPage.SelectedIndex() = 1 Or NpPage.SelectedIndex() = 2 Then
                ' Only tabs 1 and 2 query by a date range (GetDispData uses selDate and
                ' selEndDate), so the end-date combos are usable only there.
                Me.cmbToNen.Enabled = True
                Me.cmbToMonth.Enabled = True
                Me.cmbtoDay.Enabled = True
            Else
                ' Tabs 0, 3 and 4, or any other index, lock the end-date combos.
                Me.cmbToNen.Enabled = False
                Me.cmbToMonth.Enabled = False
                Me.cmbtoDay.Enabled = False
            End If
        Catch ex As Exception
            errProc("frmNpShiire-NpPage_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "menuEnabled"
    ''' <summary>
    ''' Enables printing and Excel export only when the selected tab shows data. The totals tab has
    ''' no list, so one of its text boxes is the marker, while each other tab checks its list view's
    ''' item count. Any index above 3 falls through to the product purchase report list.
    ''' </summary>
    Private Sub menuEnabled()
        Dim blnData As Boolean = False  ' データの有無
        Try
            If NpPage.SelectedIndex() = 0 Then          ' 伝票合計タブ
                ' In VB, comparing a string with Nothing also treats an empty string as equal, so
                ' an empty box counts as no data.
                blnData = (Me.txtNph1.Text <> Nothing)
            ElseIf NpPage.SelectedIndex() = 1 Then      ' 仕入モニタタブ
                blnData = (shiView.Items.Count <> 0)
            ElseIf NpPage.SelectedIndex() = 2 Then      ' 支払モニタタブ
                blnData = (harView.Items.Count <> 0)
            ElseIf NpPage.SelectedIndex() = 3 Then      ' 仕入日報タブ
                blnData = (NpShiView.Items.Count <> 0)
            Else                                        ' 商品仕入日報タブ
                blnData = (NpSyShiView.Items.Count <> 0)
            End If
            toolStripDropDownPrint.Enabled = blnData
            toolStripItemExcel.Enabled = blnData
        Catch ex As Exception
            ' Rethrows with the stack intact so the calling handler's errProc call reports it.
            Throw
        End Try
    End Sub
#End Region

#Region "toolstripSearch_Click"
    ''' <summary>
    ''' Moves focus to the list of the selected tab, except tab 0, which has no list, and then runs
    ''' the same search that dataDisp performs for that tab; exceptions raised inside dataDisp are
    ''' reported by the Catch below.
    ''' </summary>
    Private Sub toolstripSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' 検索フォーカスセット
            If NpPage.SelectedIndex = 1 Then
                shiView.Focus()
            ElseIf NpPage.SelectedIndex = 2 Then
                harView.Focus()
            ElseIf NpPage.SelectedIndex = 3 Then
                NpShiView.Focus()
            ElseIf NpPage.SelectedIndex = 4 Then
                NpSyShiView.Focus()
            End If

            ' データの検索
            If dataDisp() = False Then
                errProc("frmNpShiire-toolstripSearch_Click", "検索処理に失敗しました。")
            End If

        Catch ex As Exception
            errProc("frmNpShiire-toolstripSearch_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "toolstripPrintPut_Click"
    Private Sub toolstripPrintPut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Indexed by NpPage.SelectedIndex, so the order of these names must match the tab order 0
        ' to 4.
        Dim strPrint() As String = {"伝票合計", "仕入モニタ", "支払モニタ", _
                                    "仕入日報", "商品仕入日報"}
        ' Holds the MsgBox result as text; the later comparison with vbYes relies on the implicit
        ' conversion that Option Strict Off allows.
        Dim intGetter As String = Nothing   ' 印刷確認用
        Dim startEnd As Boolean = True      ' 日付範囲エラーチェック
        Try
            ' 日付範囲の有無確認
            If NpPage.SelectedIndex = 1 Or NpPage.SelectedIndex = 2 Then
                ' Only the monitor tabs use a date range, so the other tabs keep the initial True
                ' and skip the check.
                startEnd = Me.startEnd()
            End If

            If startEnd = True Then     ' 日付範囲エラーチェック
                ' The confirmation names the report of the current tab, for example tab 3 gives
                ' "仕入日報印刷を開始します".
                intGetter = MsgBox(strPrint(NpPage.SelectedIndex) & _
                                        "印刷を開始します", _
                                                 vbYesNo + vbInformation, "仕入日報")
                If intGetter = vbYes Then
                    '印刷初期設定（印刷フォームの宣言）
                    If intPrint() = True Then
                        ' 印刷処理
                        prtDoc.DocumentName = strPrint(NpPage.SelectedIndex)
                        ' Printing starts only after intPrint succeeds and the document name is
                        ' set to the tab's report name.
                        prtDoc.Print()
                    Else
                        errProc("frmNpShiire-toolstripPrintPut_Click,", "印刷初期設定に失敗しました")
                    End If
                End If
            Else    ' 日付範囲エラー
                MsgBox("印刷日付範囲指定に誤りがあります", vbExclamation, "仕入日報")
            End If
        Catch ex As Exception
            errProc("frmNpShiire-toolstripPrintPut_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "toolstripPrintPreView_Click"
    ''' <summary>
    ''' Follows the same confirmation and date-range steps as toolstripPrintPut_Click but shows
    ''' prtView instead of printing directly.
    ''' </summary>
    Private Sub toolstripPrintPreView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strPrint() As String = {"伝票合計", "仕入モニタ", "支払モニタ", _
                                    "仕入日報", "商品仕入日報"}
        Dim intGetter As String = Nothing   ' プレビュー確認用
        Dim startEnd As Boolean = True      ' 日付範囲エラーチェック
        Try
            ' 日付範囲の有無確認
            If NpPage.SelectedIndex = 1 Or NpPage.SelectedIndex = 2 Then
                startEnd = Me.startEnd()
            End If

            If startEnd = True Then     ' 日付範囲エラーチェック
                intGetter = MsgBox(strPrint(NpPage.SelectedIndex) & _
                                        "プレビュー開始します", _
                                                 vbYesNo + vbInformation, "仕入日報")
                If intGetter = vbYes Then
                    '印刷初期設定（印刷フォームの宣言）
                    If intPrint() = True Then
                        ' プレビュー処理
                        prtDoc.DocumentName = strPrint(NpPage.SelectedIndex)
                        ' The preview form opens as an MDI child of MellaVex after prtDoc has been
                        ' given the report name.
                        With prtView
                            .MdiParent = MellaVex
                            .Show()
                        End With
                    Else
                        errProc("frmNpShiire-toolstripPrintPreView_Click,", "印刷初期設定に失敗しました")
                    End If
                End If
            Else    ' 日付範囲エラー
                MsgBox("印刷日付範囲指定に誤りがあります", vbExclamation, "仕入日報")
            End If
        Catch ex As Exception
            errProc("frmNpShiire-toolstripPrintPreView_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "toolstripExcel_Click"
    ''' <summary>
    ''' Asks for confirmation, makes sure the data matches the selected tab, and then sends each tab
    ''' to its own Excel writer. Each failed step is reported through errProc rather than thrown.
    ''' </summary>
    Private Sub toolstripExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Message() As String = {"伝票合計", "仕入モニタ", "支払モニタ", "仕入日報", "商品仕入日報"}
        Dim strWork As String = Nothing                 ' 出力確認用
        ' VB array bounds are upper indexes, so these hold 5 and 9 values, the same sizes frmDisp
        ' reads (indices 0–4 and 0–8).
        Dim in1Dtb(4) As Long                           ' 仕入日報(当日分)格納用
        Dim in1Mtb(4) As Long                           ' 仕入日報(当月分)格納用
        Dim in2Dtb(8) As Long                           ' 支払日報(当日分)格納用
        Dim in2Mtb(8) As Long                           ' 支払日報(当月分)格納用
        Try
            ' 出力実行か？
            strWork = MsgBox(Message(NpPage.SelectedIndex) & "をエクセルに出力します", vbYesNo _
                + vbInformation, "仕入日報")
            If strWork = vbYes Then

                ' FS50ArrayList is shared by both monitor tabs, and FS50Page records which tab
                ' last filled it. When it belongs to the other tab, the data is fetched again and
                ' edited without being displayed (intFunc(False)). When it already belongs to this
                ' tab, the rows from the last search are exported as they are.
                If (NpPage.SelectedIndex = 1 Or NpPage.SelectedIndex = 2) AndAlso FS50Page <> NpPage.SelectedIndex Then
                    If GetDispData() = True Then intFunc(False)
                End If

                ' Purchase totals ("3") and then payment totals ("4") must both succeed before
                ' gkExcel runs, and the first failure stops the chain with its own message.
                If NpPage.SelectedIndex = 0 Then    ' 伝票合計を選択時
                    ' 仕入合計集計
                    If gk1Syu("3", selDate, in1Dtb, in1Mtb) = True Then
                        ' 支払合計集計
                        If gk2Syu("4", selDate, in2Dtb, in2Mtb) = True Then
                            If gkExcel() = False Then
                                errProc("frmNpShiire-toolstripExcel_Click", "伝票合計エクセル出力に失敗しました")
                            End If
                        Else    ' 支払合計集計に失敗
                            errProc("frmNpShiire-toolstripExcel_Click", "支払合計集計に失敗しました")
                        End If
                    Else    ' 仕入合計集計に失敗
                        errProc("frmNpShiire-toolstripExcel_Click", "仕入合計集計に失敗しました")
                    End If
                ElseIf NpPage.SelectedIndex = 1 Then    ' 仕入モニタを選択時
                    If shiExcel(FS50ArrayList) = False Then
                        errProc("frmNpShiire-toolstripExcel_Click", "仕入モニタエクセル出力に失敗しました")
                    End If
                ElseIf NpPage.SelectedIndex = 2 Then    ' 支払モニタを選択時
                    If harExcel(FS50ArrayList) = False Then
                        errProc("frmNpShiire-toolstripExcel_Click", "支払モニタエクセル出力に失敗しました")
                    End If
                ElseIf NpPage.SelectedIndex = 3 Then    ' 仕入日報を選択時
                    If NpShiExcel(npViewSh) = False Then
                        errProc("frmNpShiire-toolstripExcel_Click", "仕入日報エクセル出力に失敗しました")
                    End If
                Else    ' 商品仕入日報を選択時
                    If NpSyShiExcel(npViewSy) = False Then
                        errProc("frmNpShiire-toolstripExcel_Click", "商品仕入日報エクセル出力に失敗しました")
                    End If
                End If
            End If

        Catch ex As Exception
            errProc("frmNpShiire-toolstripExcel_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "toolstripEnd_Click"
    ''' <summary>
    ''' Disposing the form closes it at once without any confirmation.
    ''' </summary>
    Private Sub toolstripEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.Dispose()
        Catch ex As Exception
            errProc("frmNpShiire-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "totalDisp"
    ''' <summary>
    ''' Aggregates purchase and then payment totals for selDate into the form-level arrays and shows
    ''' them through frmDisp. Each failure is reported through errProc and the function still
    ''' returns True, so dataDisp enables the toolbar buttons anyway.
    ''' </summary>
    Public Function totalDisp() As Boolean
        '   [仕入合計の集計]    -------------------------------------------------------------------------------
        Try
            '   仕入合計の集計
            If gk1Syu("3", selDate, in1Dtb, in1Mtb) = True Then
                '   支払合計の集計
                If gk2Syu("4", selDate, in2Dtb, in2Mtb) = True Then
                    '   フォームへの表示
                    If frmDisp(in1Dtb, in1Mtb, in2Dtb, in2Mtb) = False Then
                        errProc("frmNpShiire-totalDisp", "合計表示に失敗しました。")
                    End If
                Else    ' 支払合計の集計に失敗
                    errProc("frmNpShiire-totalDisp", "支払合計の集計に失敗しました。")
                End If
            Else    ' 仕入合計の集計に失敗
                errProc("frmNpShiire-totalDisp", "仕入合計の集計に失敗しました。")
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "frmDisp"
    ''' <summary>
    ''' Writes the totals into the text boxes. For purchases, indices 0–2 go to boxes 1–3, the tax
    ''' (index 3) to box 7, the net to box 8 and index 4 to box 9. For payments, indices 0–7 go to
    ''' boxes 1–8, their sum to box 9 and index 8 to box 10. Purchase boxes 4–6 are left unchanged.
    ''' </summary>
    Private Function frmDisp(ByRef in1Dtb() As Long, ByRef in1Mtb() As Long, _
                                ByRef in2Dtb() As Long, ByRef in2Mtb() As Long) As Boolean
        Dim Index As Integer = 0    ' インデックス
        Dim D1 As Long = 0          ' 対象日仕入合計額
        Dim M1 As Long = 0          ' 対象月仕入合計額
        Dim D2 As Long = 0          ' 対象日支払合計額
        Dim M2 As Long = 0          ' 対象月支払合計額

        Try
            ' Example: purchases 100,000, returns 5,000, discount 2,000 and tax 9,300 give 100,000
            ' − 5,000 − 2,000 + 9,300 = 102,300.
            D1 = in1Dtb(0) - in1Dtb(1) - in1Dtb(2) + in1Dtb(3)    ' 対象日=仕入-返品-値引+消費税
            M1 = in1Mtb(0) - in1Mtb(1) - in1Mtb(2) + in1Mtb(3)    ' 対象月=仕入-返品-値引+消費税

            ' 対象日・対象月支払
            For Index = 0 To 7              ' 科目ごとに計算
                D2 = D2 + in2Dtb(Index)
                M2 = M2 + in2Mtb(Index)
            Next

            ' 仕入日報
            For Index = 0 To 2
                ' Because & binds more loosely than +, Index 0 builds the name "txtNps1". A name
                ' that is not found returns Nothing, so setting its Text throws, and the exception
                ' is rethrown. The format "#,##0" turns 1234567 into "1,234,567".
                shiGp.Controls("txtNps" & Index + 1).Text = Format(in1Dtb(Index), "#,##0")
                shiGp.Controls("txtMps" & Index + 1).Text = Format(in1Mtb(Index), "#,##0")
            Next
            shiGp.Controls("txtNps" & 7).Text = Format(in1Dtb(3), "#,##0")
            shiGp.Controls("txtMps" & 7).Text = Format(in1Mtb(3), "#,##0")

            ' 支払日報
            For Index = 0 To 7
                harGp.Controls("txtNph" & Index + 1).Text = Format(in2Dtb(Index), "#,##0")
                harGp.Controls("txtMph" & Index + 1).Text = Format(in2Mtb(Index), "#,##0")
            Next
            ' Box 8 shows the net amount, not a raw column from the arrays.
            shiGp.Controls("txtNps" & 8).Text = Format(D1, "#,##0")
            shiGp.Controls("txtMps" & 8).Text = Format(M1, "#,##0")
            harGp.Controls("txtNph" & 9).Text = Format(D2, "#,##0")
            harGp.Controls("txtMph" & 9).Text = Format(M2, "#,##0")
            shiGp.Controls("txtNps" & 9).Text = Format(in1Dtb(4), "#,##0")
            shiGp.Controls("txtMps" & 9).Text = Format(in1Mtb(4), "#,##0")
            harGp.Controls("txtNph" & 10).Text = Format(in2Dtb(8), "#,##0")
            harGp.Controls("txtMph" & 10).Text = Format(in2Mtb(8), "#,##0")

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function
#End Region

#Region "dataDisp"
    ''' <summary>
    ''' Runs the search for the selected tab. Tab 0 shows totals, tabs 1–2 check the date range and
    ''' fetch FS50 rows, tab 3 aggregates into npViewSh and tab 4 into npViewSy. Print and Excel
    ''' buttons are enabled on success. When a fetch or aggregation returns False, the buttons are
    ''' disabled and that tab's list is cleared. The function returns True unless an exception is
    ''' thrown.
    ''' </summary>
    Public Function dataDisp() As Boolean
        Dim GetDB As Boolean        ' データ取得の可否
        Try

            If NpPage.SelectedIndex = 0 Then            ' 伝票合計タブ選択
                If totalDisp() = True Then
                    ' 印刷・プレビューを使用可能にする
                    toolStripDropDownPrint.Enabled = True
                    toolStripItemExcel.Enabled = True
                Else
                    errProc("frmNpShiire-dataDisp", "合計表示に失敗しました。")
                End If

            ElseIf NpPage.SelectedIndex <= 2 Then       ' 仕入&支払タブ選択
                ' 日付範囲エラーチェック
                If startEnd() = True Then
                    ' A False result is taken as no data, which clears the list of the current
                    ' monitor tab.
                    GetDB = GetDispData()
                    If GetDB = True Then
                        ' 印刷・プレビューを使用可能にする
                        toolStripDropDownPrint.Enabled = True
                        toolStripItemExcel.Enabled = True

                        ' 仕入・支払モニタの中身を表示
                        If intFunc(True) = False Then
                            errProc("frmNpShiire-dataDisp", "データ表示に失敗しました。")
                        End If
                    Else
                        ' 印刷・プレビューを使用不可能にする
                        toolStripDropDownPrint.Enabled = False
                        toolStripItemExcel.Enabled = False
                        If NpPage.SelectedIndex = 1 Then
                            shiView.Items.Clear()
                        Else
                            harView.Items.Clear()
                        End If
                    End If
                Else    ' 日付範囲エラー
                    MsgBox("日付範囲指定に誤りがあります", vbExclamation, "仕入日報")
                End If

            ElseIf NpPage.SelectedIndex = 3 Then        ' 仕入日報タブ選択
                If NpShiSyu(npViewSh) = True Then
                    If shiNpDispFunc(npViewSh) = True Then
                        ' 印刷・プレビューを使用可能にする
                        toolStripDropDownPrint.Enabled = True
                        toolStripItemExcel.Enabled = True
                    Else
                        errProc("frmNpShiire-dataDisp", "仕入日報表示に失敗しました。")
                    End If
                Else
                    ' 印刷・プレビューを使用不可能にする
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                    NpShiView.Items.Clear()
                End If
            Else        ' 商品仕入日報タブ選択
                If NpSyShiSyu(npViewSy) = True Then
                    If SyShiNpDispFunc(npViewSy) = True Then
                        ' 印刷・プレビューを使用可能にする
                        toolStripDropDownPrint.Enabled = True
                        toolStripItemExcel.Enabled = True
                    Else
                        errProc("frmNpShiire-dataDisp", "商品仕入日報表示に失敗しました。")
                    End If
                Else
                    ' 印刷・プレビューを使用不可能にする
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                    NpSyShiView.Items.Clear()
                End If
            End If

            ' Assigning to the function name sets its return value.
            dataDisp = True

        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "GetDispData"
    ''------------------------------------------------------------------------------
    '' 関数名 : GetDispData
    '' 機能   : データ検索
    '' 返り値 : 取得の可否( True:成功  False:失敗 )
    ''------------------------------------------------------------------------------
    Private Function GetDispData() As Boolean
        ' Fetches FS50 rows for the monitor tab that is selected. SelectedIndex − 1 maps tab 1 to
        ' "3" and tab 2 to "4", so this must be called only with one of those tabs selected. Rows
        ' are limited to the selDate–selEndDate range on FS50040, rows with FS50060 = 99 or
        ' FS50260 = '*' are excluded, and the result is sorted by FS50040, FS50050 and FS50060.
        Dim strSelect As String = Nothing       ' データの検索文
        Dim Message() As String = {"3", "4"}    ' 仕入・支払の選択
        Try
            '' カーソルをビジー状態に遷移
            Cursor.Current = Cursors.WaitCursor

            '' 検索文の設定
            strSelect = "select * from FS50" _
                          & " where FS50010 = " _
                          & "'" & Message(NpPage.SelectedIndex - 1) & "'"
            strSelect = strSelect & " and FS50040" _
                          & " between" _
                          & " '" & selDate() & "'"
            strSelect = strSelect & " and" & " '" & selEndDate() & "'"
            ' The 99 is concatenated unquoted, so it is compared as a number.
            strSelect = strSelect & " and FS50060" & " <> " & 99 & ""
            strSelect = strSelect & " and FS50260" & " <> " & "'*'" & ""
            strSelect = strSelect & " order by FS50040,FS50050,FS50060"

            ' Both shared lists are emptied before the fetch so that rows from an earlier search
            ' or the other tab cannot mix in.
            FS50ArrayList.Clear()
            FS50Edit.Clear()
            ' The fetch result becomes the return value. FS50Page is then set to the current tab
            ' so that toolstripExcel_Click can tell which tab the list belongs to.
            GetDispData = FETCHCLS.fetchMei(strSelect, FS50ArrayList)
            FS50Page = NpPage.SelectedIndex

            '' カーソルをビジー状態から元に遷移
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "intFunc"
    ''# *****************************************************************************
    ''#　機能　　　　: 仕入モニタ・支払モニタの表示
    ''# *****************************************************************************
    Private Function intFunc(Optional ByVal blnDispSw As Boolean = False) As Boolean
        ' Does nothing when FS50ArrayList is empty. Otherwise it loads the supplier master sorted
        ' by FS10010 and builds FS10Index in the same order, so a code's position in FS10Index is
        ' also its record's position in FS10. Then it edits the rows for the current monitor tab
        ' and displays them only when blnDispSw is True. If the master fetch fails, both lists
        ' stay empty and editing and display still run. The function returns True unless an
        ' exception is thrown.
        Dim strLevel2 As String = Nothing
        Dim FS10 As New ArrayList       '仕入先マスタ格納バッファ
        Dim FS10Index As New ArrayList  '仕入先コード
        Dim intL As Long = 0            ' 制御カウンタ
        Try
            If FS50ArrayList.Count > 0 Then

                strLevel2 = "select * from FS10 order by FS10010"
                If FETCHCLS.fetchFS10(strLevel2, FS10) = True Then
                    For intL = 0 To FS10.Count - 1
                        ' ArrayList indexes are Integer, so the Long counter is converted, and
                        ' FS10010R is read through late binding.
                        FS10Index.Add(FS10(CInt(intL)).FS10010R)
                    Next
                End If

                ' 仕入モニタ
                If NpPage.SelectedIndex = 1 Then
                    If shiMoDataEdit() = True Then
                        ' 仕入モニタ表示
                        If blnDispSw = True Then
                            If shiDispFunc(FS50Edit, FS10, FS10Index) = False Then
                                errProc("frmNpShiire-intFunc", "仕入モニタ表示に失敗しました")
                            End If
                        End If
                    End If
                ElseIf NpPage.SelectedIndex = 2 Then    ' 支払モニタ
                    If harMoDataEdit() = True Then
                        ' 支払モニタ表示
                        If blnDispSw = True Then
                            If harDispFunc(FS10, FS10Index) = False Then
                                errProc("frmNpShiire-intFunc", "支払モニタ表示に失敗しました")
                            End If
                        End If
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

End Class
