Imports FBR

Partial Public Class frmZaikoMei
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True when every page was issued; any nonzero FBR return code ends the function early
    ''' with the default False. An exception is rethrown to the caller.
    ''' </summary>
    Private Function printMei_Ido(Optional ByVal blnPreView As Boolean = False) As Boolean
        Dim FS50ArrayList As New ArrayList
        Dim FS50EditArrayList As New ArrayList
        Dim idx As Long
        Dim zaiCheck As Boolean
        Dim motoTanka As Single
        Dim uriTanka As Long
        Dim i As Long
        Dim printF, printTanka As Single
        Dim dispString As String = Nothing
        Dim blnFetch As Boolean
        Dim pCnt As Integer
        Dim ret As Integer
        Dim kikan As fromToDate
        Dim intFS10idx As Integer
        Dim findIdx As Long
        Dim beforeDenNo As Long
        Dim beforeTorihikisaki As String = Nothing
        Dim wk_FS50ArrayList As New ArrayList
        Dim wk_FS10ArrayList As New ArrayList
        ' Computed once from the month combo and passed unchanged to every page header.
        Dim keiMonth As String = keiM(cmbMonth.Text)
        Try
            ' kikan supplies the start and end day used in both FS50 queries; if it cannot be
            ' derived, only the error is reported and nothing is printed.
            If fromToSet(selDate, kikan) = False Then
                errProc("frmZaikoMei-printMei", "印刷期間取得の取得に失敗しました。")
            Else
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ' wk_FS10ArrayList receives FS10 records and wk_FS50ArrayList receives FT10
                ' records, each ordered by its key column.
                blnFetch = toriDataSet(wk_FS10ArrayList, wk_FS50ArrayList)
                Dim FS10ArrayList2 As New ArrayList
                Dim FT10ArrayList As New ArrayList
                idx = 0
                ' FS10ArrayList2 holds only the FS10010R keys, in the same order as
                ' wk_FS10ArrayList, so an IndexOf hit can index straight into the record list.
                If wk_FS10ArrayList.Count <> Nothing Then
                    For idx = 0 To wk_FS10ArrayList.Count - 1
                        FS10ArrayList2.Add(wk_FS10ArrayList.Item(idx).FS10010R)
                    Next
                End If

                ' FT10ArrayList holds the FT10010R keys parallel to wk_FS50ArrayList; the two
                ' lists must keep the same order and length for the lookup at the issue rows.
                If wk_FS50ArrayList.Count <> Nothing Then
                    For idx = 0 To wk_FS50ArrayList.Count - 1
                        FT10ArrayList.Add(wk_FS50ArrayList.Item(idx).FT10010R)
                    Next
                End If

                frmkanriPrint.Text = "入出庫台帳【移動平均】"
                With frmkanriPrint.管理表AxFBRX.FbReports

                    .FileName = FETCHCLS.GetAppPath() & "\FBD\ZAIKOMEI_IDO.fbd"
                    .Title = "入出庫台帳プリンタ出力"
                    .PaperName = "A4"
                    ' BeginDoc opens the document once for all items; EndDoc closes it after the
                    ' item loop.
                    ret = .BeginDoc
                    If ret <> 0 Then Exit Function
                    ' Items rejected by daiPrint, or with a failed FS50 fetch, are skipped without
                    ' producing a page.
                    For i = 0 To zaikoArrayList.Count - 1
                        zaiCheck = daiPrint(zaikoArrayList, i)
                        If zaiCheck = False Then GoTo next_i

                        dispString = Nothing
                        dispString = "select * from FS50 where FS50040 between '"
                        dispString = dispString & kikan.startDay & "'"
                        dispString = dispString & " and '" & _
                                                kikan.endDay & "'"
                        ' Single quotes in the item code are doubled so the SQL string literal
                        ' stays intact.
                        dispString = dispString & " and FS50120 = '" & Replace(CStr(zaikoArrayList.Item(i).zaiCode), "'", "''") & "'"
                        ' Rows whose FS50060 is 99 are excluded from both queries.
                        dispString = dispString & " and FS50060 <> " & 99
                        ' Within one FS50040 date, rows with larger FS50010 come first, and the
                        ' running balance below is applied in this order.
                        dispString = dispString & " order by FS50040,FS50010 DESC,FS50050,FS50060"
                        blnFetch = FETCHCLS.fetchMei(dispString, FS50ArrayList)
                        If blnFetch = False Then GoTo next_i

                        dispString = Nothing
                        dispString = "select * from FS50"
                        dispString = dispString & " where FS50060 <> " & 99
                        dispString = dispString & " and FS50120 = '" & Replace(CStr(zaikoArrayList.Item(i).zaiCode), "'", "''") & "'"
                        dispString = dispString & " and FS50040 between '"
                        dispString = dispString & kikan.startDay & "'"
                        dispString = dispString & " and '" & _
                                                kikan.endDay & "'"
                        dispString = dispString & " order by FS50040,FS50010 DESC,FS50050,FS50060"
                        ' Runs the same selection again to fill FS50EditArrayList, which the
                        ' issue-price lookup below reads; a failure here aborts the whole print,
                        ' not just this item.
                        zaiCheck = 入出庫明細売上原価添付(zaikoArrayList, dispString, FS50EditArrayList, i)
                        If zaiCheck = False Then Exit Function
                        ' Opening balance for the item: zaiTasu plus zaiKuri, for example 10 + 5 =
                        ' 15.
                        printF = zaikoArrayList.Item(i).zaiTasu + _
                            zaikoArrayList.Item(i).zaiKuri
                        ret = .NewPage
                        If ret <> 0 Then Exit Function
                        ' Restarts page numbering per item, so zaiHeader_Ido shows the
                        ' previous-month carry line on the item's first page.
                        pCnt = 1    'ページ番号
                        zaiCheck = zaiHeader_Ido(zaikoArrayList, i, keiMonth, pCnt, printF)
                        If zaiCheck = False Then Exit Function
                        intFS10idx = 0
                        beforeDenNo = 0
                        beforeTorihikisaki = Nothing
                        For idx = 0 To FS50ArrayList.Count - 1
                            If intFS10idx > 39 Then
                                ret = .DrawForm
                                If ret <> 0 Then Exit Function
                                ret = .NewPage
                                If ret <> 0 Then Exit Function

                                pCnt = pCnt + 1
                                intFS10idx = 0
                                ' Clearing the previous voucher keys forces the first row on the
                                ' new page to show its date and number again.
                                beforeDenNo = 0
                                beforeTorihikisaki = Nothing
                                zaiCheck = zaiHeader_Ido(zaikoArrayList, i, keiMonth, pCnt, printF)
                                If zaiCheck = False Then Exit Function
                            End If

                            ' Voucher date and number appear only when FS50020R or FS50050R
                            ' differs from the previous row, so lines of one voucher share a
                            ' single heading.
                            If beforeTorihikisaki <> FS50ArrayList.Item(idx).FS50020R Or _
                               beforeDenNo <> FS50ArrayList.Item(idx).FS50050R Then
                                ret = .setFieldLines(intFS10idx + 1, "伝票日付", FS50ArrayList.Item(idx).FS50030R)
                                ret = .setFieldLines(intFS10idx + 1, "伝票番号", FS50ArrayList.Item(idx).FS50050R)
                                beforeDenNo = FS50ArrayList.Item(idx).FS50050R
                                beforeTorihikisaki = FS50ArrayList.Item(idx).FS50020R
                            End If
                            ret = .setFieldLines(intFS10idx + 1, "取引", kName(FS50ArrayList.Item(idx).FS50010R, FS50ArrayList.Item(idx).FS50020R))
                            ' Quantity is FS50180R multiplied by cmpMark of the row's
                            ' FS50010R/FS50020R; this signed value fills the quantity column.
                            printTanka = FS50ArrayList.Item(idx).FS50180R * _
                                         cmpMark(FS50ArrayList.Item(idx).FS50010R, _
                                                 FS50ArrayList.Item(idx).FS50020R)
                            If FS50ArrayList.Item(idx).FS50010R = "1" Then '出庫
                                ' Issue rows take the partner name from the FT10 records; an
                                ' unmatched FS50070R leaves the name blank.
                                findIdx = FT10ArrayList.IndexOf(FS50ArrayList.Item(idx).FS50070R)
                                If findIdx <> -1 Then
                                    ret = .setFieldLines(intFS10idx + 1, _
                                                         "取引先名", _
                                                         wk_FS50ArrayList.Item(findIdx).FT10060R)
                                End If
                                ret = .setFieldLines(intFS10idx + 1, "出庫数量", _
                                                     Format(printTanka, editSu(0)))
                                ' Issue unit price comes from FS50EditArrayList, keyed by
                                ' FS50010R, FS50020R, FS50050R and FS50060R, not from the FS50 row
                                ' itself.
                                motoTanka = 入出庫明細売上原価取得(FS50EditArrayList, FS50ArrayList.Item(idx).FS50010R, _
                                                     FS50ArrayList.Item(idx).FS50020R, _
                                                     FS50ArrayList.Item(idx).FS50050R, _
                                                     FS50ArrayList.Item(idx).FS50060R)
                                ret = .setFieldLines(intFS10idx + 1, "出庫単価", _
                                                     Format(motoTanka, "#####0.00"))
                                ret = .setFieldLines(intFS10idx + 1, "出庫金額", _
                                                     Format(cmpDec(printTanka, motoTanka), "#,##0"))
                            Else
                                ' All other rows look up the partner in the FS10 records instead.
                                findIdx = FS10ArrayList2.IndexOf(FS50ArrayList.Item(idx).FS50070R)
                                If findIdx <> -1 Then
                                    ret = .setFieldLines(intFS10idx + 1, "取引先名", _
                                                         wk_FS10ArrayList.Item(findIdx).FS10060R)
                                End If
                                ret = .setFieldLines(intFS10idx + 1, "入庫数量", _
                                                     Format(printTanka, editSu(0)))
                                ' Receipt price is the row's own FS50190R. The amount uses the
                                ' unmarked FS50180R, not printTanka.
                                ret = .setFieldLines(intFS10idx + 1, "入庫単価", _
                                                     Format(FS50ArrayList.Item(idx).FS50190R, "#####0.00"))
                                ret = .setFieldLines(intFS10idx + 1, "入庫金額", _
                                                     Format(cmpDec(FS50ArrayList.Item(idx).FS50180R, _
                                                                   FS50ArrayList.Item(idx).FS50190R), "#,##0"))

                            End If
                            ' Running balance: with cmpMark returning 1, an issue of 3 takes 15 to
                            ' 12 and a receipt of 3 takes it to 18.
                            If FS50ArrayList.Item(idx).FS50010R = "1" Then
                                printF = printF - _
                                     (cmpMark(FS50ArrayList.Item(idx).FS50010R, FS50ArrayList.Item(idx).FS50020R) * _
                                     FS50ArrayList.Item(idx).FS50180R)
                            Else
                                printF = printF + _
                                        (cmpMark(FS50ArrayList.Item(idx).FS50010R, FS50ArrayList.Item(idx).FS50020R) * _
                                        FS50ArrayList.Item(idx).FS50180R)
                            End If

                            ret = .setFieldLines(intFS10idx + 1, "差引数量", _
                                Format(printF, editSu(0)))
                            ret = .setFieldLines(intFS10idx + 1, "備考", _
                                                 FS50ArrayList.Item(idx).FS50230R)
                            intFS10idx = intFS10idx + 1
                        Next
                        ' The closing valuation price comes from FS50EditArrayList after all rows
                        ' are listed, and cmpDec of balance and price gives the stock amount shown
                        ' in the remarks.
                        motoTanka = 最終売上原価取得(FS50EditArrayList)
                        uriTanka = cmpDec(printF, motoTanka)
                        ' The next-month carry line needs a free row; if all 40 rows are used, it
                        ' moves to a fresh page that first gets its own header.
                        dispString = "【次月繰越】(評価単価:" & _
                                     String.Format("{0,10:######0.00}", motoTanka) & ")"
                        '行寄りきたらば、次のページへ
                        If intFS10idx > 39 Then
                            '印刷ページ終了
                            ret = .DrawForm
                            If ret <> 0 Then Exit Function
                            '改ページ設定
                            ret = .NewPage
                            If ret <> 0 Then Exit Function

                            pCnt = pCnt + 1
                            intFS10idx = 0
                            beforeDenNo = 0
                            beforeTorihikisaki = Nothing
                            '行ヘッダーセット
                            zaiCheck = zaiHeader_Ido(zaikoArrayList, i, keiMonth, pCnt, printF)
                            If zaiCheck = False Then Exit Function
                        End If
                        ' Unlike the detail loop, the index is advanced first, so the carry line
                        ' lands on the next free line.
                        intFS10idx = intFS10idx + 1
                        ret = .setFieldLines(intFS10idx, "取引先名", dispString)
                        ret = .setFieldLines(intFS10idx, "差引数量", _
                                            Format(printF, editSu(0)))
                        ret = .setFieldLines(intFS10idx, "備考", _
                                            "(在庫金額" & Format(uriTanka, "#,##0") & ")")
                        ' Each item ends with its own DrawForm, so the next item always starts on
                        ' a new page.
                        ret = .DrawForm
                        If ret <> 0 Then Exit Function
next_i:
                    Next
                    ret = .EndDoc

                    If ret <> 0 Then Exit Function
                    ' pCnt stays 0 only if no item reached the page stage, and then nothing is
                    ' previewed or printed.
                    If pCnt > 0 Then
                        If blnPreView Then

                            '-- エラーなしの場合にプレビュー画面オープン
                            .Preview()

                            With frmkanriPrint
                                ' TopLevel must be False before the print form can be added as a
                                ' child control of MellaVex.
                                .TopLevel = False
                                .Location = New Point(30, 30)
                                MellaVex.Controls.Add(frmkanriPrint)
                                .Show()
                                .BringToFront()
                            End With

                        Else
                            ' Without preview, the document goes straight to the printer.
                            .Print()
                        End If
                    End If
                End With
                Cursor.Current = System.Windows.Forms.Cursors.Default
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function zaiHeader(ByRef zaikoArrayList As ArrayList, ByVal i As Integer, _
                               ByVal keiMonth As String, ByVal pCnt As Integer, _
                               ByVal sngZan As Single) As Boolean
        Dim dispString As String
        Dim ret As Integer
        Dim lCnt As Integer = 0
        Dim kingaku As Long
        Dim tanka As Single
        Try

            With frmkanriPrint.管理表AxFBRX.FbReports
                ret = .setFieldText("作成年", Now.Year)
                ret = .setFieldText("作成月", Now.Month)
                ret = .setFieldText("作成日", Now.Day)

                ' Year and month written from today are overwritten by the combo selections; only
                ' the day keeps the current date.
                ret = .setFieldText("作成年", cmbNen.Text)
                ret = .setFieldText("作成月", cmbMonth.Text)

                ret = .setFieldText("経過月", keiMonth)
                ret = .setFieldText("ページカウンタ", pCnt)
                dispString = "(" & zaikoArrayList.Item(i).zaiCode.PadRight(13) & _
                                ") " & _
                                zaikoArrayList.Item(i).zaiName
                ret = .setFieldText("商品名", dispString)
                tanka = zaikoTanka(i, zaikoArrayList)
                ' The first page of an item shows the previous-month carry; later pages show the
                ' previous-page carry with the running balance.
                If pCnt = 1 Then
                    ret = .setFieldLines(0, "取引先名", "【前月繰越】")
                Else
                    ret = .setFieldLines(0, "取引先名", "【前頁繰越】")
                End If
                ret = .setFieldLines(0, "差引数量", Format(sngZan, editSu(0)))
                kingaku = cmpDec(sngZan, tanka)
                ret = .setFieldLines(0, "備考", "(繰越金額" & Format(kingaku, "#,##0") & ")")
            End With

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Called after every NewPage with the current running balance, so each page opens with the
    ''' quantity carried from the last line of the previous page.
    ''' </summary>
    Private Function zaiHeader_Ido(ByRef zaikoArrayList As ArrayList, ByVal i As Integer, _
                                   ByVal keiMonth As String, ByVal pCnt As Integer, _
                                   ByVal sngZan As Single) As Boolean
        Dim lCnt As Integer = 0
        Dim dispString As String
        Dim kingaku As Long
        Dim ret As Integer
        Try
            With frmkanriPrint.管理表AxFBRX.FbReports

                ret = .setFieldText("作成年", Now.Year)
                ret = .setFieldText("作成月", Now.Month)
                ret = .setFieldText("作成日", Now.Day)

                ' The printed year and month follow the selected period; the day field keeps
                ' today's date.
                ret = .setFieldText("作成年", cmbNen.Text)
                ret = .setFieldText("作成月", cmbMonth.Text)
                ret = .setFieldText("経過月", keiMonth)
                ret = .setFieldText("ページカウンタ", pCnt)
                dispString = "(" & zaikoArrayList.Item(i).zaiCode.PadRight(13) & _
                                ") " & _
                                       zaikoArrayList.Item(i).zaiName
                ret = .setFieldText("商品名", dispString)
                ' Only the first page prints the moving-average price zaiIdoTanka in the carry
                ' label.
                If pCnt = 1 Then
                    ret = .setFieldLines(0, "取引先名", "【前月繰越】(評価単価:" & _
                                            String.Format("{0,10:######0.00}", _
                                                          zaikoArrayList.Item(i).zaiIdoTanka) & ")")
                Else
                    ret = .setFieldLines(0, "取引先名", "【前頁繰越】")
                End If
                ret = .setFieldLines(0, "差引数量", Format(sngZan, editSu(0)))
                ' The carry amount always uses zaiIdoTanka, including on continuation pages whose
                ' label omits the price.
                kingaku = cmpDec(sngZan, zaikoArrayList.Item(i).zaiIdoTanka)
                ret = .setFieldLines(0, "備考", "(繰越金額" & Format(kingaku, "#,##0") & ")")
            End With

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Loads every FS10 and FT10 record into the two lists passed in, ordered by FS10010 and
    ''' FT10010, for partner-name lookup.
    ''' </summary>
    Private Function toriDataSet(ByRef FS10ArrayList As ArrayList, _
                                 ByRef FT10ArrayList As ArrayList) As Boolean
        Dim dispString As String = Nothing
        Dim blnFetch As Boolean
        Try
            dispString = "select * from FS10 order by FS10010"
            ' The fetch results are not checked; the function returns True whenever no exception
            ' is thrown.
            blnFetch = FETCHCLS.fetchFS10(dispString, FS10ArrayList)
            dispString = Nothing
            dispString = "select * from FT10 order by FT10010"
            blnFetch = FETCHCLS.fetchFT10(dispString, FT10ArrayList)
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
