' Handles the toolbar and tab actions of a per-staff sales form: search, print, preview, Excel
' export, close and the select-all checkbox. A search runs dataDisp, which calls GetDispData to
' load the staff rows into FS41ArrayList through FETCHCLS.tanSet. uriData then works out the
' period from the year and month combo boxes, fetches sales detail rows into FS50ArrayList, and
' has tanUriDataSum fold them into each staff row before targets are attached. The selected tab
' (tanPage.SelectedIndex 0, 1 or 2) chooses the list view, the report title and the Excel routine.
' FS41ArrayList is the shared state that printing, export and chkAll_Click read after a search has
' filled it.
Option Explicit On
Imports System.Runtime.InteropServices
Imports System.Data.OleDb

Partial Public Class frmUriTanto
    Inherits System.Windows.Forms.Form

#Region "メンバー変数"

#End Region

#Region "検索"
    ''' <summary>
    ''' Runs a search for the active tab. Any exception thrown from dataDisp or the helpers beneath
    ''' it lands in this Catch and is reported through errProc instead of escaping the click event.
    ''' </summary>
    Private Sub toolstripSearch_Click(ByVal sender As Object, _
                               ByVal e As System.EventArgs)
        Try
            If Not dataDisp() Then
                errProc("frmUriTanto-toolstripSearch_Click", "検索処理に失敗しました。")
            End If
        Catch ex As Exception
            errProc("frmUriTanto-toolstripSearch_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "印刷"
    Private Sub toolstripDropDownPrintPut_Click(ByVal sender As Object, _
                                        ByVal e As EventArgs)
        ' The three titles line up with tab indexes 0, 1 and 2, so ans(tanPage.SelectedIndex)
        ' names the report for the visible tab, while the message box caption always uses ans(0).
        Dim ans(2) As String

        ans(0) = "担当者売上管理表"
        ans(1) = "担当者別得意先内訳表"
        ans(2) = "担当者別商品内訳表"
        Dim rtn As String = Nothing

        Try
            rtn = MsgBox(ans(tanPage.SelectedIndex) & "印刷を開始します", _
                       MsgBoxStyle.YesNo + vbInformation, ans(0))

            If rtn = vbYes Then
                ' intPrint must succeed before prtDoc is used. The document name comes from the
                ' same title array, so the print job carries the active report's name.
                If intPrint() Then

                    prtDoc.DocumentName = ans(tanPage.SelectedIndex)
                    prtDoc.Print()
                Else
                    errProc("frmUriTannto-toolstripDropDownPrintPut_Click,", "印刷初期設定に失敗しました")
                End If
            End If
        Catch ex As Exception
            errProc("frmUriTanto-toolstripDropDownPrintPut_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripDropDownPrintPreView_Click(ByVal sender As Object, _
                                        ByVal e As EventArgs)
        Dim ans(2) As String

        ans(0) = "担当者売上管理表"
        ans(1) = "担当者別得意先内訳表"
        ans(2) = "担当者別商品内訳表"
        Dim rtn As String = Nothing

        Try
            rtn = MsgBox(ans(tanPage.SelectedIndex) & "プレビューを開始します", _
                       MsgBoxStyle.YesNo + vbInformation, ans(0))

            If rtn = vbYes Then
                If intPrint() Then

                    prtDoc.DocumentName = ans(tanPage.SelectedIndex)
                    ' Instead of printing, the preview form is opened as an MDI child of MellaVex
                    ' once intPrint has prepared prtDoc.
                    With prtView
                        .MdiParent = MellaVex
                        .Show()
                    End With
                Else
                    errProc("frmUriTanto-toolstripDropDownPrintPreView_Click,", "印刷初期設定に失敗しました")
                End If
            End If
        Catch ex As Exception
            errProc("frmUriTanto-toolstripDropDownPrintPreView_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "Excel出力"
    Private Sub toolstripItemExcel_Click(ByVal sender As Object, _
                                      ByVal e As EventArgs)

        Dim ans(2) As String

        ans(0) = "担当者売上管理表"
        ans(1) = "担当者別得意先内訳表"
        ans(2) = "担当者別商品内訳表"
        Dim rtn As String = Nothing

        Try
            rtn = MsgBox(ans(tanPage.SelectedIndex) & "をエクセルに出力します", _
                       MsgBoxStyle.YesNo + vbInformation, ans(0))

            If rtn = vbYes Then
                ' Each tab has its own export routine, but all of them take the same
                ' FS41ArrayList. Export therefore reflects whatever the last search left there,
                ' and on tab 0 that list includes the appended total row.
                If tanPage.SelectedIndex = 0 Then
                    If Not tanExcel(FS41ArrayList) Then
                        errProc("frmUriTanto-toolstripItemExcel_Click", "担当者別売上管理表作成に失敗しました")
                    End If
                ElseIf tanPage.SelectedIndex = 1 Then
                    If Not tanTkExcel(FS41ArrayList) Then
                        errProc("frmUriTanto-toolstripItemExcel_Click", "得意先別売上内訳表作成に失敗しました")
                    End If
                ElseIf tanPage.SelectedIndex = 2 Then

                    If Not tanSyExcel(FS41ArrayList) Then
                        errProc("frmUriTanto-toolstripItemExcel_Click", "商品別売上内訳表作成に失敗しました")
                    End If

                End If

            End If
        Catch ex As Exception
            errProc("frmUriTanto-toolstripItemExcel_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "終了"
    Private Sub toolstripEnd_Click(ByVal sender As Object, _
                                ByVal e As System.EventArgs)
        Try
            ' Disposing the form closes it and releases its controls; nothing is written out
            ' first.
            Me.Dispose()
        Catch ex As Exception
            errProc("frmUriTanto-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "全選択チェックボックスのデータ若しくは非チェック"
    Private Sub chkAll_Click(ByVal sender As Object, _
                              ByVal e As EventArgs) Handles chkAll.Click

        Dim cnt As Integer = 0
        Try
            If Me.tanPage.SelectedIndex = 1 Then
                If chkAll.Checked = True Then   'チェックがある場合
                    ' On tab 1 the rows of tk_header are paired with FS41ArrayList by position.
                    ' Item cnt is checked only when staff row cnt had at least one matched sales
                    ' detail (tanDataCnt not zero), so rows without data stay unchecked.
                    For cnt = 0 To (tk_header.Items.Count - 1)
                        If FS41ArrayList(cnt).tanDataCnt <> 0 Then
                            tk_header.Items(cnt).Checked = True
                        End If
                    Next
                Else    '無い
                    ' Clearing the box unchecks every row, whatever its data count.
                    For cnt = 0 To (tk_header.Items.Count - 1)
                        tk_header.Items(cnt).Checked = False
                    Next
                End If
            Else
                ' Every tab other than 1 uses sy_header, with the same positional pairing against
                ' FS41ArrayList.
                If chkAll.Checked = True Then   'チェックがある場合
                    For cnt = 0 To (sy_header.Items.Count - 1)
                        If FS41ArrayList(cnt).tanDataCnt <> 0 Then
                            sy_header.Items(cnt).Checked = True
                        End If
                    Next
                Else    '無い
                    For cnt = 0 To (sy_header.Items.Count - 1)
                        sy_header.Items(cnt).Checked = False
                    Next
                End If

            End If
        Catch ex As Exception
            errProc("frmUriTanto-chkAll_Click", ex.ToString)
        End Try
    End Sub

#End Region

    'データ表示
    Private Function dataDisp() As Boolean
        ' GetDispData loads and aggregates the data, then tanDispFunc, tk_DispFunc or sy_DispFunc
        ' renders FS41ArrayList for the active tab. When GetDispData returns False, print and
        ' Excel are disabled and the list is emptied so stale rows cannot be output. Only the tab
        ' 0 branch re-enables print and Excel; tabs 1 and 2 enable chkAll instead and leave those
        ' toolbar items as they were.
        Try
            '担当者別
            If Me.tanPage.SelectedIndex = 0 Then
                If GetDispData() Then

                    If tanDispFunc(FS41ArrayList) Then
                        Me.tanView.Focus()
                    Else
                        errProc("frmUriTanto-dataDisp", "データ表示に失敗しました。")
                    End If
                    ' These are enabled whenever data was retrieved, even if tanDispFunc reported
                    ' a display failure.
                    Me.toolStripDropDownPrint.Enabled = True
                    Me.toolStripItemExcel.Enabled = True
                Else
                    Me.toolStripDropDownPrint.Enabled = False
                    Me.toolStripItemExcel.Enabled = False
                    tanView.Items.Clear()
                End If
            ElseIf Me.tanPage.SelectedIndex = 1 Then
                If GetDispData() Then
                    If tk_DispFunc(FS41ArrayList) Then
                        Me.chkAll.Enabled = True
                        Me.tk_header.Focus()
                    Else
                        errProc("frmUriTanto-dataDisp", "データ表示に失敗しました。")

                    End If
                Else
                    Me.toolStripDropDownPrint.Enabled = False
                    Me.toolStripItemExcel.Enabled = False

                    tk_header.Items.Clear()
                End If
            Else
                If GetDispData() Then
                    If sy_DispFunc(FS41ArrayList) Then
                        Me.chkAll.Enabled = True
                        Me.sy_header.Focus()
                    Else
                        errProc("frmUriTanto-dataDisp", "データ表示に失敗しました。")

                    End If
                Else
                    Me.toolStripDropDownPrint.Enabled = False
                    Me.toolStripItemExcel.Enabled = False

                    sy_header.Items.Clear()
                End If
            End If
            ' Returns True whenever no exception occurs. Failures inside are reported with
            ' errProc, and the caller only sees thrown exceptions.
            Return True
        Catch ex As Exception
            ' Rethrows so that the click handler's errProc reports the full exception text.
            Throw
        End Try
    End Function

#Region "選択された期間取得"

    'コンボボックスから取得した日付を返す
    Private Function selDate() As String
        ' Joins the year combo text, sMark and the month combo text into one string and converts
        ' it with cnvSeireki. The result is the month that uriData and tanUriDataSum turn into
        ' date ranges.
        Dim wkDate As String

        wkDate = cmbNen.Text & sMark
        wkDate = wkDate & cmbMonth.Text
        'セット年月を数値に変換

        selDate = cnvSeireki(wkDate)

    End Function

#End Region

#Region "データディスプレイ"
    'データを取得
    Private Function GetDispData() As Boolean

        ' Loads the staff rows, fills in their sales figures and targets, and on tab 0 appends a
        ' grand-total row. Returns False when tanSet fails or blnTanPrt returns False, which makes
        ' dataDisp disable output and clear the view.
        Dim sql As String = Nothing
        Dim cnt As Integer = 0
        Dim wkMuri(3) As Long
        Dim wkMmuri(3) As Long
        Dim wkTotal As FETCHCLS.Tanto
        Try

            '検索中...のカーソル
            Cursor.Current = Cursors.WaitCursor

            '担当者売上得意先データ取得SQL文作成
            sql = "select FS41010,"
            sql = sql & "FS41030 from FS41"

            ' Only FS41010 and FS41030 are selected, and FETCHCLS.tanSet turns the result into the
            ' FS41ArrayList entries that the later steps add amounts to.
            If FETCHCLS.tanSet(sql, FS41ArrayList) Then

                '売上データ取得
                If uriData() Then

                    '利益計算表示について
                    If blnTanPrt(FS41ArrayList) Then

                        '売上管理編集
                        If tanUriEdit(FS41ArrayList) Then

                            ' Sums eight fields over all staff rows into two Long arrays. wkMuri
                            ' holds tanMuri, tanMara, tanRuri and tanRara, and wkMmuri holds
                            ' tanMmuri, tanMmara, tanRruri and tanRrara. For example, rows with
                            ' tanMuri 1000 and -200 give wkMuri(0) = 800.
                            For cnt = 0 To (FS41ArrayList.Count - 1)
                                If FS41ArrayList(cnt).tanDataCnt <> 0 Then
                                    GetDispData = True
                                End If
                                wkMuri(0) += FS41ArrayList(cnt).tanMuri
                                wkMuri(1) += FS41ArrayList(cnt).tanMara
                                wkMuri(2) += FS41ArrayList(cnt).tanRuri
                                wkMuri(3) += FS41ArrayList(cnt).tanRara

                                wkMmuri(0) += FS41ArrayList(cnt).tanMmuri
                                wkMmuri(1) += FS41ArrayList(cnt).tanMmara
                                wkMmuri(2) += FS41ArrayList(cnt).tanRruri
                                wkMmuri(3) += FS41ArrayList(cnt).tanRrara
                            Next

                            '担当者別売上管理表の時のみ、配列の一番 下に合計を追加・トータルを表示するために   
                            If Me.tanPage.SelectedIndex = 0 Then
                                ' The total row is added only for tab 0 and goes last, after the
                                ' sums are complete, so it is never counted into itself. Tabs 1
                                ' and 2 keep exactly one entry per staff row, which the positional
                                ' pairing in chkAll_Click relies on.
                                wkTotal = New FETCHCLS.Tanto
                                wkTotal.tanname = "◆◇　合計　◇◆"
                                wkTotal.tanMuri = wkMuri(0)
                                wkTotal.tanMara = wkMuri(1)
                                wkTotal.tanRuri = wkMuri(2)
                                wkTotal.tanRara = wkMuri(3)

                                wkTotal.tanMmuri = wkMmuri(0)
                                wkTotal.tanMmara = wkMmuri(1)
                                wkTotal.tanRruri = wkMmuri(2)
                                wkTotal.tanRrara = wkMmuri(3)

                                FS41ArrayList.Add(wkTotal)
                            End If

                        Else
                            errProc("frmUriTanto-GetDispData", "売上データ編集に失敗しました")
                        End If
                    Else        '売上に該当するデータがない場合
                        Return False
                    End If

                End If
            Else
                Return False
            End If
            ' Execution also reaches here when uriData returns False or when tanUriEdit fails
            ' after errProc, so the result is still True in those cases.
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "売上データ取得"
    ''' <summary>
    ''' Gets the period from the combo boxes via fromToEnd, builds the detail query with tanMeiSQL,
    ''' fetches sales details into FS50ArrayList, aggregates them into FS41ArrayList and then looks
    ''' up each staff member's target. A failing step is either reported or skipped, and the
    ''' function still returns True.
    ''' </summary>
    Private Function uriData() As Boolean
        Dim tanMei As String = Nothing
        Dim cnt As Integer = 0
        Dim mokArray As fromToDate = New fromToDate
        Try
            'コンボボックスから期間取得処理
            If fromToEnd(selDate(), mokArray, False) Then

                tanMei = tanMeiSQL(mokArray, Nothing)

                MellaVex.ToolStripStatusLabelInfo.Text() = "データを読込んでいます…"

                ' Refresh repaints the main window so the loading message is visible during the
                ' blocking fetch; the message is cleared again at the end.
                MellaVex.Refresh()


                '売上明細データを取得
                If FETCHCLS.fetchMei(tanMei, FS50ArrayList) Then

                    '担当者売上データ作成
                    If tanUriDataSum(FS41ArrayList, FS50ArrayList) Then

                        ' tanMokSet is called once per staff code with the whole list. A failure
                        ' for one code is reported, and the loop goes on to the next.
                        For cnt = 0 To (FS41ArrayList.Count - 1)
                            '担当者別目標取得処理
                            If Not tanMokSet(FS41ArrayList(cnt).tanCode, FS41ArrayList) Then
                                errProc("frmUriTanto-uriData", "担当者別目標取得に失敗しました")
                            End If
                        Next
                    Else
                        errProc("frmUriTanto-uriData", "売上管理データ集計に失敗しました")
                    End If
                End If
            End If

            MellaVex.ToolStripStatusLabelInfo.Text() = Nothing
            MellaVex.Refresh()
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

#Region "担当者売上集計処理"

    '----------------------------------------------
    'FS41062 対象データによって科目項目の 加減算処理
    '----------------------------------------------

    Private Function tanUriDataSum(ByRef FS41ArrayList As ArrayList, _
                                   ByRef FS50ArrayList As ArrayList) As Boolean

        ' Adds each fetched sales detail to the staff row whose tanCode equals its FS50080R;
        ' details with no matching row are skipped. FS50020R "1" adds the amounts and any other
        ' value subtracts them. FS50200R goes to tanMuri and tanRuri and FS50220R to tanMara and
        ' tanRara, but tanMuri and tanMara change only when FS50040R lies within mokArray.startDay
        ' to endDay. tanDataCnt rises by one per matched detail, whether inside the period or not.
        ' Example: a "1" detail of 1000 inside the period and a "2" detail of 300 outside it give
        ' tanMuri 1000, tanRuri 700 and tanDataCnt 2.
        Dim wkCodeList As ArrayList         '得意先コード格納用ListBox
        Dim mokArray As fromToDate = New fromToDate

        Dim tanIndex As Long
        Dim cnt As Long

        Try

            wkCodeList = New ArrayList

            '得意先コードを順に配列に格納していく処理
            tanIndex = 0
            cnt = 0

            '売上明細から期間取得設定 
            If fromToSet(selDate(), mokArray) Then

                '担当者売上データ処理用ListBoxに得意先コードを設定
                For cnt = 0 To (FS41ArrayList.Count - 1)
                    ' wkCodeList mirrors FS41ArrayList order, so the position IndexOf returns is
                    ' directly the staff row index. ArrayList.IndexOf compares with Equals, so
                    ' FS50080R must match tanCode in both type and value, and when codes are
                    ' duplicated only the first row receives data.
                    wkCodeList.Add(FS41ArrayList(cnt).tanCode)
                Next

                '売上データリストにて処理
                For cnt = 0 To (FS50ArrayList.Count - 1)
                    '特定の配列を取得
                    tanIndex = wkCodeList.IndexOf(FS50ArrayList(cnt).FS50080R)
                    '担当がいない場合はスキップ
                    If tanIndex = -1 Then
                    Else    '担当が配列の中にある場合の処理
                        '対象データの「掛返」を調べて、
                        '掛の時は得意先科目項目に+加算
                        '現金の時は得意先科目項目に-加算

                        'Cの場合
                        If FS50ArrayList(cnt).FS50020R = "1" Then
                            '指定の期間内であればデータ取得
                            If FS50ArrayList(cnt).FS50040R >= mokArray.startDay And _
                                FS50ArrayList(cnt).FS50040R <= mokArray.endDay Then

                                '掛返「1」　の場合　+
                                FS41ArrayList(tanIndex).tanMuri += _
                                    FS50ArrayList(cnt).FS50200R     '売上 
                                FS41ArrayList(tanIndex).tanMara += _
                                    FS50ArrayList(cnt).FS50220R      '原価
                            End If
                            '指定の期間外でも数量は足す
                            FS41ArrayList(tanIndex).tanRuri += _
                                FS50ArrayList(cnt).FS50200R      '売上 
                            FS41ArrayList(tanIndex).tanRara += _
                                FS50ArrayList(cnt).FS50220R     '原価

                        Else
                            '指定の期間内であればデータ取得
                            If FS50ArrayList(cnt).FS50040R >= mokArray.startDay And _
                                FS50ArrayList(cnt).FS50040R <= mokArray.endDay Then

                                '掛返「2」　の場合　-
                                FS41ArrayList(tanIndex).tanMuri -= _
                                    FS50ArrayList(cnt).FS50200R      '売上 
                                FS41ArrayList(tanIndex).tanMara -= _
                                    FS50ArrayList(cnt).FS50220R      '原価
                            End If
                            '指定の期間外でも数量は足す
                            FS41ArrayList(tanIndex).tanRuri -= _
                                FS50ArrayList(cnt).FS50200R      '売上 
                            FS41ArrayList(tanIndex).tanRara -= _
                                FS50ArrayList(cnt).FS50220R      '原価
                        End If
                        'データインデックススタートカウント
                        '新歓で条件にひっかかった担当者に置いて担当者データカウントを「1」にする
                        '担当者データカウントがある=該当月にデータがある
                        '画面表示の時使用
                        FS41ArrayList(tanIndex).tanDataCnt += 1
                    End If
                Next
            Else
                ' When the period cannot be built, no detail is added and the error is reported,
                ' yet the function still returns True.
                errProc("frmUriSyohin-tkUriDataSum", "集計日付範囲取得に失敗しました")
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region

End Class
