' Handles the user events of the invoice form frmSeikyu and passes the work to helpers of the same
' class, such as StartEndSet, startEndCheck, dataDisp, intPrint and the print, preview and Excel
' routines for each report. The selected tab of seiPage drives almost every handler: index 0 is
' the invoice list, 1 the invoices, 2 the payment schedule and 3 the exception invoices, matching
' the strInfo title arrays. Load fills the date combos in a fixed order and leaves search, print
' and Excel disabled when closing days or customers are missing. Search fills the lists, and a
' selected header row then loads its detail rows. Several handlers set the same enable flags on
' shared controls, so the handler that runs last decides what the user can press, and every
' handler reports exceptions through errProc with a location that starts with "frmSeikyu-".
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Public Class frmSeikyu
#Region "請求書表示コード"

    Inherits System.Windows.Forms.Form
    '******************************************
    '	機能　：請求書フォームロード
    '	関数名：frmSeikyu_Load
    '	引数　：sender As System.Object
    '	　　　　e As System.EventArgs
    '	戻り値：無し
    '	備考　：
    '******************************************
    Private Sub frmSeikyu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each setup call returns True on success, and the next step runs only after the previous
        ' one succeeds, so the first failure stops the chain. Every date-combo failure reports the
        ' same message, while missing closing days or customers show a warning and switch the
        ' toolbar off instead.
        Try

            ' A fixed single border stops the user from resizing the form.
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            Call Me.toolStripMenuSet(ToolStrip)
            'リストビューの列幅設定
            If viewInt() = True Then
                '請求締年月日設定
                If COMMONMDL.setNen(Me.cmbNen, Nothing, False, False) = True Then

                    ' The closing year and month come from COMMONMDL, but the closing day list
                    ' comes from shimeDaySet, whose False result is reported as no closing days
                    ' registered rather than as a setup error.
                    If COMMONMDL.setMdate(Me.cmbMonth, Nothing, False) = True Then
                        '締日設定
                        If shimeDaySet() = True Then
                            '抽出期間：年月日設定
                            If COMMONMDL.setNen(Me.cmbRNen, Nothing, False, False) = True Then
                                If COMMONMDL.setMdate(Me.cmbRMonth, Nothing, False) = True Then
                                    ' The extraction start and end dates take a full day list from
                                    ' COMMONMDL.setDay, unlike the closing date, which takes its
                                    ' days from shimeDaySet.
                                    If COMMONMDL.setDay(Me.cmbRDay, Nothing) = True Then
                                        '例外請求書用　抽出終了日設定
                                        If COMMONMDL.setNen(Me.cmbRtoNen, Nothing, False, False) = True Then
                                            ' The end-date combos are filled even though they are
                                            ' disabled just below, so choosing the period option
                                            ' later only has to enable them.
                                            If COMMONMDL.setMdate(Me.cmbRtoMonth, Nothing, False) = True Then
                                                If COMMONMDL.setDay(Me.cmbRtoDay, Nothing) = True Then
                                                    '	印刷、一覧表処理共通
                                                    '	得意先マスターの編集
                                                    If StartEndSet() = True Then
                                                        ' After a full setup the form starts in single-date
                                                        ' mode: the end date stays locked until
                                                        ' opkikan_Click, chkAll starts checked so the code
                                                        ' range combos stay disabled, and print and Excel
                                                        ' stay off. Among these handlers only
                                                        ' sei_r_header_ItemChecked turns print and Excel
                                                        ' back on.
                                                        Me.cmbRtoNen.Enabled = False
                                                        Me.cmbRtoMonth.Enabled = False
                                                        Me.cmbRtoDay.Enabled = False
                                                        Me.chkAll.Checked = True
                                                        Me.cmbScode.Enabled = False
                                                        Me.cmbEcode.Enabled = False
                                                        Me.chkCopy.Enabled = False
                                                        Me.toolStripDropDownPrint.Enabled = False
                                                        Me.toolStripItemExcel.Enabled = False
                                                    Else
                                                        ' When StartEndSet returns False, search, print and
                                                        ' Excel are all disabled, so the form stays open but
                                                        ' nothing can be searched or output.
                                                        MsgBox("得意先が設定されていません", MsgBoxStyle.Exclamation, "請求書")
                                                        Me.toolStripItemSearch.Enabled = False
                                                        Me.toolStripDropDownPrint.Enabled = False
                                                        Me.toolStripItemExcel.Enabled = False
                                                    End If
                                                Else
                                                    ' A date-combo failure only reports an error and
                                                    ' leaves the toolbar as it is, unlike the
                                                    ' closing-day and customer cases.
                                                    errProc("frmSeikyu-Load", "処理日付設定に失敗しました。")
                                                End If
                                            Else
                                                errProc("frmSeikyu-Load", "処理日付設定に失敗しました。")

                                            End If
                                        Else
                                            errProc("frmSeikyu-Load", "処理日付設定に失敗しました。")

                                        End If

                                    Else
                                        errProc("frmSeikyu-Load", "処理日付設定に失敗しました。")
                                    End If
                                Else
                                    errProc("frmSeikyu-Load", "処理日付設定に失敗しました。")
                                End If
                            Else
                                errProc("frmSeikyu-Load", "処理日付設定に失敗しました。")

                            End If

                        Else
                            ' Without closing days, search, print and Excel are all disabled, and
                            ' the extraction-period and customer setup steps are never reached.
                            MsgBox("締日が登録されていません", MsgBoxStyle.Exclamation, "請求書")
                            Me.toolStripItemSearch.Enabled = False
                            Me.toolStripDropDownPrint.Enabled = False
                            Me.toolStripItemExcel.Enabled = False
                        End If
                    Else
                        errProc("frmSeikyu-Load", "処理日付設定に失敗しました。")
                    End If
                Else
                    errProc("frmSeikyu-Load", "処理日付設定に失敗しました。")
                End If
            Else
                errProc("frmSeikyu-Load", "リストビュー設定に失敗しました。")
            End If
        Catch ex As Exception
            ' ex.ToString passes the full exception text, including its stack trace, to errProc.
            errProc("frmSeikyu-Load", ex.ToString)
        End Try
    End Sub
    '******************************************
    '	機能　：全選択ボタン押下
    '	関数名：chkAll_Click
    '	引数　：sender As System.Object
    '	　　　　e As System.EventArgs
    '	戻り値：無し
    '	備考　：
    '******************************************
    Private Sub chkAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.Click
        Try
            ' When FT10ArrayList is empty, the click still toggles the check mark but cmbScode and
            ' cmbEcode keep their current enabled state.
            If FT10ArrayList.Count <> 0 Then
                ' Checked locks cmbScode and cmbEcode; unchecked unlocks them so a range can be
                ' chosen.
                If Me.chkAll.Checked = True Then
                    Me.cmbScode.Enabled = False
                    Me.cmbEcode.Enabled = False
                Else
                    Me.cmbScode.Enabled = True
                    Me.cmbEcode.Enabled = True
                End If
            End If
        Catch ex As Exception
            errProc("frmSeikyu-chkAll_Click", ex.ToString)
        End Try
    End Sub
    '******************************************
    '	機能　：締日リスト選択イベント
    '	関数名：cmbDay_SelectedIndexChanged
    '	引数　：sender As System.Object
    '	　　　　e As System.EventArgs
    '	戻り値：無し
    '	備考　：
    '******************************************
    Private Sub cmbDay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDay.SelectedIndexChanged
        Try
            ' Every change of the closing day recomputes through StartEndSet. A False result is
            ' reported as a closing-day setup failure, but the new selection stays in place.
            If StartEndSet() = False Then
                errProc("frmSeikyu-cmbDay_SelectedIndexChanged", "締日設定に失敗しました")
            End If
        Catch ex As Exception
            errProc("frmSeikyu-cmbDay_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub
    '****************************************************************
    '	機能　：検索ボタン押下イベント(担当者別でのソート有無)
    '	関数名：chkTanto_Click
    '	引数　：sender As System.Object
    '	　　　　e As System.EventArgs
    '	戻り値：無し
    '	備考　：
    '****************************************************************
    Private Sub chkTanto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTanto.Click
        Dim strMsg As String = Nothing
        Try
            '処理前チェック
            strMsg = startEndCheck()
            If strMsg = Nothing Then
                'データ取得
                If dataDisp() <> True Then
                    errProc("frmSeikyu-chkTanto_Click", "検索処理に失敗しました。")
                End If
            Else
                ' A failed pre-check shows its message as a warning, and no search runs.
                MsgBox(strMsg, MsgBoxStyle.Exclamation, "請求書")
            End If
        Catch ex As Exception
            errProc("frmSeikyu-chkTanto_Click", ex.ToString)
        End Try
    End Sub
    '****************************************************************
    '	機能　：抽出期間選択ラジオボタン見直し時
    '	関数名：optsudo_Click
    '	引数　：sender As System.Object
    '	　　　　e As System.EventArgs
    '	戻り値：無し
    '	備考　：
    '****************************************************************
    Private Sub optsudo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optsudo.Click
        Try
            ' The single-date option locks the end-date combos and clears both exception-invoice
            ' lists, so rows found under the other period mode cannot be printed or exported.
            ' Print and Excel stay off until a row is checked again.
            If optsudo.Checked = True Then
                Me.cmbRtoNen.Enabled = False
                Me.cmbRtoMonth.Enabled = False
                Me.cmbRtoDay.Enabled = False
                Me.sei_r_header.Items.Clear()
                Me.sei_r_meisai.Items.Clear()
                Me.toolStripDropDownPrint.Enabled = False
                Me.toolStripItemExcel.Enabled = False

            End If
        Catch ex As Exception
            errProc("frmSeikyu-optsudo_Click", ex.ToString)
        End Try
    End Sub
    '****************************************************************
    '	機能　：抽出期間選択ラジオボタン期間時
    '	関数名：opkikan_Click
    '	引数　：sender As System.Object
    '	　　　　e As System.EventArgs
    '	戻り値：無し
    '	備考　：
    '****************************************************************
    Private Sub opkikan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opkikan.Click
        Try
            ' This mirrors optsudo_Click: the period option unlocks the end date, and the same
            ' list clearing and toolbar lock apply.
            If opkikan.Checked = True Then
                Me.cmbRtoNen.Enabled = True
                Me.cmbRtoMonth.Enabled = True
                Me.cmbRtoDay.Enabled = True
                Me.sei_r_header.Items.Clear()
                Me.sei_r_meisai.Items.Clear()
                Me.toolStripDropDownPrint.Enabled = False
                Me.toolStripItemExcel.Enabled = False
            End If
        Catch ex As Exception
            errProc("frmSeikyu-opkikan_Click", ex.ToString)
        End Try
    End Sub
    '*******************************************************************
    '	機能　：タブページチェインジ処理
    '	関数名：seiPage_Click
    '	引数　：sender As System.Object
    '	　　　　e As System.EventArgs
    '	戻り値：無し
    '	備考　：
    '*******************************************************************
    Private Sub seiPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles seiPage.Click
        Try
            'フォームロード時のメニュー制御
            menuEnabled()
            ' Tab 3 locks the closing date combos, unchecks and locks chkAll, and locks the code
            ' range. chkCopy is not touched here; it follows sei_r_header_ItemChecked instead.
            If Me.seiPage.SelectedIndex = 3 Then
                '例外請求書の場合
                Me.cmbNen.Enabled = False
                Me.cmbMonth.Enabled = False
                Me.cmbDay.Enabled = False
                With Me.chkAll
                    .Checked = False
                    .Enabled = False
                End With

                Me.cmbScode.Enabled = False
                Me.cmbEcode.Enabled = False
            Else
                ' Tab 2 keeps the closing date editable but forces chkAll and chkCopy off and
                ' disabled, and the code range combos are locked as well.
                If Me.seiPage.SelectedIndex = 2 Then
                    With Me.chkCopy
                        .Checked = False
                        .Enabled = False
                    End With
                    Me.cmbNen.Enabled = True
                    Me.cmbMonth.Enabled = True
                    Me.cmbDay.Enabled = True
                    'チェックをはずす
                    With Me.chkAll
                        .Checked = False
                        .Enabled = False
                    End With
                    Me.cmbScode.Enabled = False
                    Me.cmbEcode.Enabled = False
                ElseIf Me.seiPage.SelectedIndex = 1 Then
                    Me.cmbNen.Enabled = True
                    Me.cmbMonth.Enabled = True
                    Me.cmbDay.Enabled = True
                    'チェックする
                    With Me.chkAll
                        .Checked = True
                        .Enabled = True
                    End With
                    Me.chkCopy.Enabled = True
                    Me.cmbScode.Enabled = False
                    Me.cmbEcode.Enabled = False
                Else
                    Me.cmbNen.Enabled = True
                    Me.cmbMonth.Enabled = True
                    Me.cmbDay.Enabled = True
                    'チェックをする
                    With Me.chkAll
                        .Checked = True
                        .Enabled = True
                    End With
                    Me.cmbScode.Enabled = False
                    Me.cmbEcode.Enabled = False
                    With Me.chkCopy
                        .Checked = False
                        .Enabled = False
                    End With

                End If
            End If
        Catch ex As Exception
            errProc("frmSeikyu-seiPage_Click", ex.ToString)
        End Try
    End Sub
    '****************************************************************
    '	機能　：ソート順序決定
    '	関数名：chkSort_Click
    '	引数　：sender As System.Object
    '	　　　　e As System.EventArgs
    '	戻り値：無し
    '	備考　：
    '****************************************************************
    Private Sub chkSort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSort.Click
        Try
            ' Unlike the search and per-person handlers, the sort toggle calls dataDisp without
            ' running startEndCheck first.
            If dataDisp() <> True Then
                errProc("frmSeikyu-chkSort_Click", "検索処理に失敗しました。")
            End If
        Catch ex As Exception
            errProc("frmSeikyu-chkSort_Click", ex.ToString)
        End Try
    End Sub
    '********************************************************************************
    '　機能　：検索処理
    '	関数名：toolstripSearch_Click
    '	引数　：sender As System.Object	:オブジェクト
    '		  ：e As System.EventArgs		:イベントハンドラ
    '	戻り値：無し
    '	備考　：
    '********************************************************************************
    Private Sub toolstripSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strMsg As String = Nothing
        Try
            ' This uses the same pre-check as chkTanto_Click; only a passing check moves focus and
            ' searches.
            strMsg = startEndCheck()
            If strMsg = Nothing Then
                'フォーカスを合わせておく
                If seiPage.SelectedIndex = 0 Then
                    seiView.Focus()
                ElseIf seiPage.SelectedIndex = 1 Then
                    seikyu_header.Focus()
                ElseIf seiPage.SelectedIndex = 2 Then
                    nyuView.Focus()
                Else
                    sei_r_header.Focus()
                End If
                'データ取得
                If dataDisp() <> True Then
                    errProc("frmSeikyu-toolstripSearch_Click", "検索処理に失敗しました。")
                End If
            Else
                MsgBox(strMsg, MsgBoxStyle.Exclamation, "請求書")
            End If
        Catch ex As Exception
            errProc("frmSeikyu-toolstripSearch_Click", ex.ToString)
        End Try
    End Sub
    '***************************************************************
    '　機能　：印刷する時の処理
    '	関数名：toolstripPrintPut_Click
    '	引数　：sender As System.Object
    '	　　　　e As System.EventArgs
    '	戻り値：無し
    '	備考　：
    '*****************************************************************
    Private Sub toolstripPrintPut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The titles are indexed by seiPage.SelectedIndex, so the array order must match the tab
        ' order. An index outside 0 to 3 throws and ends in the Catch below.
        Dim strInfo As String() = {"請求一覧表", "請求書", "入金予定表", "例外請求書"}
        Dim strMsg As String = Nothing
        Try
            ' The Yes/No result is stored in a String and compared with MsgBoxResult.Yes; Option
            ' Strict Off lets this conversion happen implicitly.
            strMsg = MsgBox(strInfo(Me.seiPage.SelectedIndex) & "印刷を開始します", MsgBoxStyle.Information Or MsgBoxStyle.YesNo, "請求書")
            If strMsg = MsgBoxResult.Yes Then
                '請求書・例外請求書以外なら
                If Not ((Me.seiPage.SelectedIndex = 1) Or (Me.seiPage.SelectedIndex = 3)) Then
                    '印刷用文書設定
                    If intPrint() Then
                        ' The tab title becomes the document name shown while the job prints.
                        prtDoc.DocumentName = strInfo(Me.seiPage.SelectedIndex)
                        '印刷用文書印刷実行
                        prtDoc.Print()
                    Else
                        errProc("frmSeikyu-toolstripPrintPut_Click,", "印刷初期設定に失敗しました")
                    End If
                Else
                    If Me.seiPage.SelectedIndex = 1 Then
                        ' The False argument selects printing, and the preview handler passes True
                        ' to the same routines. SeikyuReiPrint gets no list, while SeikyuPrint
                        ' receives FT10ArrayList.
                        If SeikyuPrint(FT10ArrayList, False) = False Then
                            errProc("frmSeikyu-toolstripPrintPut_Click,", "請求書印刷に失敗しました")
                        End If
                    Else
                        If SeikyuReiPrint(False) = False Then
                            errProc("frmSeikyu-toolstripPrintPut_Click,", "例外請求書印刷に失敗しました")
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
            errProc("frmSeikyu-toolstripPrintPut_Click", ex.ToString)
        End Try
    End Sub
    '******************************************************************************
    '　機能　：印刷プレビュー押下処理
    '	関数名：toolstripPrintPreView_Click
    '	引数　：sender As System.Object
    '	　　　　e As System.EventArgs
    '	戻り値：無し
    '	備考　：
    '******************************************************************************
    Private Sub toolstripPrintPreView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strInfo As String() = {"請求一覧表", "請求書", "入金予定表", "例外請求書"}
        Dim strMsg As String = Nothing
        Try
            ' The tab-to-title mapping and Yes/No confirmation are the same as in printing, so
            ' preview and print show the same title for a tab.
            strMsg = MsgBox(strInfo(Me.seiPage.SelectedIndex) & "プレビューを開始します", MsgBoxStyle.Information Or MsgBoxStyle.YesNo, "請求書")
            If strMsg = MsgBoxResult.Yes Then
                ' Comparison binds tighter than Or, so this test reads as tab 1 or tab 3, the same
                ' split as in printing.
                If (Me.seiPage.SelectedIndex = 1) Or (Me.seiPage.SelectedIndex = 3) = True Then
                    Dim reStr As Boolean = True
                    If Me.seiPage.SelectedIndex = 1 Then
                        If SeikyuPrint(FT10ArrayList, True) = False Then
                            errProc("frmSeikyu-toolstripPrintPreView_Click", "請求書プレビューに失敗しました")
                        End If
                    Else
                        If SeikyuReiPrint(True) = False Then
                            errProc("frmSeikyu-toolstripPrintPreView_Click", "例外請求書プレビューに失敗しました")
                        End If
                    End If

                Else
                    If intPrint() Then
                        ' intPrint prepares prtDoc, and prtView is shown as an MDI child of
                        ' MellaVex, the same document that printing would send.
                        prtDoc.DocumentName = strInfo(Me.seiPage.SelectedIndex)
                        ' Show opens prtView non-modally, so this handler returns while the
                        ' preview stays open.
                        With prtView
                            .MdiParent = MellaVex
                            .Show()
                        End With

                    Else
                        errProc("frmSeikyu-toolstripPrintPreView_Click,", "印刷初期設定に失敗しました")
                    End If
                End If
            End If
        Catch ex As Exception
            errProc("frmSeikyu-toolstripPrintPreView_Click", ex.ToString)
        End Try
    End Sub
    '******************************************************************
    '	機能　：エクセル出力押下機能
    '	関数名：toolstripExcel_Click
    '	引数　：sender As System.Object
    '	　　　　e As System.EventArgs
    '	戻り値：無し
    '	備考　：
    '******************************************************************
    Private Sub toolstripExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim strInfo As String() = {"請求一覧表", "請求書", "入金予定表", "例外請求書"}
        Dim reTval As Boolean
        Dim strMsg As String = Nothing
        Try
            strMsg = MsgBox(strInfo(Me.seiPage.SelectedIndex) & "をエクセルに出力します", MsgBoxStyle.Information Or MsgBoxStyle.YesNo, "請求書")
            If strMsg = MsgBoxResult.Yes Then
                ' GetDispData runs before every export, whatever the tab, and each exporter below
                ' then receives FT10ArrayList.
                reTval = GetDispData()
                ' The tab index picks the exporter: 0 is seiExcel, 1 SeikyuExcel, 2 NyukinExcel,
                ' and any other index SeikyuReiExcel. A False result gets an error message for
                ' that report.
                If Me.seiPage.SelectedIndex = 0 Then
                    If seiExcel(FT10ArrayList) = False Then
                        errProc("frmSeikyu-toolstripExcel_Click", "請求一覧表作成に失敗しました")
                    End If
                ElseIf Me.seiPage.SelectedIndex = 1 Then
                    '請求書
                    If SeikyuExcel(FT10ArrayList) = False Then
                        errProc("frmSeikyu-toolstripExcel_Click", "請求書作成に失敗しました")
                    End If
                ElseIf Me.seiPage.SelectedIndex = 2 Then
                    '入金予定表
                    If NyukinExcel(FT10ArrayList) = False Then
                        errProc("frmSeikyu-toolstripExcel_Click", "入金予定表作成に失敗しました")
                    End If
                Else
                    '例外請求書
                    If SeikyuReiExcel(FT10ArrayList) = False Then
                        errProc("frmSeikyu-toolstripExcel_Click", "例外請求書作成に失敗しました")
                    End If
                End If
            End If


        Catch ex As Exception
            errProc("frmSeikyu-toolstripExcel_Click", ex.ToString)
        End Try
    End Sub
    '****************************************************************
    '	機能　：終了ボタン押下処理
    '	関数名：toolstripEnd_Click
    '	引数　：sender As System.Object
    '	　　　　e As System.EventArgs
    '	戻り値：無し
    '	備考　：
    '****************************************************************
    Private Sub toolstripEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Disposing the form closes it and releases its controls without asking for
            ' confirmation.
            MyClass.Dispose()
        Catch ex As Exception
            errProc("frmSeikyu-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub
    '****************************************************************
    '	機能　：請求ヘッダー表示イベント
    '	関数名：sei_header_Click
    '	引数　：sender As System.Object
    '	　　　　e As System.EventArgs
    '	戻り値：無し
    '	備考　：
    '****************************************************************
    Private Sub seikyu_header_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles seikyu_header.Click
        Dim targetItem As System.Windows.Forms.ListViewItem

        Try
            ' Only the first selected item is used, and its columns 3 and 5 decide whether details
            ' load. With no selection, the detail list is simply cleared.
            If seikyu_header.SelectedIndices.Count > 0 Then
                targetItem = seikyu_header.SelectedItems(0)
                ' CDbl parses the cell text, so text that is not a number throws and ends in the
                ' Catch. For example, column 3 "0" with column 5 "5" loads details, while "0" in
                ' both clears seikyu_meisai and resets its width to 695.
                If CDbl(targetItem.SubItems(3).Text) <> 0 Or CDbl(targetItem.SubItems(5).Text) <> 0 Then
                    If seikyuMeisaiDispFunc() = False Then
                        errProc("frmSeikyu-sei_header_Click", "請求明細表示に失敗しました")
                    End If
                Else
                    With seikyu_meisai
                        .Items.Clear()
                        .Width = 695
                    End With
                End If

            Else
                seikyu_meisai.Items.Clear()
            End If
        Catch ex As Exception
            errProc("frmSeikyu-seikyu_header_Click", ex.ToString)
        End Try
    End Sub
    '****************************************************************
    '	機能　：請求ヘッダー選択イベント
    '	関数名：seikyu_header_SelectedIndexChanged
    '	引数　：sender As System.Object
    '	　　　　e As System.EventArgs
    '	戻り値：無し
    '	備考　：
    '****************************************************************
    Private Sub seikyu_header_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles seikyu_header.SelectedIndexChanged
        Try
            ' This checks only column 5, not column 3 as the Click handler does. It does nothing
            ' when the selection becomes empty, so the detail rows already shown remain.
            If seikyu_header.SelectedIndices.Count > 0 Then
                Dim targetItem As System.Windows.Forms.ListViewItem = seikyu_header.SelectedItems(0)
                '行数が０より大きければ
                If CDbl(targetItem.SubItems(5).Text) <> 0 Then
                    '合計金額が０じゃなければ
                    If seikyuMeisaiDispFunc() = False Then
                        errProc("frmSeikyu-seikyu_header_SelectedIndexChanged", "請求明細表示に失敗しました")
                    End If
                Else
                    seikyu_meisai.Items.Clear()
                End If
            End If
        Catch ex As Exception
            errProc("frmSeikyu-seikyu_header_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub
    '****************************************************************
    '	機能　：例外請求書選択イベント
    '	関数名：sei_r_header_SelectedIndexChanged
    '	引数　：sender As System.Object
    '	　　　　e As System.EventArgs
    '	戻り値：無し
    '	備考　：
    '****************************************************************
    Private Sub sei_r_header_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sei_r_header.SelectedIndexChanged
        Try

            ' The same rule as seikyu_header_SelectedIndexChanged applies to the exception-invoice
            ' lists: a nonzero column 5 loads rows through seikyuReiMeisaiDispFunc, and zero
            ' clears sei_r_meisai.
            If sei_r_header.SelectedIndices.Count > 0 Then
                Dim targetItem As System.Windows.Forms.ListViewItem = sei_r_header.SelectedItems(0)
                '行数が０より大きければ
                If CDbl(targetItem.SubItems(5).Text) <> 0 Then
                    '合計金額が０じゃなければ
                    If seikyuReiMeisaiDispFunc() = False Then
                        errProc("frmSeikyu-sei_r_header_SelectedIndexChanged", "請求明細表示に失敗しました")
                    End If
                Else
                    sei_r_meisai.Items.Clear()
                End If
            End If
        Catch ex As Exception
            errProc("frmSeikyu-sei_r_header_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub
    '****************************************************************
    '	機能　：例外請求書チェック処理(チェックがついているもの)コピー
    '	関数名：sei_r_header_ItemChecked
    '	引数　：sender As System.Object
    '	　　　　e As System.EventArgs
    '	戻り値：無し
    '	備考　：
    '****************************************************************
    Private Sub sei_r_header_ItemChecked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles sei_r_header.ItemChecked
        Try
            ' Print, Excel and chkCopy follow the checked count of sei_r_header. Checking the
            ' first row enables all three, and unchecking the last disables them, so output needs
            ' at least one checked exception invoice.
            If sei_r_header.CheckedItems.Count >= 1 Then
                toolStripDropDownPrint.Enabled = True
                toolStripItemExcel.Enabled = True
                chkCopy.Enabled = True
            Else
                toolStripDropDownPrint.Enabled = False
                toolStripItemExcel.Enabled = False
                chkCopy.Enabled = False
            End If

        Catch ex As Exception
            errProc("frmSeikyu-sei_r_header_ItemChecked", ex.ToString)
        End Try

    End Sub
#End Region
End Class
