' Drives a customer ledger screen. dataDisp first checks the chosen range, then GetDispData
' queries FT10 into the form-level FT10ArrayList through uriSet. uriData then fetches the period's
' entries into FS50ArrayList and totals them back onto FT10ArrayList through uriDataSyu.
' uriDataEdit can then drop customers with no amounts, and uriDispFunc binds what remains to
' uri_header. A click on a header row fills or clears uri_meisai, and the preview and Excel
' handlers both read FT10ArrayList, so they rely on dataDisp having filled it first.
Imports Microsoft.VisualBasic.Constants
Imports VB = Microsoft.VisualBasic
Partial Public Class frmtkMoto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for confirmation, then passes FT10ArrayList to uriMotoPrint. A False result and any
    ''' exception both go to errProc, so nothing propagates to the caller.
    ''' </summary>
    Private Sub toolstripPrintPreView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim buttonPush As String = Nothing
        Try
            ' The MsgBoxResult is stored as a string and compared back with MsgBoxResult.Yes
            ' through implicit conversion. Any other answer ends the handler without doing
            ' anything.
            buttonPush = MsgBox("得意先元帳プレビューを開始します", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "得意先元帳")
            If buttonPush = MsgBoxResult.Yes Then
                If uriMotoPrint(FT10ArrayList, True) = False Then
                    errProc("frmtkMoto-toolstripPrintPreView_Click,", "得意先元帳プレビューに失敗しました")
                End If
            End If
        Catch ex As Exception
            errProc("frmtkMoto-toolstripPrintPreView_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same confirm-then-run pattern as the preview, but exports FT10ArrayList through
    ''' uriMeisaiExcel.
    ''' </summary>
    Private Sub toolstripExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim buttonPush As String = Nothing
        Try
            buttonPush = MsgBox("得意先元帳エクセル出力を開始します", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "得意先元帳")
            If buttonPush = MsgBoxResult.Yes Then
                If uriMeisaiExcel(FT10ArrayList) = False Then
                    errProc("frmtkMoto-toolstripExcel_Click", "得意先元帳作成に失敗しました")
                End If
            End If
        Catch ex As Exception
            errProc("frmtkMoto-toolstripExcel_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Disposing closes the form, and an exception during disposal is reported through errProc
    ''' rather than rethrown.
    ''' </summary>
    Private Sub toolstripEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Me.Dispose()
        Catch ex As Exception
            errProc("frmtkMoto-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub

    Private Sub uri_header_Click(ByVal sender As Object, ByVal e As EventArgs) Handles uri_header.Click
        Dim lvItem As ListViewItem
        Try
            ' Does nothing unless a row is selected, and only the first selected item is examined.
            If uri_header.SelectedIndices.Count > 0 Then
                lvItem = uri_header.SelectedItems(0)
                ' SubItems 3 and 5 are the formatted deposit and sales columns that uriDispFunc
                ' adds; text such as "1,000" is converted to a number for the comparison.
                ' lvItem.Index reads FT10ArrayList directly, which holds only because uriDispFunc
                ' adds rows in list order. For example, a row showing "0", "0" with uriDataCnt 0
                ' falls to the Else branch.
                If lvItem.Text <> Nothing And (lvItem.SubItems(3).Text <> 0 Or lvItem.SubItems(5).Text <> 0 Or FT10ArrayList(lvItem.Index).uriDataCnt <> 0) Then
                    '明細のセット
                    If motoMeisaiDispFunc() = False Then
                        errProc("frmtkMoto-uri_header_Click", "得意先元帳表示に失敗しました")
                    End If
                Else
                    ' For a customer without movement, the detail list is emptied and its width
                    ' reset.
                    With uri_meisai
                        .Items.Clear()
                        .Width = 735
                    End With
                End If
            End If
        Catch ex As Exception
            errProc("frmtkMoto-uri_header_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' startEndCheck returning Nothing means the range is acceptable; otherwise its text is shown
    ''' and nothing is loaded. The function returns True whenever no exception occurs, and any
    ''' exception is rethrown.
    ''' </summary>
    Private Function dataDisp() As Boolean
        Dim chkFlag As Boolean
        Dim strChk As String = Nothing
        Try
            strChk = startEndCheck()
            If strChk = Nothing Then
                '元帳データの取得
                If GetDispData(chkFlag) = True Then
                    ' chkFlag starts False here and becomes True only when some customer has a
                    ' nonzero uriDataCnt, so the output controls are enabled only when there is
                    ' activity.
                    If chkFlag = True Then
                        toolStripDropDownPrint.Enabled = True
                        toolStripItemExcel.Enabled = True
                        chkDenZei.Enabled = True
                        ' The page-break option stays usable only in period mode; otherwise it is
                        ' unchecked as well as disabled, so a previous tick cannot carry over.
                        If chkKikan.Checked = True Then
                            chkKaipage.Enabled = True
                        Else
                            With chkKaipage
                                .Checked = False
                                .Enabled = False
                            End With
                        End If
                    End If

                    '取得データのバインド
                    If uriDispFunc(FT10ArrayList) = True Then
                        uri_header.Focus()
                        uri_meisai.Items.Clear()
                    Else
                        errProc("frmtkMoto-dataDisp", "データ表示に失敗しました。")
                    End If
                Else
                    ' When GetDispData returns False, both lists are cleared and the output
                    ' controls are disabled, so no output works from stale data.
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                    uri_header.Items.Clear()
                    uri_meisai.Items.Clear()
                    chkDenZei.Enabled = False
                    chkKaipage.Enabled = False
                End If
            Else
                MsgBox(strChk, MsgBoxStyle.Exclamation, "得意先元帳")
            End If
            dataDisp = True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function selDate() As String
        ' Joins the year combo text, sMark and the month text, then converts the result through
        ' cnvSeireki.
        Dim strDate As String = cmbNen.Text & sMark
        strDate += cmbMonth.Text
        strDate = cnvSeireki(strDate)
        selDate = strDate
    End Function

    Private Function selToDate() As String
        ' Builds the end of the range the same way, from the "to" year and month combos.
        Dim strDate As String = cmbtoNen.Text & sMark
        strDate += cmbtoMonth.Text
        strDate = cnvSeireki(strDate)
        selToDate = strDate
    End Function

    ''' <summary>
    ''' blnFlag is only ever set to True here, never reset, so the caller must pass it in as False.
    ''' The function returns False when uriSet or blnShimePrt fails.
    ''' </summary>
    Private Function GetDispData(ByRef blnFlag As Boolean) As Boolean
        Dim sqlMei As String = Nothing
        Dim intCnt As Integer = 0
        Dim lngSum(4) As Long
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            '明細用データの取得
            sqlMei = "select FT10010,"
            sqlMei += "FT10020,"
            sqlMei += "FT10040,"
            sqlMei += "FT10060,"
            sqlMei += "FT10080,"
            sqlMei += "FT10090,"
            sqlMei += "FT10100,"
            sqlMei += "FT10150,"
            sqlMei += "FT10160,"
            sqlMei += "FT10170 from FT10"
            If chkAll.Checked = False Then
                ' Filters codes between the first 13 characters of the start and end combos,
                ' trimmed, with single quotes doubled for the SQL literal. For example,
                ' "0000000000123 Name" becomes '0000000000123'.
                sqlMei += " where FT10010 between '" & Replace(Trim(Strings.Left(cmbScode.Text, 13)), "'", "''") & "'"
                sqlMei += " and '" & Replace(Trim(Strings.Left(cmbEcode.Text, 13)), "'", "''") & "'"
            End If
            ' Ordering by code fixes the row order that the list view and the index lookup in
            ' uri_header_Click depend on.
            sqlMei += " order by FT10010"

            '前期データの取得
            If uriSet(sqlMei, FT10ArrayList) = True Then
                If uriData(FT10ArrayList) = True Then
                    If blnShimePrt(FT10ArrayList) = True Then
                        '前期末繰越取得
                        If uriDataEdit(FT10ArrayList) = True Then
                            For intCnt = 0 To FT10ArrayList.Count - 1
                                If FT10ArrayList(intCnt).uriDataCnt <> 0 Then blnFlag = True

                                '売掛金集計
                                lngSum(0) += FT10ArrayList(intCnt).urizZan
                                lngSum(1) += FT10ArrayList(intCnt).uriNyu
                                lngSum(2) += FT10ArrayList(intCnt).uriUri
                                lngSum(3) += FT10ArrayList(intCnt).uriZei
                                lngSum(4) += FT10ArrayList(intCnt).uriTeg

                            Next
                        Else
                            errProc("frmtkMoto-GetDispData", "売掛管理データ編集に失敗しました")
                        End If
                    Else
                        Return False
                    End If
                End If
            Else
                Return False
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Period mode takes both ends from the combos through 元帳startEnd; otherwise fromToSet expands
    ''' the single month from selDate. The resulting range drives both the SQL from uriMeiSQL and
    ''' the totals from uriDataSyu.
    ''' </summary>
    Private Function uriData(ByRef FS10ArrayList As ArrayList) As Boolean
        Dim KaiFromToDate As fromToDate
        Dim sqlStr As String = Nothing
        Dim retB As Boolean
        Try
            '元帳データの取得 
            If chkKikan.Checked = True Then
                retB = 元帳startEnd(cmbNen.Text, cmbMonth.Text, cmbtoNen.Text, cmbtoMonth.Text, KaiFromToDate)
            Else
                retB = fromToSet(selDate(), KaiFromToDate)
            End If
            If retB = True Then
                sqlStr = uriMeiSQL(KaiFromToDate, False, Nothing)

                ' The label is set and MellaVex refreshed before fetchMei, so the message is
                ' painted before the fetch occupies the UI thread.
                With MellaVex
                    .ToolStripStatusLabelInfo.Text = "データを読込んでいます…"
                    .Refresh() 'ステータスラベル再表示
                End With

                If fetchMei(sqlStr, FS50ArrayList) = True Then
                    If uriDataSyu(KaiFromToDate, FT10ArrayList, FS50ArrayList) = False Then
                        errProc("frmtkMoto-uriData", "売掛管理データ集計に失敗しました")
                    End If
                End If
            Else
                errProc("frmtkMoto-kaiData", "日付範囲取得に失敗しました")
            End If

            ' The status text is cleared on every path, including a failed date range. Failures
            ' are reported only through errProc, and the function still returns True.
            With MellaVex
                .ToolStripStatusLabelInfo.Text = Nothing
                .Refresh() 'ステータスラベル再表示
            End With

            uriData = True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds FT10ArrayList in its original order, keeping only customers with activity, and only
    ''' when blnShimePrt is True.
    ''' </summary>
    Private Overloads Function uriDataEdit(ByRef FT10ArrayList As ArrayList) As Boolean
        Dim tmpLst As New ArrayList
        Dim uriSvCnt As Integer = 0
        Dim intCnt As Integer = 0
        Dim BeforeUriMei As String = Nothing
        Dim BeforeDenNumber As String = Nothing
        Dim uriC0, uriC1 As FETCHCLS.uriData
        Try

            If blnShimePrt(FT10ArrayList) = True Then
                ' A row is kept when its carried balance, deposit, sales, tax or data count is
                ' nonzero. For example, all zeros with uriDataCnt 0 is dropped.
                For uriSvCnt = 0 To FT10ArrayList.Count - 1
                    '前期データを取得した時、金額が入っていない（変動も発生していない）データは表示しない
                    If FT10ArrayList(uriSvCnt).urizZan <> 0 Or _
                    FT10ArrayList(uriSvCnt).uriNyu <> 0 Or _
                    FT10ArrayList(uriSvCnt).uriUri Or _
                    FT10ArrayList(uriSvCnt).uriZei <> 0 Or _
                    FT10ArrayList(uriSvCnt).uriDataCnt <> 0 Then
                        uriC0 = New FETCHCLS.uriData
                        uriC0.uriCode = FT10ArrayList(uriSvCnt).uriCode
                        uriC0.uriTanCode = FT10ArrayList(uriSvCnt).uriTanCode
                        uriC0.uriName = FT10ArrayList(uriSvCnt).uriName
                        uriC0.urizZan = FT10ArrayList(uriSvCnt).urizZan
                        uriC0.uriNyu = FT10ArrayList(uriSvCnt).uriNyu
                        uriC0.uriUri = FT10ArrayList(uriSvCnt).uriUri
                        uriC0.uriUriZei = FT10ArrayList(uriSvCnt).uriUriZei
                        uriC0.uriZei = FT10ArrayList(uriSvCnt).uriZei
                        uriC0.uriZeikub = FT10ArrayList(uriSvCnt).uriZeiKub
                        uriC0.uriYaku = FT10ArrayList(uriSvCnt).uriYaku
                        uriC0.uriDataCnt = FT10ArrayList(uriSvCnt).uriDataCnt
                        tmpLst.Add(uriC0)
                    End If

                Next

                ' Clearing is possible because the kept rows already sit in tmpLst. The second
                ' loop adds fresh copies, so none of the original instances remain in the list.
                FT10ArrayList.Clear()
                For uriSvCnt = 0 To tmpLst.Count - 1
                    uriC1 = New FETCHCLS.uriData
                    uriC1.uriCode = tmpLst(uriSvCnt).uriCode
                    uriC1.uriTanCode = tmpLst(uriSvCnt).uriTanCode
                    uriC1.uriName = tmpLst(uriSvCnt).uriName
                    uriC1.urizZan = tmpLst(uriSvCnt).urizZan
                    uriC1.uriNyu = tmpLst(uriSvCnt).uriNyu
                    uriC1.uriUri = tmpLst(uriSvCnt).uriUri
                    uriC1.uriUriZei = tmpLst(uriSvCnt).uriUriZei
                    uriC1.uriZei = tmpLst(uriSvCnt).uriZei
                    uriC1.uriZeikub = tmpLst(uriSvCnt).uriZeikub
                    uriC1.uriYaku = tmpLst(uriSvCnt).uriYaku
                    uriC1.uriDataCnt = tmpLst(uriSvCnt).uriDataCnt
                    FT10ArrayList.Add(uriC1)
                Next
            End If
            uriDataEdit = True
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Each entry becomes one row with ten columns, whose positions are relied on by
    ''' uri_header_Click (deposit at 3, sales at 5).
    ''' </summary>
    Private Function uriDispFunc(ByRef FT10ArrayList As ArrayList) As Boolean
        Dim uriSvCnt As Integer = 0
        Dim runnungTotal As Long = 0 '累計額
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            uri_header.Items.Clear()
            If FT10ArrayList.Count <> 0 Then

                With uri_header
                    .Items.Clear()

                    For uriSvCnt = 0 To FT10ArrayList.Count - 1
                        .Items.Add(FT10ArrayList(uriSvCnt).uriCode, 0)  'コード

                        .Items(uriSvCnt).SubItems.Add(FT10ArrayList(uriSvCnt).uriName)  '名称
                        .Items(uriSvCnt).SubItems.Add(Format(FT10ArrayList(uriSvCnt).urizZan, "#,##0")) '前月繰越
                        .Items(uriSvCnt).SubItems.Add(Format(FT10ArrayList(uriSvCnt).uriNyu, "#,##0")) '入金(本日)
                        ' The balance is the carried amount minus the deposit; for example,
                        ' 100,000 − 30,000 = 70,000.
                        .Items(uriSvCnt).SubItems.Add(Format(FT10ArrayList(uriSvCnt).urizZan - FT10ArrayList(uriSvCnt).uriNyu, "#,##0")) '残高金額
                        .Items(uriSvCnt).SubItems.Add(Format(FT10ArrayList(uriSvCnt).uriUri, "#,##0")) '売上(本日)
                        .Items(uriSvCnt).SubItems.Add(Format(FT10ArrayList(uriSvCnt).uriZei, "#,##0")) '内税

                        ' The running total is recomputed per customer, not accumulated across
                        ' rows. It adds sales and tax to the balance; for example, 70,000 + 50,000
                        ' + 5,000 = 125,000.
                        runnungTotal = FT10ArrayList(uriSvCnt).urizZan - FT10ArrayList(uriSvCnt).uriNyu + FT10ArrayList(uriSvCnt).uriUri + FT10ArrayList(uriSvCnt).uriZei

                        .Items(uriSvCnt).SubItems.Add(Format(runnungTotal, "#,##0")) '累計額

                        ' A single space stands in for an empty value, so the tax-category column
                        ' still lands in the last position.
                        If FT10ArrayList(uriSvCnt).uriYaku <> Nothing Then
                            .Items(uriSvCnt).SubItems.Add(FT10ArrayList(uriSvCnt).uriYaku)
                        Else
                            .Items(uriSvCnt).SubItems.Add(" ")
                        End If

                        ' Only the first character of the tax category name from zeiName is shown.
                        .Items(uriSvCnt).SubItems.Add(Strings.Left(zeiName(FT10ArrayList(uriSvCnt).uriZeiKub, False), 1))
                    Next
                End With

                ' With five or more rows the header list is made 14 pixels wider than 745.
                If FT10ArrayList.Count >= 5 Then
                    uri_header.Width = 745 + 14
                Else
                    uri_header.Width = 745
                End If
            End If
            uriDispFunc = True
        Catch ex As Exception
            Throw
        Finally
            ' The cursor is restored even when binding throws, which also resets the wait cursor
            ' set earlier in GetDispData.
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Function


End Class
