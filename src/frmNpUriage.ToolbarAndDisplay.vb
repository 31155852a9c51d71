' Drives the toolbar and tabbed display of a sales and receipts daily report form. It fills a day
' combo to match the chosen month, enables the print and Excel items when the current tab has
' data, and sends search, print, preview and Excel requests to per-tab aggregation and display
' routines. The selected tab index decides everything: 0 is the totals sheet, 1 and 2 query FS50
' rows over a date range, and 3 and 4 are the category and staff reports. Tabs 1 and 2 share
' FS50ArrayList and FS50Edit, and FS50Page remembers which of those tabs the list was fetched for,
' with -1 meaning no fetch yet. Event handlers report errors through errProc, while the inner
' routines rethrow to them.
Option Strict Off
Option Explicit On

Partial Public Class frmNpUriage
    Inherits System.Windows.Forms.Form

#Region "Dim"
    ' データビューの宣言
    Private FS50Page As Integer = -1

#End Region

#Region "cmbDaySet"
    ''# 機能      : 選択月の日数をコンボボックスにセットする
    ''# 返り値    : True --> 成功終了  False --> 異常終了
    ''# ------------------------------------------------------------------------------
    Private Function cmbDaySet(ByVal cmbNen As System.Windows.Forms.ComboBox, ByVal cmbMonth As System.Windows.Forms.ComboBox, _
                                ByVal cmbDay As System.Windows.Forms.ComboBox) As Boolean
        ' Builds a 31-entry list of two-digit day strings and reloads cmbDay with as many entries
        ' as the month in cmbMonth holds. It then lets daySet select today's day, and the result
        ' is daySet's result. It returns False if anything throws, for example CInt on non-numeric
        ' year text.
        Dim Index As Integer    ' 制御変数
        Dim strDay() As String = {}
        Index = 0

        '例外処理開始
        Try

            '初期設定
            ReDim strDay(30)
            ' ReDim strDay(30) gives indices 0 to 30, so index n holds day n+1, and each loop
            ' below takes a prefix of this array.
            strDay(0) = "01"        '01日をセット
            strDay(1) = "02"        '02日をセット
            strDay(2) = "03"        '03日をセット
            strDay(3) = "04"        '04日をセット
            strDay(4) = "05"        '05日をセット
            strDay(5) = "06"        '06日をセット
            strDay(6) = "07"        '07日をセット
            strDay(7) = "08"        '08日をセット
            strDay(8) = "09"        '09日をセット
            strDay(9) = "10"        '10日をセット
            strDay(10) = "11"    '11日をセット
            strDay(11) = "12"    '12日をセット
            strDay(12) = "13"    '13日をセット
            strDay(13) = "14"    '14日をセット
            strDay(14) = "15"    '15日をセット
            strDay(15) = "16"    '16日をセット
            strDay(16) = "17"    '17日をセット
            strDay(17) = "18"    '18日をセット
            strDay(18) = "19"    '19日をセット
            strDay(19) = "20"    '20日をセット
            strDay(20) = "21"    '21日をセット
            strDay(21) = "22"    '22日をセット
            strDay(22) = "23"    '23日をセット
            strDay(23) = "24"    '24日をセット
            strDay(24) = "25"    '25日をセット
            strDay(25) = "26"    '26日をセット
            strDay(26) = "27"    '27日をセット
            strDay(27) = "28"    '28日をセット
            strDay(28) = "29"    '29日をセット
            strDay(29) = "30"    '30日をセット
            strDay(30) = "31"    '31日をセット

            cmbDay.Items.Clear()                        '日コンボクリア

            ' Months are matched on exact text, so the combo must hold zero-padded values: "1"
            ' instead of "01" would fall through to the 30-day branch.
            If cmbMonth.Text = "01" Or cmbMonth.Text = "03" Or cmbMonth.Text = "05" Or cmbMonth.Text = "07" _
                Or cmbMonth.Text = "08" Or cmbMonth.Text = "10" Or cmbMonth.Text = "12" Then
                '選択月が大の月ならば
                For Index = 0 To UBound(strDay)
                    cmbDay.Items.Add(strDay(Index))                                       '大の月をセット
                Next
            ElseIf cmbMonth.Text = "02" Then                                            '選択月が2月ならば
                ' Only a leapyear result of 29 counts as a leap year. Then indices 0 to 28 give
                ' "01" to "29"; otherwise 0 to 27 stop at "28".
                If leapyear(CInt(cmbNen.Text)) = 29 Then
                    For Index = 0 To 28
                        cmbDay.Items.Add(strDay(Index))                                   '29日までセット
                    Next
                Else
                    For Index = 0 To 27
                        cmbDay.Items.Add(strDay(Index))                                   '28日までセット
                    Next
                End If
            Else
                ' "04", "06", "09" and "11" get 30 entries here, and so does any other text,
                ' including a blank month.
                For Index = 0 To 29                                                     '以外の場合、30日までセット
                    cmbDay.Items.Add(strDay(Index))
                Next
            End If

            If daySet(cmbDay) = True Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception

            ' Assigning to the function name sets its return value, so any exception above ends
            ' with False instead of leaving the method.
            cmbDaySet = False

        End Try

    End Function
#End Region

#Region "daySet"
    ''# 機能      : 日をセット
    ''# 返り値    : True --> 成功終了  False --> 異常終了
    ''# ------------------------------------------------------------------------------
    Private Function daySet(ByVal cmbName As ComboBox) As Boolean
        ' Selects each item in turn and stops at the first whose text equals the third piece of
        ' today's date string split on COMMONMDL.sMark. If no item matches, for instance today is
        ' the 31st and the list ends at "30", the loop finishes with the last item selected. It
        ' returns True unless an exception occurs.
        Dim Index As Integer
        Dim MyDate() As String
        Index = 0
        Try
            daySet = True
            ' CStr(Date.Today) follows the current culture's date format, so MyDate(2) is compared
            ' as the day only when that format puts the day third, zero-padded and separated by
            ' sMark. Fewer than three pieces throws, and the method returns False.
            MyDate = Split(CStr(Date.Today), COMMONMDL.sMark)       '本日の日付を取得
            For Index = 0 To cmbName.Items.Count - 1
                ' Setting SelectedIndex is what updates cmbName.Text, so the test below reads the
                ' item just selected.
                cmbName.SelectedIndex = Index
                If cmbName.Text = MyDate(2) Then
                    Exit For
                End If
            Next

        Catch ex As Exception
            daySet = False
        End Try
    End Function
#End Region

#Region "NpPage_Click"
    ''# 機能      : タブクリック時
    ''# ------------------------------------------------------------------------------
    Private Sub NpPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NpPage.Click
        ' Runs menuEnabled first so the print and Excel items follow the newly selected tab. It
        ' then enables the end-date combos only for tabs 1 and 2, the tabs whose FS50 query takes
        ' both a start and an end date.
        Try
            ' オペレーション可否設定ファンクション
            menuEnabled()
            If NpPage.SelectedIndex() = 1 Or NpPage.SelectedIndex() = 2 Then
                Me.cmbToNen.Enabled = True
                Me.cmbToMonth.Enabled = True
                Me.cmbtoDay.Enabled = True
            Else
                Me.cmbToNen.Enabled = False
                Me.cmbToMonth.Enabled = False
                Me.cmbtoDay.Enabled = False
            End If
        Catch ex As Exception
            errProc("frmNpUriage-NpPage_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "menuEnabled"
    ''' <summary>
    ''' Enables the print drop-down and the Excel item together when the current tab already holds
    ''' data, and disables both otherwise. Tab 0 checks txtNph1, tabs 1 to 3 check the row count of
    ''' their list view, and any other index checks tanView. Exceptions are rethrown to the caller's
    ''' handler.
    ''' </summary>
    Private Sub menuEnabled()
        Try
            If NpPage.SelectedIndex() = 0 Then          ' 合計表のクリック時
                ' VB string comparison treats Nothing as an empty string, so an empty txtNph1 also
                ' counts as no data.
                If Me.txtNph1.Text <> Nothing Then      ' データの有無を確認
                    toolStripDropDownPrint.Enabled = True
                    toolStripItemExcel.Enabled = True
                Else
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                End If
            ElseIf NpPage.SelectedIndex() = 1 Then      ' 売上モニタタブのクリック時
                If uriView.Items.Count <> 0 Then
                    toolStripDropDownPrint.Enabled = True
                    toolStripItemExcel.Enabled = True
                Else
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                End If
            ElseIf NpPage.SelectedIndex() = 2 Then      ' 入金モニタタブのクリック時
                If nyuView.Items.Count <> 0 Then
                    toolStripDropDownPrint.Enabled = True
                    toolStripItemExcel.Enabled = True
                Else
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                End If
            ElseIf NpPage.SelectedIndex() = 3 Then      ' 分類別売上日報タブのクリック時
                If bunView.Items.Count <> 0 Then
                    toolStripDropDownPrint.Enabled = True
                    toolStripItemExcel.Enabled = True
                Else
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                End If
            Else    ' 担当者別売上日報タブのクリック時
                If tanView.Items.Count <> 0 Then
                    toolStripDropDownPrint.Enabled = True
                    toolStripItemExcel.Enabled = True
                Else
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "toolstripSearch_Click"
    ''' <summary>
    ''' Moves focus to the current tab's list view (tab 0 has none) and then runs dataDisp for that
    ''' tab. Exceptions thrown by dataDisp and its helpers are reported through errProc here.
    ''' </summary>
    Private Sub toolstripSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' 検索フォーカスセット
            If NpPage.SelectedIndex = 1 Then
                uriView.Focus()
            ElseIf NpPage.SelectedIndex = 2 Then
                nyuView.Focus()
            ElseIf NpPage.SelectedIndex = 3 Then
                bunView.Focus()
            ElseIf NpPage.SelectedIndex = 4 Then
                tanView.Focus()
            End If

            ' データの検索
            If dataDisp() = False Then
                errProc("frmNpUriage-toolstripSearch_Click", "検索処理に失敗しました。")
            End If

        Catch ex As Exception
            errProc("frmNpUriage-toolstripSearch_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "toolstripPrintPut_Click"
    ''' <summary>
    ''' Asks for confirmation and then prints the current tab's report through prtDoc once intPrint
    ''' has prepared it. strPrint is indexed by tab number, so its five titles must stay in tab
    ''' order.
    ''' </summary>
    Private Sub toolstripPrintPut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strPrint() As String = {"伝票合計", "売上モニタ", "入金モニタ", _
                                    "分類別売上日報", "担当者別売上日報"}
        Dim intGetter As String = Nothing   ' 印刷確認用
        Dim startEnd As Boolean = True      ' 日付範囲エラーチェック
        Try
            ' 日付範囲の有無確認
            If NpPage.SelectedIndex = 1 Or NpPage.SelectedIndex = 2 Then
                ' The local Boolean startEnd hides the method of the same name, which is why the
                ' call is written Me.startEnd(). Tabs other than 1 and 2 keep the initial True and
                ' skip the date check.
                startEnd = Me.startEnd()
            End If

            If startEnd = True Then     ' 日付範囲エラーチェック
                ' Under Option Strict Off, the MsgBoxResult is stored in the String intGetter and
                ' converted back when it is compared with vbYes.
                intGetter = MsgBox(strPrint(NpPage.SelectedIndex) & _
                                        "印刷を開始します", _
                                                 vbYesNo + vbInformation, "売上日報")
                If intGetter = vbYes Then
                    '初期処理
                    '印刷初期設定（印刷フォームの宣言）
                    If intPrint() = True Then
                        ' 印刷処理
                        prtDoc.DocumentName = strPrint(NpPage.SelectedIndex)
                        ' DocumentName is set before Print, so the print job carries the title of
                        ' the current tab.
                        prtDoc.Print()
                    Else
                        errProc("frmNpUriage-toolstripPrintPut_Click,", "印刷初期設定に失敗しました")
                    End If
                End If
            Else    ' 日付範囲エラー
                MsgBox("印刷日付範囲指定に誤りがあります", vbExclamation, "売上日報")
            End If
        Catch ex As Exception
            errProc("frmNpUriage-toolstripPrintPut_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "toolstripPrintPreView_Click"
    ''' <summary>
    ''' Same flow as toolstripPrintPut_Click, but once intPrint succeeds it shows prtView as an MDI
    ''' child of MellaVex instead of printing.
    ''' </summary>
    Private Sub toolstripPrintPreView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strPrint() As String = {"伝票合計", "売上モニタ", "入金モニタ", _
                                    "分類別売上日報", "担当者別売上日報"}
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
                                                 vbYesNo + vbInformation, "売上日報")
                If intGetter = vbYes Then
                    '初期処理
                    '印刷初期設定（印刷フォームの宣言）
                    If intPrint() = True Then
                        ' プレビュー処理
                        prtDoc.DocumentName = strPrint(NpPage.SelectedIndex)
                        With prtView
                            .MdiParent = MellaVex
                            .Show()
                        End With
                    Else
                        errProc("frmNpUriage-toolstripPrintPreView_Click,", "印刷初期設定に失敗しました")
                    End If
                End If
            Else    ' 日付範囲エラー
                MsgBox("印刷日付範囲指定に誤りがあります", vbExclamation, "売上日報")
            End If
        Catch ex As Exception
            errProc("frmNpUriage-toolstripPrintPreView_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "toolstripExcel_Click"
    ''' <summary>
    ''' Asks for confirmation and then exports the current tab. Tab 0 re-aggregates sales with code
    ''' "1" and receipts with code "2" for selDate into local arrays and calls gkExcel. Tabs 1 and 2
    ''' export FS50ArrayList, and tabs 3 and 4 export npViewBun and npViewTan. A failed stage is
    ''' reported through errProc with a message naming that stage.
    ''' </summary>
    Private Sub toolstripExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim Message() As String = {"伝票合計", "売上モニタ", "入金モニタ", "分類別売上日報", "担当者別売上日報"}
        Dim strWork As String = Nothing                 ' 出力確認用
        ' in1Dtb and in1Mtb hold five values (indices 0 to 4) and in2Dtb and in2Mtb hold nine (0
        ' to 8), the same sizes frmDisp reads for the same aggregations.
        Dim in1Dtb(4) As Long                           ' 売上日報(当日分)格納用
        Dim in1Mtb(4) As Long                           ' 売上日報(当月分)格納用
        Dim in2Dtb(8) As Long                           ' 入金日報(当日分)格納用
        Dim in2Mtb(8) As Long                           ' 入金日報(当月分)格納用
        Try
            ' 出力実行か？
            strWork = MsgBox(Message(NpPage.SelectedIndex) & "をエクセルに出力します", vbYesNo _
                + vbInformation, "売上日報")
            If strWork = vbYes Then

                ' FS50Page is -1 until the first fetch and afterwards holds the tab of the last
                ' GetDispData call. When it differs, say after a search on tab 1 followed by an
                ' export from tab 2, the rows are fetched again for this tab. intFunc(False) then
                ' rebuilds the edited data without redrawing the list view.
                If (NpPage.SelectedIndex = 1 Or NpPage.SelectedIndex = 2) AndAlso FS50Page <> NpPage.SelectedIndex Then
                    If GetDispData() = True Then intFunc(False)
                End If

                If NpPage.SelectedIndex = 0 Then    ' 伝票合計を選択時
                    ' 売上合計集計
                    If gk1Syu("1", selDate, in1Dtb, in1Mtb) = True Then
                        ' 入金合計集計
                        If gk2Syu("2", selDate, in2Dtb, in2Mtb) = True Then
                            If gkExcel() = False Then
                                errProc("frmNpUriage-toolstripExcel_Click", "伝票合計エクセル出力に失敗しました")
                            End If
                        Else    ' 入金合計集計に失敗
                            errProc("frmNpUriage-toolstripExcel_Click", "入金合計集計に失敗しました")
                        End If
                    Else    ' 売上合計集計に失敗
                        errProc("frmNpUriage-toolstripExcel_Click", "売上合計集計に失敗しました")
                    End If
                ElseIf NpPage.SelectedIndex = 1 Then    ' 売上モニタを選択時
                    ' Tabs 1 and 2 both export FS50ArrayList. It is fetched again above when the
                    ' last search was made on the other of those tabs.
                    If uriExcel(FS50ArrayList) = False Then
                        errProc("frmNpUriage-toolstripExcel_Click", "売上モニタエクセル出力に失敗しました")
                    End If
                ElseIf NpPage.SelectedIndex = 2 Then    ' 入金モニタを選択時
                    If nyuExcel(FS50ArrayList) = False Then
                        errProc("frmNpUriage-toolstripExcel_Click", "入金モニタエクセル出力に失敗しました")
                    End If
                ElseIf NpPage.SelectedIndex = 3 Then    ' 分類別売上日報を選択時
                    If NpBunExcel(npViewBun) = False Then
                        errProc("frmNpUriage-toolstripExcel_Click", "分類別売上日報エクセル出力に失敗しました")
                    End If
                Else    ' 担当者別売上日報を選択時
                    If NpTanExcel(npViewTan) = False Then
                        errProc("frmNpUriage-toolstripExcel_Click", "担当者別売上日報エクセル出力に失敗しました")
                    End If
                End If
            End If

        Catch ex As Exception
            errProc("frmNpUriage-toolstripExcel_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "toolstripEnd_Click"
    ''' <summary>
    ''' Dispose closes and releases the form at once, with no confirmation.
    ''' </summary>
    Private Sub toolstripEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.Dispose()
        Catch ex As Exception
            errProc("frmNpUriage-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "totalDisp"
    ''' <summary>
    ''' Aggregates sales with code "1" and receipts with code "2" for selDate into in1Dtb/in1Mtb and
    ''' in2Dtb/in2Mtb, then shows them through frmDisp. A failed step is reported through errProc
    ''' and the later steps are skipped, but the function still returns True. Only exceptions leave
    ''' it, and they are rethrown.
    ''' </summary>
    Public Function totalDisp() As Boolean
        '   [売上合計の集計]    -------------------------------------------------------------------------------
        '   引数          : なし
        '   ------------------------------------------------------------------
        Try
            '   売上合計の集計
            If gk1Syu("1", selDate, in1Dtb, in1Mtb) = True Then
                '   入金合計の集計
                If gk2Syu("2", selDate, in2Dtb, in2Mtb) = True Then
                    '   フォームへの表示
                    If frmDisp(in1Dtb, in1Mtb, in2Dtb, in2Mtb) = False Then
                        errProc("frmNpUriage-totalDisp", "合計表示に失敗しました。")
                    End If
                Else    ' 入金合計の集計に失敗
                    errProc("frmNpUriage-totalDisp", "入金合計の集計に失敗しました。")
                End If
            Else    ' 売上合計の集計に失敗
                errProc("frmNpUriage-totalDisp", "売上合計の集計に失敗しました。")
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "frmDisp"
    ''' <summary>
    ''' Writes day and month figures into numbered text boxes looked up by name in uriGp and nyuGp,
    ''' with thousands separators, so 1234567 becomes "1,234,567". The sales arrays need indices 0
    ''' to 4 and the receipt arrays 0 to 8, and neither is changed here. A missing control name
    ''' makes Controls(...) return Nothing, and the Text access then throws.
    ''' </summary>
    Private Function frmDisp(ByRef in1Dtb() As Long, ByRef in1Mtb() As Long, _
                                ByRef in2Dtb() As Long, ByRef in2Mtb() As Long) As Boolean
        Dim Index As Integer = 0    ' インデックス
        Dim D1 As Long = 0          ' 対象日掛売上額
        Dim M1 As Long = 0          ' 対象月掛売上額
        Dim D2 As Long = 0          ' 対象日その他入金額
        Dim M2 As Long = 0          ' 対象月その他入金額

        Try
            ' Index 0 minus indices 1 and 2 plus index 3. For example, 100,000 - 30,000 - 20,000 +
            ' 5,000 = 55,000, which is shown in box 8.
            D1 = in1Dtb(0) - in1Dtb(1) - in1Dtb(2) + in1Dtb(3)    ' 対象日掛売上額=対象日売上-現金売-掛金売+掛戻し
            M1 = in1Mtb(0) - in1Mtb(1) - in1Mtb(2) + in1Mtb(3)    ' 対象月掛売上額=対象月売上-現金売-掛金売+掛戻し

            ' 対象日・対象月その他入金
            For Index = 0 To 7              ' 科目ごとに計算
                ' Only indices 0 to 7 are summed into the totals for txtNph9/txtMph9. Index 8 is
                ' left out and shown on its own in txtNph10/txtMph10.
                D2 = D2 + in2Dtb(Index)     ' 対象日その他入金
                M2 = M2 + in2Mtb(Index)     ' 対象月その他入金
            Next

            ' 売上日報
            For Index = 0 To 2
                ' Sales indices 0 to 2 go to boxes 1 to 3, index 3 to box 7, D1/M1 to box 8 and
                ' index 4 to box 9. Boxes 4 to 6 are not written in this method.
                uriGp.Controls("txtNps" & Index + 1).Text = Format(in1Dtb(Index), "#,##0")
                uriGp.Controls("txtMps" & Index + 1).Text = Format(in1Mtb(Index), "#,##0")
            Next
            uriGp.Controls("txtNps" & 7).Text = Format(in1Dtb(3), "#,##0")
            uriGp.Controls("txtMps" & 7).Text = Format(in1Mtb(3), "#,##0")

            ' 入金日報
            For Index = 0 To 7
                nyuGp.Controls("txtNph" & Index + 1).Text = Format(in2Dtb(Index), "#,##0")
                nyuGp.Controls("txtMph" & Index + 1).Text = Format(in2Mtb(Index), "#,##0")
            Next
            uriGp.Controls("txtNps" & 8).Text = Format(D1, "#,##0")
            uriGp.Controls("txtMps" & 8).Text = Format(M1, "#,##0")
            nyuGp.Controls("txtNph" & 9).Text = Format(D2, "#,##0")
            nyuGp.Controls("txtMph" & 9).Text = Format(M2, "#,##0")
            uriGp.Controls("txtNps" & 9).Text = Format(in1Dtb(4), "#,##0")
            uriGp.Controls("txtMps" & 9).Text = Format(in1Mtb(4), "#,##0")
            nyuGp.Controls("txtNph" & 10).Text = Format(in2Dtb(8), "#,##0")
            nyuGp.Controls("txtMph" & 10).Text = Format(in2Mtb(8), "#,##0")

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function
#End Region

#Region "dataDisp"
    ''' <summary>
    ''' Refreshes the current tab. Tab 0 goes through totalDisp; tabs 1 and 2 go through the
    ''' date-range check, GetDispData and intFunc(True); tab 3 goes through NpBunSyu and
    ''' bunNpDispFunc; higher indices go through NpTanSyu and tanNpDispFunc. A successful fetch
    ''' enables print and Excel, while a failed fetch disables them and clears that tab's list view.
    ''' The result is True whenever no exception occurs.
    ''' </summary>
    Public Function dataDisp() As Boolean
        Dim GetDB As Boolean        ' データ取得の可否
        Dim strWork As String = Nothing
        Try

            If NpPage.SelectedIndex = 0 Then            ' 伝票合計タブ選択
                If totalDisp() = True Then
                    ' 印刷・プレビューを使用可能にする
                    toolStripDropDownPrint.Enabled = True
                    toolStripItemExcel.Enabled = True
                Else
                    errProc("frmNpUriage-dataDisp", "合計表示に失敗しました。")
                End If

            ElseIf NpPage.SelectedIndex <= 2 Then       ' 売上&入金タブ選択
                ' 日付範囲エラーチェック
                If startEnd() = True Then
                    ' Tab 0 was handled above, so only tabs 1 and 2 reach this point. Once
                    ' GetDispData has run, FS50ArrayList and FS50Page belong to this tab, which
                    ' toolstripExcel_Click relies on.
                    GetDB = GetDispData()
                    If GetDB = True Then
                        ' 印刷・プレビューを使用可能にする
                        toolStripDropDownPrint.Enabled = True
                        toolStripItemExcel.Enabled = True

                        ' 売上・入金モニタの中身を表示
                        If intFunc(True) = False Then
                            errProc("frmNpUriage-dataDisp", "データ表示に失敗しました。")
                        End If
                    Else
                        ' 印刷・プレビューを使用不可能にする
                        toolStripDropDownPrint.Enabled = False
                        toolStripItemExcel.Enabled = False
                        If NpPage.SelectedIndex = 1 Then
                            uriView.Items.Clear()
                        Else
                            nyuView.Items.Clear()
                        End If
                    End If
                Else    ' 日付範囲エラー
                    MsgBox("日付範囲指定に誤りがあります", vbExclamation, "売上日報")
                End If

            ElseIf NpPage.SelectedIndex = 3 Then        ' 分類別売上日報タブ選択
                If NpBunSyu(npViewBun) = True Then
                    If bunNpDispFunc(npViewBun) = True Then
                        ' 印刷・プレビューを使用可能にする
                        toolStripDropDownPrint.Enabled = True
                        toolStripItemExcel.Enabled = True
                    Else
                        errProc("frmNpUriage-dataDisp", "分類別売上日報表示に失敗しました。")
                    End If
                Else
                    ' 印刷・プレビューを使用不可能にする
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                    bunView.Items.Clear()
                End If
            Else        ' 担当者別売上日報タブ選択
                If NpTanSyu(npViewTan) = True Then
                    If tanNpDispFunc(npViewTan) = True Then
                        ' 印刷・プレビューを使用可能にする
                        toolStripDropDownPrint.Enabled = True
                        toolStripItemExcel.Enabled = True
                    Else
                        errProc("frmNpUriage-dataDisp", "担当者別売上日報表示に失敗しました。")
                    End If
                Else
                    ' 印刷・プレビューを使用不可能にする
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                    tanView.Items.Clear()
                End If
            End If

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
    '' 機能説明:　・データの取得
    ''------------------------------------------------------------------------------
    Private Function GetDispData() As Boolean
        ' Builds a query on FS50 for the current tab, clears both shared lists, fetches the rows
        ' into FS50ArrayList through FETCHCLS.fetchMei and returns its result. Call it only with
        ' tab 1 or 2 selected: Message is indexed by SelectedIndex - 1, so any other tab gives an
        ' index outside the array and throws.
        Dim strSelect As String = Nothing       ' データの検索文
        Dim Message() As String = {"1", "2"}    ' 売上リストの選択
        Try
            '' カーソルをビジー状態に遷移
            Cursor.Current = Cursors.WaitCursor

            '' 検索文の設定
            strSelect = "select * from FS50" _
                          & " where FS50010 = " _
                          & "'" & Message(NpPage.SelectedIndex - 1) & "'"
            ' Rows must have FS50010 equal to "1" for tab 1 or "2" for tab 2 and FS50040 between
            ' selDate() and selEndDate() inclusive. Rows with FS50060 of 99 or FS50260 of '*' are
            ' excluded, and the result is ordered by FS50040, FS50050 and FS50060.
            strSelect = strSelect & " and FS50040" _
                          & " between" _
                          & " '" & selDate() & "'"
            strSelect = strSelect & " and" & " '" & selEndDate() & "'"
            strSelect = strSelect & " and FS50060" & " <> " & 99 & ""
            strSelect = strSelect & " and FS50260" & " <> " & "'*'" & ""
            strSelect = strSelect & " order by FS50040,FS50050,FS50060"

            ' Both lists are cleared before the fetch so rows from the other tab's query never mix
            ' in. FS50Edit is filled again later by the edit step in intFunc.
            FS50ArrayList.Clear()
            FS50Edit.Clear()
            GetDispData = FETCHCLS.fetchMei(strSelect, FS50ArrayList)
            ' FS50Page records the tab even when fetchMei returns False.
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
    ''#　機能　　　　: 売上モニタ・入金モニタの表示
    ''# *****************************************************************************
    Private Function intFunc(Optional ByVal blnDispSw As Boolean = False) As Boolean
        ' Works only when FS50ArrayList has rows. It loads FT10 ordered by FT10010 and FS41
        ' ordered by FS41010, collects their FT10010R and FS41010R values into uriViewList and
        ' nyuViewList, and then runs uriMoDataEdit or nyuMoDataEdit for the current tab. The list
        ' view is drawn only when blnDispSw is True, which lets the Excel path rebuild the edited
        ' data alone. It returns True unless an exception is rethrown, even when an edit or
        ' display step fails.
        Dim strLevel2 As String = Nothing
        Dim FT10 As New ArrayList   '得意先マスタ格納バッファ
        Dim uriViewList As New ArrayList
        Dim FS41 As New ArrayList   ' 担当者格納バッファ
        Dim nyuViewList As New ArrayList
        Dim intL As Long = 0        ' 制御カウンタ
        Try
            If FS50ArrayList.Count > 0 Then

                strLevel2 = "select * from FT10 order by FT10010"
                If FETCHCLS.fetchFT10(strLevel2, FT10) = True Then
                    ' Arraylistに追加（売上モニタ用）
                    For intL = 0 To FT10.Count - 1
                        ' Under Option Strict Off, FT10010R is resolved at run time on each list
                        ' element, and CInt turns the Long counter into the ArrayList index.
                        uriViewList.Add(FT10(CInt(intL)).FT10010R)
                    Next
                End If

                strLevel2 = Nothing

                strLevel2 = "select * from FS41 order by FS41010"
                If FETCHCLS.fetchFS41(strLevel2, FS41) = True Then
                    ' Arraylistに追加（売上モニタ用）
                    For intL = 0 To FS41.Count - 1
                        nyuViewList.Add(FS41(CInt(intL)).FS41010R)
                    Next
                End If

                ' 売上モニタ
                If NpPage.SelectedIndex = 1 Then
                    If uriMoDataEdit() = True Then
                        ' 売上モニタ表示
                        If blnDispSw = True Then
                            If uriDispFunc(FS50Edit, FT10, uriViewList, FS41, nyuViewList) = False Then
                                errProc("frmNpUriage-intFunc", "売上モニタ表示に失敗しました")
                            End If
                        End If
                    End If
                ElseIf NpPage.SelectedIndex = 2 Then    ' 入金モニタ
                    If nyuMoDataEdit() = True Then
                        ' 入金モニタ表示
                        If blnDispSw = True Then
                            ' The receipts display is given only the FT10 lists; FS41 and
                            ' nyuViewList go only to the sales display.
                            If nyuDispFunc(FT10, uriViewList) = False Then
                                errProc("frmNpUriage-intFunc", "入金モニタ表示に失敗しました")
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
