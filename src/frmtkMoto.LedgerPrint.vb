Option Strict Off
Option Explicit On

Partial Public Class frmtkMoto
    Inherits System.Windows.Forms.Form

    '*-------------------------------------------------------------------------
    '* 機能     : 得意先元帳印刷処理
    '*
    '* 機能説明 : 得意先元帳の印刷を行います．
    '*
    '* 返り値   : True - 正常終了
    '*          : False- エラー
    '*-------------------------------------------------------------------------
    Private Function uriMotoPrint(ByRef FT10ArrayList As ArrayList, _
     Optional ByVal blnPreview As Boolean = False) As Boolean

        ' Returns False as soon as a checked report call gives a nonzero status, and True once
        ' EndDoc succeeds and the document is previewed or printed; exceptions are rethrown, and
        ' the Finally block restores the default cursor either way.
        Dim i As Integer = 0
        Dim Cnt1 As Long = 0
        ' Receives each report call's status; only the BeginDoc, NewPage, DrawForm and EndDoc
        ' results are tested, while setFieldLines results are simply overwritten.
        Dim rsTmp As Integer = 0
        Dim intNumberOfPages As Integer = 0
        Dim ftoDate As fromToDate = Nothing
        ' Running balance for the current customer: it starts from the entry's urizZan, changes
        ' with each printed row, is shown in 差引金額 and is passed to motoHeader as the
        ' brought-forward amount.
        Dim Zangetsu As Long = 0
        ' Sum of the signed amounts of rows with FS50170R = "1" since the last document's first
        ' row; it is printed on the tax line.
        Dim uriKin As Long = 0
        Dim sirLine As Integer = 0
        ' Page number within the current customer; it is set to 1 on each customer's first page
        ' and never reset to 0, so after the loop a value above 0 means at least one page was
        ' started.
        Dim pCnt As Integer = 0

        Try
            Dim keiMonth As String
            ' Computed once from the selected month and passed unchanged to every header.
            keiMonth = keiM(cmbMonth.Text)

            Dim sujtotk As Single = 0
            Dim ukeata As Long = 0

            frmkanriPrint.Text = "得意先元帳"
            With frmkanriPrint.管理表AxFBRX.FbReports
                .FileName = FETCHCLS.GetAppPath() & "\FBD\URIMOTO.fbd"
                .Title = "得意先元帳プリンタ出力"
                .PaperName = "A4"

                rsTmp = .BeginDoc
                If rsTmp <> 0 Then
                    Return False
                End If

                ' One pass per customer entry; the progress bar advances for every entry,
                ' including skipped ones.
                For i = 0 To FT10ArrayList.Count - 1

                    If FT10ArrayList.Item(i).uriCode <> Nothing Then

                        '対象月繰越
                        Zangetsu = FT10ArrayList.Item(i).urizZan
                        ' When motoPrint returns False, nothing is printed for this customer and
                        ' no page is opened or drawn.
                        If (motoPrint(FT10ArrayList, i)) Then  '印刷処理OKで新頁
                            rsTmp = .NewPage
                            If rsTmp <> 0 Then
                                Return False
                            End If
                            '売上基本項目印刷
                            pCnt = 1
                            If (motoHeader(FT10ArrayList, i, keiMonth, pCnt, Zangetsu) = False) Then
                                Return False
                            End If

                            ' Rows are printed only when uriMeiSet(True, i) returns True;
                            ' otherwise the page carries just the header and the carry line.
                            If uriMeiSet(True, i) = True Then
                                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                                sirLine = 0

                                For Cnt1 = 0 To (FS50ArrayList.Count - 1)

                                    ' Rows fall into three kinds: carry rows with FS50060R = 98,
                                    ' rows that isZei accepts by FS50120R (tax lines), and all
                                    ' other detail rows.
                                    If FS50ArrayList.Item(Cnt1).FS50060R <> 98 Then

                                        If Not isZei(FS50ArrayList.Item(Cnt1).FS50120R) Then

                                            If sirLine > 38 Then
                                                rsTmp = .DrawForm()
                                                If rsTmp <> 0 Then
                                                    Return False
                                                End If
                                                rsTmp = .NewPage
                                                If rsTmp <> 0 Then
                                                    Return False
                                                End If
                                                pCnt = pCnt + 1
                                                sirLine = 0

                                                '売上基本項目印刷
                                                If (motoHeader(FT10ArrayList, i, keiMonth, pCnt, Zangetsu) = False) Then
                                                    Return False
                                                End If
                                            End If

                                            ' The date and number print on a document's first row
                                            ' and again at the top of every page. uriKin, the
                                            ' taxable subtotal, is reset at a document's first row.
                                            If (FS50ArrayList(Cnt1).FS50060R = 1) Or (sirLine = 0) Then
                                                rsTmp = .setFieldLines(sirLine + 1, "伝票日付", CStr(FS50ArrayList.Item(Cnt1).FS50030R))
                                                rsTmp = .setFieldLines(sirLine + 1, "伝票番号", CStr(FS50ArrayList.Item(Cnt1).FS50050R))
                                            End If
                                            If FS50ArrayList(Cnt1).FS50060R = 1 Then
                                                uriKin = 0
                                            End If

                                            ' Rows with FS50010R = "1" print the full goods
                                            ' columns; the others print only a transaction name, a
                                            ' text, an optional block for FS50020R = "5" and an
                                            ' unsigned 入出金 amount.
                                            If FS50ArrayList.Item(Cnt1).FS50010R = "1" Then
                                                rsTmp = .setFieldLines(sirLine + 1, "取引", _
                                                kName((FS50ArrayList.Item(Cnt1).FS50010R), (FS50ArrayList.Item(Cnt1).FS50020R)))
                                                rsTmp = .setFieldLines(sirLine + 1, "商品コード", _
                                                CStr(FS50ArrayList.Item(Cnt1).FS50120R))
                                                rsTmp = .setFieldLines(sirLine + 1, "商品名", _
                                                cvCharByte(FS50ArrayList.Item(Cnt1).FS50140R, 1, 40))
                                                ' Quantity and amount are both multiplied by
                                                ' cmpMark's result for the row's FS50010R and
                                                ' FS50020R before printing.
                                                sujtotk = (FS50ArrayList.Item(Cnt1).FS50180R * _
                                                 cmpMark((FS50ArrayList.Item(Cnt1).FS50010R), (FS50ArrayList.Item(Cnt1).FS50020R)))
                                                rsTmp = .setFieldLines(sirLine + 1, "数量", Format(sujtotk, _
                                                editSu(8)))
                                                rsTmp = .setFieldLines(sirLine + 1, "単位", _
                                                cvCharByte(FS50ArrayList.Item(Cnt1).FS50160R, 1, 6))
                                                ' Right-aligns the price in 9 characters with two
                                                ' decimals, e.g. 12.5 prints as "    12.50".
                                                rsTmp = .setFieldLines(sirLine + 1, "単価", _
                                                String.Format("{0,9:#####0.00}", FS50ArrayList.Item(Cnt1).FS50190R))
                                                ukeata = (FS50ArrayList.Item(Cnt1).FS50200R * _
                                                 cmpMark((FS50ArrayList.Item(Cnt1).FS50010R), (FS50ArrayList.Item(Cnt1).FS50020R)))
                                                ' Right-aligns in 11 characters with digit grouping,
                                                ' e.g. 1234567 prints as "  1,234,567".
                                                rsTmp = .setFieldLines(sirLine + 1, "金額", String.Format("{0,11:###,###,##0}", _
                                                ukeata))
                                                rsTmp = .setFieldLines(sirLine + 1, "税", _
                                                Strings.Left(SyzeiName(CStr(FS50ArrayList.Item(Cnt1).FS50170R)), 1))
                                                ' Only rows with FS50170R = "1" add to uriKin, e.g.
                                                ' lines of 1,000 and 2,500 leave uriKin at 3,500 for
                                                ' the following tax line.
                                                If FS50ArrayList.Item(Cnt1).FS50170R = "1" Then
                                                    uriKin = uriKin + (cmpMark((FS50ArrayList.Item(Cnt1).FS50010R), _
                                                      (FS50ArrayList.Item(Cnt1).FS50020R)) * FS50ArrayList.Item(Cnt1).FS50200R)
                                                End If
                                            Else
                                                '売上伝票の取引じゃなし
                                                rsTmp = .setFieldLines(sirLine + 1, "取引", _
                                                 hName((FS50ArrayList.Item(Cnt1).FS50020R)))
                                                rsTmp = .setFieldLines(sirLine + 1, "商品名", _
                                                 cvCharByte(FS50ArrayList.Item(Cnt1).FS50230R, 1, 40))
                                                If FS50ArrayList.Item(Cnt1).FS50020R = "5" Then
                                                    rsTmp = .setFieldLines(sirLine + 1, "単価", _
                                                     Strings.Left(FS50ArrayList.Item(Cnt1).FS50120R, 6))
                                                    rsTmp = .setFieldLines(sirLine + 1, "金額", _
                                                     FS50ArrayList.Item(Cnt1).FS50240R)
                                                    rsTmp = .setFieldLines(sirLine + 1, "備考", _
                                                     FS50ArrayList.Item(Cnt1).FS50140R)
                                                End If
                                                ' Printed as stored, without cmpMark, unlike the
                                                ' amount on "1" rows.
                                                rsTmp = .setFieldLines(sirLine + 1, "入出金", String.Format("{0,11:###,###,##0}", _
                                                 FS50ArrayList.Item(Cnt1).FS50200R))

                                            End If '伝票取引

                                            ' "1" rows add their signed amount and "2" rows
                                            ' subtract FS50200R; any other value leaves the
                                            ' balance unchanged. For example, a balance of 10,000
                                            ' plus a 3,000 sale with mark 1 gives 13,000, and a
                                            ' 5,000 "2" row then gives 8,000.
                                            If FS50ArrayList.Item(Cnt1).FS50010R = "1" Then
                                                Zangetsu = Zangetsu + (cmpMark((FS50ArrayList.Item(Cnt1).FS50010R), _
                                                 FS50ArrayList.Item(Cnt1).FS50020R) * FS50ArrayList.Item(Cnt1).FS50200R)
                                            ElseIf FS50ArrayList.Item(Cnt1).FS50010R = "2" Then
                                                Zangetsu = Zangetsu - FS50ArrayList.Item(Cnt1).FS50200R
                                            End If
                                            rsTmp = .setFieldLines(sirLine + 1, "差引金額", String.Format("{0,11:###,###,##0}", Zangetsu))
                                            ' The remark FS50230R appears only on the first row of
                                            ' a "1" document.
                                            If FS50ArrayList.Item(Cnt1).FS50010R = "1" _
                                                AndAlso FS50ArrayList.Item(Cnt1).FS50060R = 1 Then
                                                rsTmp = .setFieldLines(sirLine + 1, "備考", FS50ArrayList.Item(Cnt1).FS50230R)
                                            End If
                                            sirLine = sirLine + 1

                                        Else
                                            '対象月消費税
                                            If chkDenZei.Checked Then
                                                ' A page break is taken only for a nonzero tax
                                                ' amount, so a zero tax row never starts a page.
                                                If FS50ArrayList.Item(Cnt1).FS50200R <> 0 AndAlso sirLine > 38 Then
                                                    rsTmp = .DrawForm()
                                                    If rsTmp <> 0 Then
                                                        Return False
                                                    End If

                                                    rsTmp = .NewPage
                                                    If rsTmp <> 0 Then
                                                        Return False
                                                    End If

                                                    pCnt = pCnt + 1
                                                    sirLine = 0

                                                    '売上基本項目印刷
                                                    If (motoHeader(FT10ArrayList, i, keiMonth, pCnt, Zangetsu) = False) Then
                                                        Return False
                                                    End If
                                                End If
                                                ' The counter moves before the fields are written,
                                                ' so the writes use sirLine itself; a zero amount
                                                ' still uses up a blank line.
                                                sirLine = sirLine + 1
                                                If FS50ArrayList.Item(Cnt1).FS50200R <> 0 Then
                                                    ' With uriKin at 3,500 this reads "(課税対象3,500)*".
                                                    Dim strZei As String = "(課税対象" + Format(uriKin, "#,##0") + ")" & "*"
                                                    rsTmp = .setFieldLines(sirLine, "商品名", strZei)
                                                    rsTmp = .setFieldLines(sirLine, "金額", String.Format("{0,11:###,###,##0}", _
                                                    (cmpMark((FS50ArrayList.Item(Cnt1).FS50010R), _
                                                             (FS50ArrayList.Item(Cnt1).FS50020R)) * FS50ArrayList.Item(Cnt1).FS50200R)))
                                                End If
                                            End If
                                        End If
                                    Else
                                        '対象月繰越
                                        If FS50ArrayList.Item(Cnt1).FS50200R <> 0 Then

                                            If sirLine > 38 Then
                                                rsTmp = .DrawForm()
                                                If rsTmp <> 0 Then
                                                    Return False
                                                End If

                                                rsTmp = .NewPage
                                                If rsTmp <> 0 Then
                                                    Return False
                                                End If

                                                pCnt = pCnt + 1
                                                sirLine = 0

                                                '売上基本項目印刷
                                                If (motoHeader(FT10ArrayList, i, keiMonth, pCnt, Zangetsu) = False) Then
                                                    Return False
                                                End If
                                            End If
                                        End If

                                        rsTmp = .setFieldLines(sirLine + 1, "商品名", cvCharByte(FS50ArrayList.Item(Cnt1).FS50140R, 1, 40))
                                        ukeata = (FS50ArrayList.Item(Cnt1).FS50200R * _
                                        cmpMark((FS50ArrayList.Item(Cnt1).FS50010R), (FS50ArrayList.Item(Cnt1).FS50020R)))
                                        rsTmp = .setFieldLines(sirLine + 1, "金額", String.Format("{0,11:###,###,##0}", ukeata))
                                        ' The balance adds FS50200R as stored, while the amount
                                        ' printed on this line is multiplied by cmpMark.
                                        Zangetsu = Zangetsu + FS50ArrayList.Item(Cnt1).FS50200R
                                        rsTmp = .setFieldLines(sirLine + 1, "差引金額", String.Format("{0,11:###,###,##0}", Zangetsu))

                                        sirLine = sirLine + 1
                                    End If

                                    ' With chkKaipage checked, every row except the last ends its
                                    ' page, so each row gets a page of its own; the last page is
                                    ' left for the DrawForm after the loop.
                                    If chkKaipage.Checked Then
                                        If Cnt1 < FS50ArrayList.Count - 1 Then
                                            rsTmp = .DrawForm()
                                            If rsTmp <> 0 Then
                                                Return False
                                            End If

                                            rsTmp = .NewPage
                                            If rsTmp <> 0 Then
                                                Return False
                                            End If

                                            pCnt = pCnt + 1
                                            sirLine = 0

                                            '売上基本項目印刷
                                            If (motoHeader(FT10ArrayList, i, keiMonth, pCnt, Zangetsu) = False) Then
                                                Return False
                                            End If
                                        End If
                                    End If

                                Next Cnt1

                            End If

                            ' Draws the customer's final page, whether or not any rows were
                            ' printed.
                            rsTmp = .DrawForm()
                            If rsTmp <> 0 Then
                                Return False
                            End If

                        End If

                    End If '対象月繰越

                    Call barDisp("得意先元帳", i, FT10ArrayList.Count, Nothing)
                Next

                ' Closes the document after all customers; Preview or Print follows only if it
                ' succeeds.
                rsTmp = .EndDoc
                If rsTmp <> 0 Then
                    Return False
                End If
                Call barDisp(Nothing, 0, 0, "得意先元帳")

                ' Skips output when no customer ever had a page started.
                If pCnt > 0 Then
                    If blnPreview Then
                        .Preview()
                        With frmkanriPrint
                            ' A form must stop being top-level before it can be added to another
                            ' control's Controls collection; WinForms raises an error otherwise.
                            .TopLevel = False
                            .Location = New Point(30, 30)
                            MellaVex.Controls.Add(frmkanriPrint)
                            .Show()
                            .BringToFront()
                        End With
                    Else
                        .Print()
                    End If
                End If
            End With
            Return True

        Catch ex As Exception
            ' Rethrows with the original stack trace, so the caller sees the failure while the
            ' Finally block still runs.
            Throw

        Finally
            ' Undoes the wait cursor set before row printing, on success, on early return and on
            ' exception alike.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        End Try

    End Function

    '*-------------------------------------------------------------------------
    '* 機能     : 得意先元帳ヘッダー部印刷処理
    '*
    '* 機能説明 : 得意先元帳のヘッダー部の印刷を行います．
    '*
    '* 返り値   : True - 正常終了
    '*-------------------------------------------------------------------------
    Private Function motoHeader(ByRef FT10ArrayList As ArrayList, _
        ByVal i As Integer, ByVal keiMonth As String, ByVal pCnt As Integer, _
        ByVal lngZan As Long) As Boolean

        Dim j As Integer = 0
        Dim rsTmp As Integer = 0
        Dim strDate As String = Nothing
        Dim uriKey As String

        Try
            With frmkanriPrint.管理表AxFBRX.FbReports
                ' The creation date is taken from the clock at each call, so every page of a run
                ' normally shows the same date.
                rsTmp = .setFieldText("作成年", CStr(Now.Year))
                rsTmp = .setFieldText("作成月", CStr(Now.Month))
                rsTmp = .setFieldText("作成日", CStr(Now.Day))

                ' With chkKikan checked the period reads as a from–to range; otherwise it names
                ' the single start month.
                If chkKikan.Checked = True Then
                    strDate = cmbNen.Text & "年" & cmbMonth.Text & "月～" & cmbtoNen.Text & "年" & cmbtoMonth.Text & "月迄"
                Else
                    strDate = cmbNen.Text & "年" & cmbMonth.Text & "月分"
                End If

                rsTmp = .setFieldText("処理年月", strDate)
                rsTmp = .setFieldText("経過月", keiMonth)
                rsTmp = .setFieldText("ページカウンタ", CStr(pCnt))
                ' The code is padded to 13 characters, e.g. "A12" becomes "(A12          ) "
                ' followed by the name, which keeps the names aligned.
                uriKey = "(" & FT10ArrayList.Item(i).uriCode.PadRight(13) & ") " & FT10ArrayList.Item(i).uriName
                rsTmp = .setFieldText("得意先名", uriKey)

                If pCnt = 1 Then
                    rsTmp = .setFieldLines(0, "商品名", "【前月繰越】")
                Else
                    rsTmp = .setFieldLines(0, "商品名", "【前頁繰越】")
                End If
                rsTmp = .setFieldLines(0, "差引金額", String.Format("{0,11:###,###,##0}", lngZan))
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try

    End Function

    '*-------------------------------------------------------------------------
    '* 機能     : uriMeiSQL
    '* 機能説明 : 入力されたキーを基に該当する売上明細伝票SQL文
    '*            を返す
    '* 返り値   : SQL文
    '*-------------------------------------------------------------------------
    '---20090422 既存の消費税対応-----------------------------------------------------------
    Private Function uriMeiSQL(ByRef ftoDate As fromToDate, _
                Optional ByVal blnMeifetch As Boolean = False, Optional ByVal tkCode As String = Nothing) As String

        ' Returns the query text for FS50 rows. With blnMeifetch True, it selects one customer's
        ' rows inside the start–end day range; otherwise it selects every customer's rows up to
        ' the end day.
        Dim pSQL As String = Nothing

        Try
            ' The comparison is on the column's string value, so it follows text ordering against
            ' '2'.
            pSQL = "select * from FS50 where FS50010 <= '2'"
            pSQL = pSQL + " and FS50060 <>" & 99
            If blnMeifetch Then
                pSQL = pSQL + " and FS50040 between '" & ftoDate.startDay & "'"
                pSQL = pSQL & " and " & "'" & ftoDate.endDay & "'"
                ' The code is trimmed and any single quote is doubled, e.g. AB'C becomes 'AB''C'
                ' inside the literal.
                pSQL = pSQL & " and " & "FS50070 = " & "'" & Trim(tkCode).Replace("'", "''") & "'"
            Else
                ' Without blnMeifetch there is no lower date bound, so all earlier rows are
                ' included.
                pSQL = pSQL + " and FS50040 <= '" & ftoDate.endDay & "'"
            End If
            pSQL = pSQL + " and FS50260 <> '*'" '-- 20140421 請求機能の追加に伴う追加 --
            ' Rows are grouped by FS50070 and dated in order; the detail fetch adds FS50010,
            ' FS50050 and FS50060, so rows of one document come out together and in FS50060 order.
            pSQL = pSQL & " order by FS50070,FS50040"
            If blnMeifetch Then
                pSQL = pSQL & ",FS50010,FS50050,FS50060"
            End If

            Return pSQL

        Catch ex As Exception
            Throw

        End Try

    End Function

End Class
