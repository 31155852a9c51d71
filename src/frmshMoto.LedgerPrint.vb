' Prints a supplier ledger report through an FBR report document: one section per supplier, each
' section starting from that supplier's opening balance and listing detail rows with a running
' balance. shiMotoPrint walks FS10ArrayList, reads the detail rows in FS50ArrayList once
' shMeiSet(True, i) returns True, and calls motoHeader at every new page. The running balance
' lngZan and the slip subtotal curTotal carry across page breaks. A page break always follows the
' order DrawForm, NewPage, then header. shMeiSQL builds the detail query, either for one supplier
' within a date range or for all rows up to an end date.
Option Strict Off
Option Explicit On
Imports FBR

Partial Public Class frmshMoto
    Inherits System.Windows.Forms.Form

    '**********************************************
    '   仕入先品名別採集表 印刷処理
    '**********************************************
    Private Function shiMotoPrint(ByRef FS10ArrayList As ArrayList, Optional ByVal blnPreview As Boolean = False) As Boolean
        ' i indexes suppliers in FS10ArrayList, and j counts detail lines already written on the
        ' current page. A nonzero intFbrtn from any page-level FBR call jumps to shiMotoPrintERR.
        Dim i As Integer = 0
        Dim j, intFbrtn, k As Integer
        Dim lngX As Long = 0
        Dim fjDate As fromToDate = New fromToDate
        ' intInnji is the page number within the current supplier, and the header shows it.
        ' Because it is never set back to 0, it is also nonzero exactly when at least one page was
        ' started, which the preview/print check relies on.
        Dim intInnji As Integer = 0
        Dim lngZan As Long = 0
        ' Computed once from the month combo and printed unchanged in every page header's 経過月
        ' field.
        Dim KeiMonth As String = keiM(cmbMonth.Text)
        Dim curTotal As Long = 0
        Dim curQty As Single = 0
        Dim curAmt As Long = 0

        Try
            With frmkanriPrint
                .Text = "仕入先元帳"
                With .管理表AxFBRX.FbReports()
                    ' The layout file KAIMOTO.fbd comes from the FBD folder under the application
                    ' path. BeginDoc must succeed before any page is added.
                    .FileName = FETCHCLS.GetAppPath() & "\FBD\KAIMOTO.fbd"
                    .Title = "仕入先元帳プリンタ出力"
                    .PaperName = "A4"
                    intFbrtn = .BeginDoc()
                    If intFbrtn <> 0 Then GoTo shiMotoPrintERR

                    ' 仕入先コード順のループ
                    For i = 0 To FS10ArrayList.Count - 1
                        ' Rows whose kaiCode compares equal to Nothing print nothing, but the
                        ' progress bar still advances for them.
                        If FS10ArrayList.Item(i).kaiCode <> Nothing Then

                            ' The running balance restarts from this supplier's kaizZan, so
                            ' balances never carry from one supplier to the next.
                            lngZan = FS10ArrayList.Item(i).kaizZan
                            'Modified 2013-June-1
                            If motoPrint(FS10ArrayList, i) Then

                                intFbrtn = .NewPage()
                                If intFbrtn <> 0 Then GoTo shiMotoPrintERR

                                ' The page counter restarts at 1 for each supplier, so the first
                                ' header labels row 0 as the previous month's carry-over.
                                intInnji = 1
                                If motoHeader(FS10ArrayList, i, KeiMonth, intInnji, lngZan) = False Then GoTo shiMotoPrintERR

                                ' 弥生 I/O 1.03
                                If shMeiSet(True, i) Then
                                    ' The Finally block restores the default cursor, even when an
                                    ' error occurs.
                                    Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                                    j = 0
                                    ' Each detail row takes one of three paths: FS50060R other
                                    ' than 98 and not isZei is a normal line; not 98 but isZei is
                                    ' a tax line, printed only when chkDenZei is checked; 98 is
                                    ' its own kind of line.
                                    For lngX = 0 To FS50ArrayList.Count - 1
                                        If FS50ArrayList.Item(lngX).FS50060R <> 98 Then
                                            If Not isZei(FS50ArrayList.Item(lngX).FS50120R) Then

                                                ' With j counting written lines, rows 1 to 39 fit on
                                                ' a page. When j reaches 39, the current page is
                                                ' drawn and a new page and header are started before
                                                ' writing.
                                                If j > 38 Then
                                                    intFbrtn = .DrawForm()
                                                    If intFbrtn <> 0 Then GoTo shiMotoPrintERR
                                                    intFbrtn = .NewPage()
                                                    If intFbrtn <> 0 Then GoTo shiMotoPrintERR
                                                    intInnji = intInnji + 1
                                                    j = 0
                                                    If motoHeader(FS10ArrayList, i, KeiMonth, intInnji, lngZan) = False Then GoTo shiMotoPrintERR
                                                End If

                                                ' The date and slip number print on the first line
                                                ' of a slip and again at the top of each page.
                                                ' curTotal restarts only at a slip's first line.
                                                If FS50ArrayList.Item(lngX).FS50060R = 1 Or j = 0 Then
                                                    intFbrtn = .setFieldLines(j + 1, "伝票日付", FS50ArrayList.Item(lngX).FS50030R)
                                                    intFbrtn = .setFieldLines(j + 1, "伝票番号", FS50ArrayList.Item(lngX).FS50050R)
                                                    If FS50ArrayList.Item(lngX).FS50060R = 1 Then curTotal = 0
                                                End If
                                                ' Rows with FS50010R "3" fill the item columns, and
                                                ' every other type fills 取引 from hName and 入出金.
                                                ' Within those other types, FS50020R "5" also fills
                                                ' 単価 from the first 6 characters of FS50120R, 金額
                                                ' from FS50240R and 備考 from FS50140R.
                                                If FS50ArrayList.Item(lngX).FS50010R = "3" Then
                                                    intFbrtn = .setFieldLines(j + 1, "取引", kName(FS50ArrayList.Item(lngX).FS50010R, FS50ArrayList.Item(lngX).FS50020R))
                                                    intFbrtn = .setFieldLines(j + 1, "商品コード", FS50ArrayList.Item(lngX).FS50120R)
                                                    intFbrtn = .setFieldLines(j + 1, "商品名", cvCharByte(FS50ArrayList.Item(lngX).FS50140R, 1, 40))
                                                    ' Quantity and amount are both multiplied by
                                                    ' cmpMark's result for the row's type and subtype.
                                                    ' For example, if cmpMark returned -1, a quantity of
                                                    ' 10 would print as -10.
                                                    curQty = FS50ArrayList.Item(lngX).FS50180R * cmpMark(FS50ArrayList.Item(lngX).FS50010R, FS50ArrayList.Item(lngX).FS50020R)
                                                    intFbrtn = .setFieldLines(j + 1, "数量", Format(curQty, editSu(8)))
                                                    intFbrtn = .setFieldLines(j + 1, "単位", cvCharByte(FS50ArrayList.Item(lngX).FS50160R, 1, 6))
                                                    ' The field is right-aligned to width 9 with two
                                                    ' decimals, so 12.5 prints as "    12.50".
                                                    intFbrtn = .setFieldLines(j + 1, "単価", String.Format("{0,9:#####0.00}", FS50ArrayList.Item(lngX).FS50190R))
                                                    curAmt = FS50ArrayList.Item(lngX).FS50200R * cmpMark(FS50ArrayList.Item(lngX).FS50010R, FS50ArrayList.Item(lngX).FS50020R)
                                                    intFbrtn = .setFieldLines(j + 1, "金額", String.Format("{0,11:###,###,##0}", curAmt))
                                                    ' Only the first character of the SyzeiName result
                                                    ' goes into the 税 column.
                                                    intFbrtn = .setFieldLines(j + 1, "税", Strings.Left(SyzeiName(FS50ArrayList.Item(lngX).FS50170R), 1))
                                                    ' curTotal sums the signed amounts of type "3" lines
                                                    ' whose FS50170R is "1". The tax line prints that
                                                    ' sum later.
                                                    If FS50ArrayList.Item(lngX).FS50170R = "1" Then
                                                        curTotal += cmpMark(FS50ArrayList.Item(lngX).FS50010R, FS50ArrayList.Item(lngX).FS50020R) * FS50ArrayList.Item(lngX).FS50200R
                                                    End If
                                                Else
                                                    intFbrtn = .setFieldLines(j + 1, "取引", hName(FS50ArrayList.Item(lngX).FS50020R))
                                                    intFbrtn = .setFieldLines(j + 1, "商品名", cvCharByte(FS50ArrayList.Item(lngX).FS50230R, 1, 40))
                                                    If FS50ArrayList.Item(lngX).FS50020R = "5" Then
                                                        intFbrtn = .setFieldLines(j + 1, "単価", Strings.Left(FS50ArrayList.Item(lngX).FS50120R, 6))
                                                        intFbrtn = .setFieldLines(j + 1, "金額", FS50ArrayList.Item(lngX).FS50240R)
                                                        intFbrtn = .setFieldLines(j + 1, "備考", FS50ArrayList.Item(lngX).FS50140R)
                                                    End If
                                                    intFbrtn = .setFieldLines(j + 1, "入出金", String.Format("{0,11:###,###,##0}", FS50ArrayList.Item(lngX).FS50200R))
                                                End If

                                                ' Balance update: a type "3" row adds its signed
                                                ' amount and a type "4" row subtracts its raw
                                                ' amount. For example, 50,000 plus a type "3" amount
                                                ' of 8,000 (cmpMark 1) gives 58,000, and a type "4"
                                                ' amount of 20,000 then gives 38,000.
                                                If FS50ArrayList.Item(lngX).FS50010R = "3" Then
                                                    lngZan = lngZan + cmpMark(FS50ArrayList.Item(lngX).FS50010R, FS50ArrayList.Item(lngX).FS50020R) * FS50ArrayList.Item(lngX).FS50200R
                                                ElseIf FS50ArrayList.Item(lngX).FS50010R = "4" Then
                                                    lngZan = lngZan - FS50ArrayList.Item(lngX).FS50200R
                                                End If
                                                intFbrtn = .setFieldLines(j + 1, "差引金額", String.Format("{0,11:###,###,##0}", lngZan))

                                                ' Only a slip's first line, where FS50060R is 1,
                                                ' gets 備考 from FS50230R.
                                                If FS50ArrayList.Item(lngX).FS50010R = "3" AndAlso FS50ArrayList.Item(lngX).FS50060R = 1 Then
                                                    intFbrtn = .setFieldLines(j + 1, "備考", FS50ArrayList.Item(lngX).FS50230R)
                                                End If
                                                j = j + 1

                                            ElseIf chkDenZei.Checked Then
                                                ' A tax line can trigger a page break only when its
                                                ' amount is nonzero. A zero-amount tax line still
                                                ' uses up a line (j increases) but writes no fields.
                                                If FS50ArrayList.Item(lngX).FS50200R <> 0 AndAlso j > 38 Then
                                                    intFbrtn = .DrawForm()
                                                    If intFbrtn <> 0 Then GoTo shiMotoPrintERR
                                                    intFbrtn = .NewPage()
                                                    If intFbrtn <> 0 Then GoTo shiMotoPrintERR
                                                    intInnji = intInnji + 1
                                                    j = 0
                                                    If motoHeader(FS10ArrayList, i, KeiMonth, intInnji, lngZan) = False Then GoTo shiMotoPrintERR
                                                End If
                                                ' j + +1 is simply j + 1. Because fields are then
                                                ' written at index j rather than j + 1, they land on
                                                ' the same row the other paths use.
                                                j = j + +1
                                                If FS50ArrayList.Item(lngX).FS50200R <> 0 Then
                                                    ' For example, a curTotal of 12345 gives
                                                    ' "(課税対象12,345)*" in the 商品名 column.
                                                    Dim curstr As String = "(課税対象" & Format(curTotal, "#,##0") & ")*"
                                                    'Modified 2013-June-1
                                                    intFbrtn = .setFieldLines(j, "商品名", curstr)
                                                    intFbrtn = .setFieldLines(j, "金額", String.Format("{0,11:###,###,##0}", (cmpMark(FS50ArrayList.Item(lngX).FS50010R, FS50ArrayList.Item(lngX).FS50020R) _
                                                                                  * FS50ArrayList.Item(lngX).FS50200R)))
                                                End If
                                            End If

                                        Else

                                            ' For FS50060R 98 rows, only a nonzero amount can
                                            ' cause a page break. The row itself is written either
                                            ' way.
                                            If FS50ArrayList.Item(lngX).FS50200R <> 0 Then
                                                If j > 38 Then
                                                    intFbrtn = .DrawForm()
                                                    If intFbrtn <> 0 Then GoTo shiMotoPrintERR
                                                    intFbrtn = .NewPage()
                                                    If intFbrtn <> 0 Then GoTo shiMotoPrintERR
                                                    intInnji = intInnji + 1
                                                    j = 0
                                                    If motoHeader(FS10ArrayList, i, KeiMonth, intInnji, lngZan) = False Then GoTo shiMotoPrintERR
                                                End If
                                            End If

                                            intFbrtn = .setFieldLines(j + 1, "商品名", cvCharByte(FS50ArrayList.Item(lngX).FS50140R, 1, 40))
                                            ' The printed amount is multiplied by cmpMark, but the
                                            ' balance on the next line adds the raw FS50200R
                                            ' without that factor.
                                            curAmt = FS50ArrayList.Item(lngX).FS50200R * cmpMark(FS50ArrayList.Item(lngX).FS50010R, FS50ArrayList.Item(lngX).FS50020R)
                                            intFbrtn = .setFieldLines(j + 1, "金額", String.Format("{0,11:###,###,##0}", curAmt))
                                            lngZan = lngZan + FS50ArrayList.Item(lngX).FS50200R
                                            intFbrtn = .setFieldLines(j + 1, "差引金額", String.Format("{0,11:###,###,##0}", lngZan))

                                            j = j + 1
                                        End If

                                        ' When chkKaipage is checked, every detail row except the
                                        ' last one ends its page. This happens even for tax rows
                                        ' that wrote nothing.
                                        If chkKaipage.Checked = True Then
                                            If lngX < FS50ArrayList.Count - 1 Then
                                                intFbrtn = .DrawForm()
                                                If intFbrtn <> 0 Then GoTo shiMotoPrintERR
                                                intFbrtn = .NewPage()
                                                If intFbrtn <> 0 Then GoTo shiMotoPrintERR
                                                intInnji = intInnji + 1
                                                j = 0
                                                If motoHeader(FS10ArrayList, i, KeiMonth, intInnji, lngZan) = False Then GoTo shiMotoPrintERR
                                            End If
                                        End If
                                    Next lngX
                                End If

                                ' Closes this supplier's last page, so the next supplier always
                                ' starts on a fresh page.
                                intFbrtn = .DrawForm()
                                If intFbrtn <> 0 Then GoTo shiMotoPrintERR
                            End If
                        End If
                        ' Progress is reported with the current index and the total supplier count
                        ' after every supplier row.
                        Call barDisp("仕入先元帳", i, FS10ArrayList.Count)
                    Next i

                    ' EndDoc must come after the last DrawForm and before Preview or Print.
                    intFbrtn = .EndDoc()
                    If intFbrtn <> 0 Then GoTo shiMotoPrintERR
                    Call barDisp(, , , "仕入先元帳")

                    ' Nothing is shown or printed when no supplier produced a page.
                    If intInnji > 0 Then
                        If blnPreview = True Then
                            .Preview()
                            ' The form is made non-top-level before being added to
                            ' MellaVex.Controls, because WinForms refuses to add a top-level form
                            ' as a child control. It then sits at (30, 30) inside that container.
                            frmkanriPrint.TopLevel = False
                            frmkanriPrint.Location = New Point(30, 30)
                            MellaVex.Controls.Add(frmkanriPrint)
                            frmkanriPrint.Show()
                            frmkanriPrint.BringToFront()
                        Else
                            .Print()
                        End If
                    End If

                End With

                ' This point is reached only when no FBR call failed. Exit Try then runs Finally
                ' and falls past the error label with True already set.
                shiMotoPrint = True
                Exit Try
            End With

        Catch ex As Exception
            ' The exception is rethrown with its original stack. Finally still resets the cursor.
            Throw
        Finally
            System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
        End Try
' Every GoTo on an FBR error lands here without setting the result, so the function returns its
' default False.
shiMotoPrintERR:

    End Function


    '**********************************************
    '   仕入先元帳 ページヘッダ設定
    '**********************************************
    Private Function motoHeader(ByRef FT10ArrayList As ArrayList, _
                                       ByVal i As Integer, _
                                      ByVal keiMonth As String, _
                                      ByVal pCnt As Integer, _
                                      ByVal lngZan As Long) As Boolean
        ' Writes the header fields of the current page and the carry-over row 0. The caller passes
        ' the page number and the balance at the moment of the page break.
        Dim intFbrtn As Integer
        Dim j As Integer = 0

        intFbrtn = 0

        Try
            With frmkanriPrint.管理表AxFBRX.FbReports()
                ' The creation date fields come from the clock at each page's header, not from the
                ' selected period.
                intFbrtn = .setFieldText("作成年", Year(Now))
                intFbrtn = .setFieldText("作成月", Month(Now))
                intFbrtn = .setFieldText("作成日", Microsoft.VisualBasic.DateAndTime.Day(Now))
                Dim tt As String = Nothing
                ' With chkKikan checked, the period reads as a from–to span built from both
                ' year/month combo pairs. Otherwise it shows the single starting year and month
                ' followed by 月分.
                If chkKikan.Checked = True Then
                    tt = cmbNen.Text & "年" & cmbMonth.Text & "月～" & cmbtoNen.Text & "年" & cmbtoMonth.Text & "月迄"
                Else
                    tt = cmbNen.Text & "年" & cmbMonth.Text & "月分"
                End If

                intFbrtn = .setFieldText("処理年月", tt)

                intFbrtn = .setFieldText("経過月", keiMonth)
                intFbrtn = .setFieldText("ページカウンタ", pCnt)

                ' The code is padded to 13 characters so names line up. For example, code "A1"
                ' becomes "(A1           ) " followed by the name.
                Dim hText As String = "(" & FS10ArrayList.Item(i).kaiCode.PadRight(13) & ") " & FS10ArrayList.Item(i).kaiName
                intFbrtn = .setFieldText("仕入先名", hText)

                ' Row 0 sits above detail rows 1 to 39. It carries the previous month's balance on
                ' page 1 and the previous page's balance on later pages.
                If pCnt = 1 Then
                    intFbrtn = .setFieldLines(0, "商品名", "【前月繰越】")
                Else
                    intFbrtn = .setFieldLines(0, "商品名", "【前頁繰越】")
                End If
                ' Shows the balance passed in, which on later pages is the running total at the
                ' moment of the break.
                intFbrtn = .setFieldLines(0, "差引金額", String.Format("{0,11:###,###,##0}", lngZan))

            End With
            ' Any exception from the FBR calls is rethrown, so the caller's False-on-error path
            ' applies only to returned codes.
            motoHeader = True

        Catch ex As Exception
            Throw

        End Try
    End Function

    '**********************************************
    ' 明細SQL文の作成
    '**********************************************
    Private Function shMeiSQL(ByRef ftoDate As fromToDate, _
                      Optional ByVal blnMeifetch As Boolean = False, _
                      Optional ByVal tkCode As String = Nothing) As String
        ' Builds the SQL text for detail rows. The selection depends on blnMeifetch.
        Dim strSQL As String = Nothing

        Try
            ' '3' is compared as a string, so the FS50010 filter is lexical. Rows with FS50060
            ' equal to 99 are excluded in both modes.
            strSQL = "select * from FS50 where FS50010 >= '3'"
            strSQL = strSQL & " and FS50060 <>" & 99
            If blnMeifetch Then
                ' In detail mode the FS50040 filter is inclusive at both startDay and endDay and
                ' is limited to one supplier code.
                strSQL = strSQL & " and FS50040 between '" & ftoDate.startDay & "'"
                strSQL = strSQL & " and '" & ftoDate.endDay & "'"
                ' The code is trimmed and single quotes are doubled before it is embedded. For
                ' example, O'K becomes 'O''K' in the SQL.
                strSQL = strSQL & " and FS50070 = '" & Replace(Trim(tkCode), "'", "''") & "'"
            Else
                ' Without blnMeifetch, all suppliers' rows up to endDay are included, with no
                ' start bound.
                strSQL = strSQL & " and FS50040 <= '" & ftoDate.endDay & "'"
            End If
            ' Rows with FS50260 equal to '*' are always excluded.
            strSQL = strSQL & " and FS50260 <> '*'"
            strSQL = strSQL & " order by FS50070,FS50040"
            If blnMeifetch Then
                ' In detail mode, the extra sort keys keep each slip's lines together in FS50060
                ' order after supplier and date. The first-line checks in shiMotoPrint rely on
                ' this order.
                strSQL = strSQL & ",FS50010,FS50050,FS50060"
            End If

            shMeiSQL = strSQL

        Catch ex As Exception
            Throw

        End Try
    End Function
End Class
