Partial Public Class frmNpShiire
    Inherits System.Windows.Forms.Form

#Region " Print Function "

    '--------------------------------------------------------------------------------
    '   プリンタ初期化
    '
    '   戻り値　:True=成功/False=失敗
    '   機能説明:1.プリンタを初期化する
    '   備考　　:
    '--------------------------------------------------------------------------------
    Private Function intPrint() As Boolean

        ' Builds a fresh PrintDocument on each call, so handlers and settings from an earlier call
        ' stay on the old object. The printer setup, font, handlers and preview dialog are all
        ' prepared before the preview is shown. It returns True when every step succeeds, and any
        ' exception is passed to the caller instead of returning False.
        Try
            'PrintDocument オブジェクトを生成 
            prtDoc = New System.Drawing.Printing.PrintDocument()

            'B4サイズの用紙を設定
            Dim bSize As System.Drawing.Printing.PaperSize = Nothing
            ' Declared as Object, so PaperName is resolved late and needs Option Strict Off. The
            ' first paper whose name contains "B4" wins.
            Dim pSize As Object
            With prtDoc.PrinterSettings
                ' A new PrintDocument's PrinterSettings refer to the default printer, so only that
                ' printer's paper list is searched.
                For Each pSize In .PaperSizes
                    If pSize.PaperName Like "*B4*" Then
                        bSize = pSize
                        Exit For
                    End If
                Next
            End With
            ' When no paper name contains "B4", the printer's own default paper size is kept and
            ' printing still goes ahead.
            If bSize IsNot Nothing Then prtDoc.DefaultPageSettings.PaperSize = bSize

            '印刷するフォントを指定
            prtFont = New Font("ＭＳ 明朝", 12)

            '用紙の向きを設定
            prtDoc.DefaultPageSettings.Landscape = True

            'ドキュメントの印刷を行うためのPrintControllerを指定
            prtDoc.PrintController = New System.Drawing.Printing.StandardPrintController()

            '印刷を実行する際にプリンタに渡されるデータを作成するPrintPageイベントハンドラを追加
            AddHandler prtDoc.PrintPage, AddressOf prtDoc_PrintPage
            ' Both handlers are attached to the new prtDoc only, so repeated calls do not stack
            ' handlers on one document.
            AddHandler prtDoc.QueryPageSettings, AddressOf prtPageSet

            ' The preview dialog renders pages through prtDoc's PrintPage handler, so the page
            ' content comes from that handler and not from this method.
            prtView = New PrintPreviewDialog

            prtView.Document = prtDoc
            prtView.StartPosition = FormStartPosition.CenterParent
            prtView.Width = 800
            prtView.Height = 600
            ' A zoom of 0.5 shows each landscape page at half size inside the 800 by 600 window.
            prtView.PrintPreviewControl.Zoom = 0.5

            Return True

        Catch ex As Exception
            ' A bare Throw keeps the original stack trace for the caller.
            Throw

        End Try

    End Function

    '--------------------------------------------------------------------------------
    '   印刷処理
    '--------------------------------------------------------------------------------
    Private Sub prtProc(ByVal Row As Integer, ByVal Col As Integer, ByVal printStr As String)
        ' Maps a text row to a vertical position as the row number times the font's line height on
        ' prtObj. Col is used directly as the X position. For example, with a line height of 18.4,
        ' row 5 gives 92 after CType rounds to Integer.
        Dim Y As Integer = 0
        Try
            '高さを計算
            Y = CType(Row * prtFont.GetHeight(prtObj), Integer)
            '指定された文字列、フォント、ブラシ、および Point 構造体
            prtObj.DrawString(printStr, prtFont, Brushes.Black, CType(Col, Single), CType(Y, Single))

        Catch ex As Exception
            Throw

        End Try

    End Sub

    '--------------------------------------------------------------------------------
    '   罫線
    '--------------------------------------------------------------------------------
    Private Sub prtLine(ByVal Row As Integer, ByVal startCol As Integer, ByVal endCol As Integer)
        ' Uses the same row-to-Y mapping as prtProc, so a rule at row N lies along the top edge of
        ' text printed at row N.
        Dim Y As Integer = 0
        '高さを計算
        Y = CType(Row * prtFont.GetHeight(prtObj), Integer)
        ' The same Y is passed for both ends, so the rule is horizontal from startCol to endCol.
        prtLineDraw(prtObj, Pens.Black, startCol, Y, endCol, Y)

    End Sub

    '--------------------------------------------------------------------------------
    ' 伝票合計印字
    '   戻り値　:True=データ無し/False=データ有り
    '   機能説明:1.仕入伝票の日報計算・印字
    '--------------------------------------------------------------------------------
    Private Function DenprintMei(ByRef in1Dtb() As Long, ByRef in1Mtb() As Long, ByRef in2Dtb() As Long, ByRef in2Mtb() As Long) As Boolean

        ' The ByRef parameters share names with the form's fields and hide them inside this
        ' function.
        Dim idx As Integer = 0
        ' Daily and monthly net purchase totals, filled from the in1 arrays and printed on the
        ' totals row.
        Dim dayPrice As Long = 0
        Dim monPrice As Long = 0
        ' Daily and monthly payment totals, built up by the loop below from 0.
        Dim waridaiD As Long = 0
        Dim waridaiM As Long = 0
        ' The purchase total is purchases minus returns minus discounts plus tax, e.g. 100,000 -
        ' 5,000 - 2,000 + 7,440 = 100,440. The in1 arrays need at least 5 elements and the in2
        ' arrays 9; indexes 4 and 8 hold the slip counts.
        Try

            '仕入部分
            '日計
            dayPrice = in1Dtb(0) - in1Dtb(1) - in1Dtb(2) + in1Dtb(3)
            '月計
            monPrice = in1Mtb(0) - in1Mtb(1) - in1Mtb(2) + in1Mtb(3)

            '支払部分
            For idx = 0 To 7
                ' The payment total adds all eight payment kinds, 0 to 7, including the
                ' adjustment. Index 8 is the slip count and is left out.
                waridaiD = waridaiD + in2Dtb(idx)
                ' The monthly total is built in the same pass, so both totals cover the same eight
                ' indexes.
                waridaiM = waridaiM + in2Mtb(idx)
            Next
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' Row 1 shows the selected year, month and day from the combo boxes, joined with
            ' hyphens.
            prtProc(1, 10, Me.cmbNen.Text + "-" + Me.cmbMonth.Text + "-" + Me.cmbDay.Text)
            prtProc(1, 310, "≪　伝票合計　≫")

            ' The purchase block uses X 110 to 450, with daily amounts at 220 and monthly amounts
            ' at 350. The payment block uses X 510 to 850, with daily amounts at 620 and monthly
            ' amounts at 750.
            prtProc(3, 290, "【仕入】")
            prtProc(3, 690, "【支払】")

            prtProc(4, 280, "日報")
            prtProc(4, 410, "月報")
            prtProc(4, 680, "日報")
            prtProc(4, 810, "月報")

            ' This rule sits at the top of row 5, above the first amount row.
            prtLine(5, 110, 850)

            ' Item rows use odd rows from 5 to 19, which leaves a blank row between entries.
            prtProc(5, 110, "仕　入")
            ' Right-aligned in 11 characters with grouping, e.g. 1234567 prints as "  1,234,567";
            ' zero prints as "0".
            prtProc(5, 220, String.Format("{0,11:###,###,##0}", in1Dtb(0)))
            prtProc(5, 350, String.Format("{0,11:###,###,##0}", in1Mtb(0)))

            prtProc(5, 510, "現　金")
            prtProc(5, 620, String.Format("{0,11:###,###,##0}", in2Dtb(0)))
            prtProc(5, 750, String.Format("{0,11:###,###,##0}", in2Mtb(0)))

            prtProc(7, 110, "返　品")
            prtProc(7, 220, String.Format("{0,11:###,###,##0}", in1Dtb(1)))
            prtProc(7, 350, String.Format("{0,11:###,###,##0}", in1Mtb(1)))

            prtProc(7, 510, "小切手")
            prtProc(7, 620, String.Format("{0,11:###,###,##0}", in2Dtb(1)))
            prtProc(7, 750, String.Format("{0,11:###,###,##0}", in2Mtb(1)))

            prtProc(9, 110, "値　引")
            prtProc(9, 220, String.Format("{0,11:###,###,##0}", in1Dtb(2)))
            prtProc(9, 350, String.Format("{0,11:###,###,##0}", in1Mtb(2)))

            prtProc(9, 510, "振　込")
            prtProc(9, 620, String.Format("{0,11:###,###,##0}", in2Dtb(2)))
            prtProc(9, 750, String.Format("{0,11:###,###,##0}", in2Mtb(2)))

            prtProc(11, 510, "手数料")
            prtProc(11, 620, String.Format("{0,11:###,###,##0}", in2Dtb(3)))
            prtProc(11, 750, String.Format("{0,11:###,###,##0}", in2Mtb(3)))

            prtProc(13, 510, "手　形")
            prtProc(13, 620, String.Format("{0,11:###,###,##0}", in2Dtb(4)))
            prtProc(13, 750, String.Format("{0,11:###,###,##0}", in2Mtb(4)))

            prtProc(15, 510, "相　殺")
            prtProc(15, 620, String.Format("{0,11:###,###,##0}", in2Dtb(5)))
            prtProc(15, 750, String.Format("{0,11:###,###,##0}", in2Mtb(5)))

            prtProc(17, 510, "値　引")
            prtProc(17, 620, String.Format("{0,11:###,###,##0}", in2Dtb(6)))
            prtProc(17, 750, String.Format("{0,11:###,###,##0}", in2Mtb(6)))

            ' Tax goes on row 19, next to the adjustment, so both blocks end on the same row
            ' before the totals.
            prtProc(19, 110, "消費税")
            prtProc(19, 220, String.Format("{0,11:###,###,##0}", in1Dtb(3)))
            prtProc(19, 350, String.Format("{0,11:###,###,##0}", in1Mtb(3)))
            prtProc(19, 510, "調　整")
            prtProc(19, 620, String.Format("{0,11:###,###,##0}", in2Dtb(7)))
            prtProc(19, 750, String.Format("{0,11:###,###,##0}", in2Mtb(7)))

            ' This rule at the top of row 20 separates the item rows from the totals.
            prtLine(20, 110, 850)

            prtProc(20, 110, "合　計")
            prtProc(20, 220, String.Format("{0,11:###,###,##0}", dayPrice))
            prtProc(20, 350, String.Format("{0,11:###,###,##0}", monPrice))

            prtProc(20, 510, "合　計")
            prtProc(20, 620, String.Format("{0,11:###,###,##0}", waridaiD))
            prtProc(20, 750, String.Format("{0,11:###,###,##0}", waridaiM))

            prtProc(21, 110, "伝票枚数")
            ' Slip counts are right-aligned in three characters, so 12 prints as " 12". They are
            ' placed further right than the amount columns.
            prtProc(21, 290, String.Format("{0,3:##0}", in1Dtb(4)))
            prtProc(21, 420, String.Format("{0,3:##0}", in1Mtb(4)))
            prtProc(21, 510, "伝票枚数")
            prtProc(21, 690, String.Format("{0,3:##0}", in2Dtb(8)))
            prtProc(21, 820, String.Format("{0,3:##0}", in2Mtb(8)))

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            ' As shown, this always returns False.
            Return False

        Catch ex As Exception
            ' Any drawing or index failure, such as an in1 array with fewer than 5 elements,
            ' reaches the caller here.
            Throw

        End Try

    End Function

    '--------------------------------------------------------------------------------
    ' 仕入印字
    '   機能説明:1.仕入伝票の日報計算・印字
    '--------------------------------------------------------------------------------
    Private Function shiPrintMei() As Boolean

        ' Static locals keep their values between calls, so each call prints one page and carries
        ' on from curRow. lineCnt is not static and restarts at 4 on every call.
        Static idx As Integer = 0
        ' curRow is the index of the first FS50Edit row that is not printed yet. It carries the
        ' position from one page call to the next.
        Static curRow As Integer = 0
        Dim lineCnt As Long = 4
        Static intpageNo As Integer = 0

        ' A page ends once lineCnt passes 54. Detail rows print from row 5 through row 55, which
        ' is 51 rows per page.
        Dim lngPageEnd As Integer = 54
        Static lngPageCount As Long = 0
        Static lngtoriNo As Long = 0
        Static lngNifuFlg As Long = 0
        Static lngStartPos As Long = 0
        Static lngWorkNo As Long = 0

        Dim strSQL As String = Nothing
        Dim rtnDataSet As New ArrayList
        Dim toriName As New ArrayList
        Dim toriIdx As Long = 0

        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' This query runs again on every page call.
            strSQL = "select * from FS10 order by FS10010"
            ' toriName receives the FS10010R keys in the same order as rtnDataSet, so an IndexOf
            ' position in toriName also indexes the matching record. If the fetch fails, both
            ' lists stay empty.
            If fetchFS10(strSQL, rtnDataSet) = True Then
                For idx = 0 To rtnDataSet.Count - 1
                    toriName.Add(rtnDataSet(idx).FS10010R)
                Next idx
            End If

            'スクリーンのレコード数 
            For idx = curRow To FS50Edit.Count - 1
                ' lineCnt equals 4 only on the first pass of each call, so the header and page
                ' number print once per page.
                If lineCnt = 4 Then
                    intpageNo = intpageNo + 1
                    shiheadPrint(intpageNo)
                    lineCnt = 4
                End If
                ' The page-full check runs before lineCnt is incremented. The row at idx is then
                ' left for the next call, and True tells the caller that rows remain.
                If lineCnt > lngPageEnd Then
                    curRow = idx
                    shiPrintMei = True
                    Exit Function
                End If
                lineCnt = lineCnt + 1

                ' In VB, Nothing compares equal to the default value of FS50010R's type. Rows
                ' holding that value print as a parenthesised note line instead of a detail line.
                If (FS50Edit(idx).FS50010R <> Nothing) Then
                    '仕入明細
                    If (FS50Edit(idx).FS50060R = 1 Or lineCnt = 5) Then
                        ' This is reached only when FS50060R is 1 or this is the first detail row
                        ' of the page (lineCnt 5), so the slip heading repeats at the top of each
                        ' new page. When FC00040Z is "1", the date moves from X 30 to X 20.
                        If (FC00040Z = "1") Then
                            prtProc(lineCnt, 20, FS50Edit(idx).FS50030R)
                        Else
                            prtProc(lineCnt, 30, FS50Edit(idx).FS50030R)
                        End If
                        '仕入先
                        toriIdx = toriName.IndexOf(FS50Edit(idx).FS50070R)
                        ' IndexOf returns -1 for a supplier code missing from FS10, and then the
                        ' name and tax class are left blank. The slip number is still printed.
                        If toriIdx <> -1 Then
                            prtProc(lineCnt, 130, cvCharByte(CType(rtnDataSet(toriIdx).FS10060R, String), 1, 16))
                            prtProc(lineCnt, 300, cvCharByte(zeiName(rtnDataSet(toriIdx).FS10160R, False), 1, 2))
                        End If
                        '伝票No.
                        prtProc(lineCnt, 330, String.Format("{0,9:########0}", FS50Edit(idx).FS50050R))
                    End If
                    ' The line number is right-aligned in two characters, so 3 prints as " 3".
                    prtProc(lineCnt, 430, String.Format("{0,2:#0}", FS50Edit(idx).FS50060R))
                    prtProc(lineCnt, 460, cvCharByte(kName(FS50Edit(idx).FS50010R, FS50Edit(idx).FS50020R), 1, 4))
                    prtProc(lineCnt, 510, FS50Edit(idx).FS50120R)
                    prtProc(lineCnt, 650, cvCharByte(FS50Edit(idx).FS50140R, 1, 32))
                    ' Quantity and amount are multiplied by cmpMark of the row's two codes; the
                    ' unit price prints as stored, with two decimals.
                    prtProc(lineCnt, 920, String.Format("{0,7:" + editSu(0) + "}", cmpMark(FS50Edit(idx).FS50010R, FS50Edit(idx).FS50020R) * FS50Edit(idx).FS50180R))
                    prtProc(lineCnt, 1000, cvCharByte(CType(FS50Edit(idx).FS50160R, String), 1, 4))
                    ' For example, 1234.5 prints as "  1234.50", padded to nine characters.
                    prtProc(lineCnt, 1050, String.Format("{0,9:#####0.00}", FS50Edit(idx).FS50190R))
                    prtProc(lineCnt, 1150, String.Format("{0,11:###,###,##0}", cmpMark(FS50Edit(idx).FS50010R, FS50Edit(idx).FS50020R) * FS50Edit(idx).FS50200R))
                    prtProc(lineCnt, 1270, cvCharByte(SyzeiName(CType(FS50Edit(idx).FS50170R, String)), 1, 2))
                    prtProc(lineCnt, 1300, FS50Edit(idx).FS50250R)
                Else
                    ' The "(" opened here is closed by the ")" appended to the amount at X 1150,
                    ' so the whole note reads as one bracketed entry.
                    prtProc(lineCnt, 650, cvCharByte("(" & FS50Edit(idx).FS50140R, 1, 20))
                    ' The "税" mark appears only when FS50180R is not zero.
                    If (FS50Edit(idx).FS50180R <> 0) Then
                        prtProc(lineCnt, 1000, "税")
                    End If
                    ' The pattern "#,###,###" has no 0 placeholder, so a zero value prints as nine
                    ' spaces instead of "0".
                    prtProc(lineCnt, 1050, String.Format("{0,9:#,###,###}", CType(FS50Edit(idx).FS50180R, Long)))
                    prtProc(lineCnt, 1150, String.Format("{0,11:###,###,##0}", FS50Edit(idx).FS50200R) & ")")
                End If

            Next idx

            ' Reset only after the last row, so the next print run starts again at page 1 and the
            ' first row. If FS50Edit is empty, no header or page number is printed.
            curRow = 0
            intpageNo = 0

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            ' False tells the caller that the last row has been printed and that no further page
            ' is needed.
            Return False

        Catch ex As Exception
            Throw

        End Try

    End Function

    '--------------------------------------------------------------------------------
    ' 仕入印字　ヘッダー部
    '--------------------------------------------------------------------------------
    Private Sub shiheadPrint(ByVal intPageNo As Integer)
        Try
            ' Row 2 shows the range as year, month and start day, then "～" and the end day from
            ' cmbtoDay.
            prtProc(2, 20, cmbNen.Text + "年" + cmbMonth.Text + "月" + cmbDay.Text + "日" + "～" + cmbtoDay.Text + "日迄")
            prtProc(2, 410, "≪　仕入伝票モニタ　≫")
            ' The page number is right-aligned in two characters, so page 3 prints as "Page.  3".
            prtProc(2, 1240, "Page. " + String.Format("{0,2:#0}", intPageNo))

            ' Date.Today is formatted by the current culture.
            prtProc(3, 20, Date.Today & "作成")

            ' The heading X positions follow the detail columns in shiPrintMei, for example 130
            ' for the supplier, 430 for the line and 1270 and 1300 for the last two marks.
            prtProc(4, 20, "伝票日付")
            prtProc(4, 130, "仕入先名")
            prtProc(4, 300, "税")
            prtProc(4, 360, "伝票No")
            prtProc(4, 430, "行")
            prtProc(4, 460, "区分")
            prtProc(4, 510, "商品ｺｰﾄﾞ")
            prtProc(4, 650, "商　品　名")
            prtProc(4, 950, "数量")
            prtProc(4, 1000, "単位")
            prtProc(4, 1090, "単価")
            prtProc(4, 1210, "金額")
            prtProc(4, 1270, "課")
            prtProc(4, 1300, "締")

            ' Drawn at the top of row 5, which is also the first detail row printed by
            ' shiPrintMei.
            prtLine(5, 20, 1320)

        Catch ex As Exception
            ' Header drawing failures propagate to shiPrintMei, which rethrows them as well.
            Throw

        End Try
    End Sub

#End Region

End Class
