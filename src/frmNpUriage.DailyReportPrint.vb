' Prints two paginated daily sales reports, one per category and one per staff member, and handles
' double-click and hover events on the uriView and nyuView lists. Each print function lays out
' rows through prtProc and prtLine and calls its own header routine. It keeps its page number and
' next start index in Static variables and returns True when a page fills up, so the caller must
' call it again for the next page. It returns False, resetting those statics, once every entry is
' printed. The list handlers open the selected voucher through 伝票DispMain unless frmInpDen is
' visible, and keep the MellaVex status hint in step with the pointer.
Partial Public Class frmNpUriage
    Inherits System.Windows.Forms.Form

#Region "クラスモジュール変数定義 "

#End Region

#Region " 日報印刷処理"
    ''' <summary>
    ''' 分類別日報印刷処理
    ''' </summary>
    ''' <param name="npView">印刷対象クラス配列</param>
    ''' <returns>True:印字成功　False:印字失敗</returns>
    ''' <remarks></remarks>
    Private Function bunprintMei(ByRef npView As ArrayList) As Boolean
        ' Rows advance by 2 from 5, so entry k lands on row 5+2k and fits while that stays at or
        ' below 54. That gives entries 0 to 24, 25 per page; the 26th would be row 55 and ends the
        ' page.
        Dim intLineMei As Integer = 54           '最大明細行数
        Dim sngWork As Single = 0                '計算用ワーク
        ' Starts at 4 on every call, which makes the first entry of each call print the page
        ' header.
        Dim intMeiCnt As Long = 4                '印刷行位置
        ' Static, so it keeps counting across the calls of one print run and only goes back to 0
        ' after the last entry is printed.
        Static intPageNo As Integer = 0          '頁カウント数
        Static intNowCnt As Integer              '明細カウンタ
        ' Static index of the first entry for the next call: where the previous page stopped, or 0
        ' for a fresh run.
        Static pMeiStartPoint As Integer         '印刷開始位置

        Try
            '伝票クラス配列内部でループ
            Cursor.Current = Cursors.WaitCursor
            ' If npView is empty, no header is printed and control falls through to the reset,
            ' returning False.
            For intNowCnt = pMeiStartPoint To npView.Count - 1
                '--------------------------------------
                If intMeiCnt = 4 Then
                    intPageNo += 1                                            '頁カウンタイクリメント
                    Call bunheadPrint(intPageNo)                              '頁ヘッダー印字処理
                    intMeiCnt = 5
                End If

                ' Checked after the header so every page starts with one. The overflowing entry is
                ' not printed here but saved as the start point, and True tells the caller another
                ' page is needed.
                If intMeiCnt > intLineMei Then
                    pMeiStartPoint = intNowCnt
                    bunprintMei = True
                    Exit Function
                End If

                '明細印字処理
                prtProc(intMeiCnt, 30, npView(intNowCnt).viewCode)              '商品コード
                prtProc(intMeiCnt, 70, cvCharByte(npView(intNowCnt).viewName, 1, 20)) '商品名
                ' Width 11 with digit grouping, right aligned, e.g. 1234567 prints as "
                ' 1,234,567".
                prtProc(intMeiCnt, 290, String.Format("{0,11:###,###,##0}", npView(intNowCnt).viewdKin)) '売上
                prtProc(intMeiCnt, 410, String.Format("{0,11:###,###,##0}", npView(intNowCnt).viewdAra)) '粗利額
                ' Both values must be non-zero, which avoids dividing by zero; a zero margin would
                ' give 0 anyway. Example: margin 1200 on sales 10000 gives 12, printed as "
                ' 12.00".
                If npView(intNowCnt).viewdKin <> 0 And npView(intNowCnt).viewdAra <> 0 Then
                    sngWork = (npView(intNowCnt).viewdAra / npView(intNowCnt).viewdKin) * 100
                Else
                    sngWork = 0
                End If
                prtProc(intMeiCnt, 530, String.Format("{0,7:###0.00}", sngWork))   '粗利率
                ' The second block repeats the day columns with the month-to-date figures.
                prtProc(intMeiCnt, 620, String.Format("{0,11:###,###,##0}", npView(intNowCnt).viewmKin)) '売上
                prtProc(intMeiCnt, 740, String.Format("{0,11:###,###,##0}", npView(intNowCnt).viewmAra)) '粗利額
                If npView(intNowCnt).viewmKin <> 0 And npView(intNowCnt).viewmAra <> 0 Then
                    sngWork = (npView(intNowCnt).viewmAra / npView(intNowCnt).viewmKin) * 100
                Else
                    sngWork = 0
                End If
                prtProc(intMeiCnt, 850, String.Format("{0,7:###0.00}", sngWork))   '粗利率

                ' Each entry takes two row units, leaving a gap between entries.
                intMeiCnt += 2
                '--------------------------------------
            Next
            Cursor.Current = Cursors.Default                                      'cursor元に戻す

            ' Reset only after the last entry, so the next run starts again at entry 0 and page 1.
            pMeiStartPoint = 0
            intPageNo = 0

            Cursor.Current = Cursors.Default

            ' False tells the caller no further page is needed.
            bunprintMei = False
        Catch ex As Exception
            ' The Static start point and page number keep whatever values they had when the
            ' exception occurred.
            Throw
        End Try
    End Function

    '------------------------------------------
    ' 分類別頁ヘッダー印刷
    '------------------------------------------
    Private Sub bunheadPrint(ByVal intPageNo As Integer)
        ' Fills rows 2 to 4 with the date from the year, month and day combo boxes, the title,
        ' page number, creation date and column captions. It then draws a rule on row 5 from x 20
        ' to 920; the caller sets the first detail row to 5 afterwards.
        Try
            '頁ヘッダー印字処理
            prtProc(2, 20, cmbNen.Text & "年" & cmbMonth.Text & "月" & cmbDay.Text & "日") '"YYYY年MM月DD日"
            prtProc(2, 410, "≪　分類別売上日報　≫")
            prtProc(2, 850, "Page. " & String.Format("{0,2:#0}", intPageNo))
            prtProc(3, 20, Date.Today & "作成")
            prtProc(3, 400, "【日報】")
            prtProc(3, 730, "【月報】")
            prtProc(4, 20, "ｺｰﾄﾞ")
            prtProc(4, 70, "分類名")
            prtProc(4, 350, "売上")
            prtProc(4, 470, "粗利")
            prtProc(4, 540, "粗利率")
            prtProc(4, 680, "売上")
            prtProc(4, 800, "粗利")
            prtProc(4, 860, "粗利率")
            prtLine(5, 20, 920)
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "担当者別印刷処理"
    ''' <summary>
    ''' 担当者別日報印刷処理
    ''' </summary>
    ''' <param name="npView">印刷対象クラス配列</param>
    ''' <returns>True:印字成功　False:印字失敗</returns>
    ''' <remarks></remarks>
    Private Function tanprintMei(ByRef npView As ArrayList) As Boolean
        ' Each entry takes three row units (two printed lines and a gap), so entry k lands on row
        ' 5+3k and fits while that is at most 54: entries 0 to 16, 17 per page.
        Dim intLineMei As Integer = 54           '最大明細行数
        Dim sngWork As Single = 0                '計算用ワーク
        Dim lngWork As Long = 0                  '計算用ワーク
        Dim intMeiCnt As Long = 4                '印刷行位置
        ' Static like the category report: it survives between page calls and is reset only after
        ' the last entry.
        Static intPageNo As Integer = 0          '頁カウント数
        Static intNowCnt As Integer              '現在カウンタ
        ' Where the previous call stopped; 0 on a fresh run.
        Static pMeiStartPoint As Integer         '印刷開始位置

        Try
            '伝票クラス配列内部でループ
            Cursor.Current = Cursors.WaitCursor
            For intNowCnt = pMeiStartPoint To npView.Count - 1
                '--------------------------------------
                If intMeiCnt = 4 Then
                    intPageNo += 1                                            '頁カウンタイクリメント
                    Call tanheadPrint(intPageNo)                              '頁ヘッダー印字処理
                    intMeiCnt = 5
                End If

                ' Same page break rule as the category report: the entry that does not fit becomes
                ' the next start point and True is returned.
                If intMeiCnt > intLineMei Then
                    pMeiStartPoint = intNowCnt
                    tanprintMei = True
                    Exit Function
                End If

                '明細印字処理
                prtProc(intMeiCnt, 30, npView(intNowCnt).viewCode)                  '担当者コード
                prtProc(intMeiCnt, 70, cvCharByte(npView(intNowCnt).viewName, 1, 10)) '担当者名
                ' The first line of an entry holds the day figures, followed by the monthly
                ' targets from x 560.
                prtProc(intMeiCnt, 180, "日報")
                prtProc(intMeiCnt, 240, String.Format("{0,11:###,###,##0}", npView(intNowCnt).viewdKin)) '売上
                prtProc(intMeiCnt, 360, String.Format("{0,11:###,###,##0}", npView(intNowCnt).viewdAra)) '粗利額
                If npView(intNowCnt).viewdKin <> 0 And npView(intNowCnt).viewdAra <> 0 Then
                    sngWork = (npView(intNowCnt).viewdAra / npView(intNowCnt).viewdKin) * 100
                Else
                    sngWork = 0
                End If
                prtProc(intMeiCnt, 480, String.Format("{0,7:###0.00}", sngWork))   '粗利率
                prtProc(intMeiCnt, 560, "目標")
                prtProc(intMeiCnt, 620, String.Format("{0,11:###,###,##0}", npView(intNowCnt).viewmkKin)) '売上目標
                prtProc(intMeiCnt, 740, String.Format("{0,11:###,###,##0}", npView(intNowCnt).viewmkAra)) '粗利目標
                ' The target margin rate uses the same zero guard as the actual rates.
                If npView(intNowCnt).viewmkKin <> 0 And npView(intNowCnt).viewmkAra <> 0 Then
                    sngWork = (npView(intNowCnt).viewmkAra / npView(intNowCnt).viewmkKin) * 100
                Else
                    sngWork = 0
                End If
                prtProc(intMeiCnt, 860, String.Format("{0,7:###0.00}", sngWork))   '粗利率目標

                ' The second line, one row lower, holds the month-to-date figures, followed by the
                ' difference from target and the achievement rates.
                prtProc(intMeiCnt + 1, 180, "月報")
                prtProc(intMeiCnt + 1, 240, String.Format("{0,11:###,###,##0}", npView(intNowCnt).viewmKin))   '売上
                prtProc(intMeiCnt + 1, 360, String.Format("{0,11:###,###,##0}", npView(intNowCnt).viewmAra))   '粗利額
                If npView(intNowCnt).viewmKin <> 0 And npView(intNowCnt).viewmAra <> 0 Then
                    sngWork = (npView(intNowCnt).viewmAra / npView(intNowCnt).viewmKin) * 100
                Else
                    sngWork = 0
                End If
                prtProc(intMeiCnt + 1, 480, String.Format("{0,7:###0.00}", sngWork))          '粗利率
                prtProc(intMeiCnt + 1, 560, "差額")
                ' Actual minus target, negative when below target, e.g. 900000 against 1000000
                ' prints "   -100,000".
                lngWork = npView(intNowCnt).viewmKin - npView(intNowCnt).viewmkKin            '売上差額
                prtProc(intMeiCnt + 1, 620, String.Format("{0,11:###,###,##0}", lngWork))
                lngWork = npView(intNowCnt).viewmAra - npView(intNowCnt).viewmkAra            '粗利差額
                prtProc(intMeiCnt + 1, 740, String.Format("{0,11:###,###,##0}", lngWork))
                ' Achievement is actual divided by target times 100, so 1100000 against a 1000000
                ' target prints " 110.00". A zero actual or zero target prints 0.
                If npView(intNowCnt).viewmKin <> 0 And npView(intNowCnt).viewmkKin <> 0 Then   '売上達成率
                    sngWork = (npView(intNowCnt).viewmKin / npView(intNowCnt).viewmkKin) * 100
                Else
                    sngWork = 0
                End If
                prtProc(intMeiCnt + 1, 950, String.Format("{0,7:###0.00}", sngWork))     '売上達成率
                If npView(intNowCnt).viewmAra <> 0 And npView(intNowCnt).viewmkAra <> 0 Then '粗利達成率
                    sngWork = (npView(intNowCnt).viewmAra / npView(intNowCnt).viewmkAra) * 100
                Else
                    sngWork = 0
                End If
                prtProc(intMeiCnt + 1, 1040, String.Format("{0,7:###0.00}", sngWork))     '粗利達成率
                ' Three units per entry keep a blank row between the two-line entries.
                intMeiCnt += 3
                '--------------------------------------
            Next

            Cursor.Current = Cursors.Default                                      'cursor元に戻す

            pMeiStartPoint = 0
            intPageNo = 0

            Cursor.Current = Cursors.Default
            tanprintMei = False
        Catch ex As Exception
            Throw
        End Try
    End Function

    '------------------------------------------
    '担当者別日報頁ヘッダー印刷
    '------------------------------------------
    Private Sub tanheadPrint(ByVal intPageNo As Integer)
        ' Same layout as the category header, but it adds achievement captions at 940 and 1030,
        ' moves the page number to x 1030 and extends the rule to x 1100 to cover the wider detail
        ' rows.
        Try
            '頁ヘッダー印字処理
            prtProc(2, 20, cmbNen.Text & "年" & cmbMonth.Text & "月" & cmbDay.Text & "日") '"YYYY年MM月DD日"
            prtProc(2, 410, "≪　担当者別売上日報　≫")
            prtProc(2, 1030, "Page. " & String.Format("{0,2:#0}", intPageNo))
            prtProc(3, 20, Date.Today & "作成")
            prtProc(4, 20, "ｺｰﾄﾞ")
            prtProc(4, 70, "担当者名")
            prtProc(4, 300, "売上")
            prtProc(4, 420, "粗利")
            prtProc(4, 490, "粗利率")
            prtProc(4, 680, "売上")
            prtProc(4, 800, "粗利")
            prtProc(4, 870, "粗利率")
            prtProc(4, 940, "売上達成")
            prtProc(4, 1030, "粗利達成")
            prtLine(5, 20, 1100)
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region

#Region "日報イベント処理"
    ''' <summary>
    ''' Opens the voucher behind the double-clicked uriView row, unless the voucher input form is
    ''' already showing.
    ''' </summary>
    Private Sub uriView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles uriView.DoubleClick
        Dim strYoBi As String = Nothing   '予備項目
        Dim strError As String = Nothing  'Function戻り値
        Dim intIdx As Integer = 0         'リストビューで選ばれたINDEX
        Dim lvDtl As New ListViewItem     'リストビューのローカル変数宣言

        Try
            If uriView.SelectedItems.Count > 0 Then              'cnt check
                'クラス取得
                If frmInpDen.Visible Then                        '伝票入力表示中？
                    MsgBox("伝票入力フォーム起動中の為表示できません", MsgBoxStyle.Exclamation, "売上日報")
                Else
                    lvDtl = uriView.SelectedItems.Item(0) 'Set Selected ListViewItem
                    ' In VB a string compared with Nothing is treated like an empty string, so
                    ' rows whose fifth column is empty are ignored.
                    If lvDtl.SubItems(4).Text <> Nothing Then
                        ' The row position is used directly as the index into FS50Edit, so the
                        ' list rows must stay in the same order as FS50Edit.
                        intIdx = CInt(uriView.SelectedItems.Item(0).Index.ToString) 'Get index of ListViewItem
                        ' "0" is passed for uriView and "1" for nyuView.
                        strYoBi = "0"
                        ' CLng throws on a non-numeric FS50050R; that exception reaches the Catch
                        ' and errProc.
                        strError = 伝票DispMain(CLng(FS50Edit(intIdx).FS50050R), strYoBi)
                        ' A Nothing or empty return means success; any other text is an error
                        ' message handed to errProc.
                        If strError = Nothing Then
                        Else
                            Call errProc("frmNpUriage-uriView_DoubleClick", strError)
                            Exit Sub
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call errProc("frmNpUriage-uriView_DoubleClick", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same flow as uriView_DoubleClick, but it checks the third column of nyuView and passes "1".
    ''' </summary>
    Private Sub nyuView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles nyuView.DoubleClick
        Dim strYoBi As String = Nothing   '予備項目
        Dim strError As String = Nothing  'Function戻り値
        Dim intIdx As Integer = 0         'リストビューで選ばれたINDEX
        Dim lvDtl As New ListViewItem     'リストビューのローカル変数宣言

        Try
            If nyuView.SelectedItems.Count > 0 Then              'cnt check
                'クラス取得
                If frmInpDen.Visible Then                        '伝票入力表示中？
                    MsgBox("伝票入力フォーム起動中の為表示できません", MsgBoxStyle.Exclamation, "売上日報")
                Else
                    lvDtl = nyuView.SelectedItems.Item(0) 'Set Selected ListViewItem
                    If lvDtl.SubItems(2).Text <> Nothing Then
                        intIdx = CInt(nyuView.SelectedItems.Item(0).Index.ToString) 'Get index of ListViewItem
                        strYoBi = "1"
                        ' nyuView rows index the same FS50Edit array, so their order must also
                        ' match it.
                        strError = 伝票DispMain(CLng(FS50Edit(intIdx).FS50050R), strYoBi)
                        If strError = Nothing Then
                        Else
                            Call errProc("frmNpUriage-nyuView_DoubleClick", strError)
                            Exit Sub
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Call errProc("frmNpUriage-nyuView_DoubleClick", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the double-click hint only when the selected row's fifth column has text, and clears
    ''' it otherwise. With no selection the label is left unchanged.
    ''' </summary>
    Private Sub uriView_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles uriView.MouseDown
        Dim lvDtl As New ListViewItem     'リストビューのローカル変数宣言
        Try
            If uriView.SelectedItems.Count > 0 Then              'cnt check
                lvDtl = uriView.SelectedItems.Item(0)
                If lvDtl.SubItems(4).Text <> Nothing Then
                    MellaVex.ToolStripStatusLabelOp.Text = "ダブルクリックで伝票明細を表示します"
                Else
                    MellaVex.ToolStripStatusLabelOp.Text = Nothing
                End If
            End If
        Catch ex As Exception
            Call errProc("frmNpUriage-uriView_MouseDown", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Clears the hint once the pointer leaves, so it does not linger over other controls.
    ''' </summary>
    Private Sub uriView_MouseLeave(sender As Object, e As System.EventArgs) Handles uriView.MouseLeave
        Try
            MellaVex.ToolStripStatusLabelOp.Text = Nothing
        Catch ex As Exception
            Call errProc("frmNpUriage-uriView_MouseLeave", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same as uriView_MouseDown, but it tests the third column, matching the check in
    ''' nyuView_DoubleClick.
    ''' </summary>
    Private Sub nyuView_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles nyuView.MouseDown
        Dim lvDtl As New ListViewItem     'リストビューのローカル変数宣言
        Try
            If nyuView.SelectedItems.Count > 0 Then              'cnt check
                lvDtl = nyuView.SelectedItems.Item(0)
                If lvDtl.SubItems(2).Text <> Nothing Then
                    MellaVex.ToolStripStatusLabelOp.Text = "ダブルクリックで伝票明細を表示します"
                Else
                    MellaVex.ToolStripStatusLabelOp.Text = Nothing
                End If
            End If
        Catch ex As Exception
            Call errProc("frmNpUriage-nyuView_MouseDown", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Clears the hint on leaving nyuView, as for uriView.
    ''' </summary>
    Private Sub nyuView_MouseLeave(sender As Object, e As System.EventArgs) Handles nyuView.MouseLeave
        Try
            MellaVex.ToolStripStatusLabelOp.Text = Nothing
        Catch ex As Exception
            Call errProc("frmNpUriage-nyuView_MouseLeave", ex.ToString)
        End Try
    End Sub
#End Region
End Class
