' Prints a per-product customer ledger one page at a time and sets up the form's list views,
' printer and toolbar. intPrint creates the PrintDocument, selects B4 landscape, sets the font and
' preview dialog, and hooks up the page handlers. prtProc and prtLine turn a text row and an x
' offset into coordinates on prtObj using the height of prtFont, so prtObj and prtFont must both
' exist before any drawing. xyLafSyPrint draws one page per call, keeps its place in Static locals
' between calls, and calls xyLafSyPrintHeader at the top of each page. A True result means another
' page follows; False means the job is done and its counters have been reset for the next run.
Partial Public Class frmUriSyohin
    Inherits System.Windows.Forms.Form

    'セパレータ

    '==============================================================================
    '   機能        :   印刷する
    '
    '   返り値      :   True..........印刷可能データ
    '               :   False.........対象データなし
    '
    '==============================================================================
    Private Function xyLafSyPrint() As Boolean
        ' Number of products fully printed in the current job. It is compared with the checked
        ' count or with cmbEcode.SelectedIndex to decide whether another page follows, and it is
        ' reset to 0 when the job ends.
        Static Counter As Integer = 0
        Dim FT10ArrayList As ArrayList
        Static intt As Long
        Dim l As Long = 0
        Dim k As Integer
        Dim maxLine As Integer = 54
        ' Page number within the current product. It goes up each time a header is drawn and is
        ' printed as the page number; it is cleared when a product finishes, so the next product
        ' starts at page 1.
        Static firstPageMode As Integer = 0     '1..1ページ目
        Dim CounterR As Long = 5                '行
        ' Index into FS30ArrayList of the product being printed. Because it survives between
        ' calls, the next page continues the same product.
        Static syCount As Integer               '商品レコードカウンター
        ' Index into FT47ArrayList where the next page resumes when a product's lines overflow a
        ' page; 0 when a product starts.
        Static syStart As Long                  '商品レコード開始位置
        ' Set True while a product continues on a following page, and False once it finishes or
        ' the job ends.
        Static syKaiji As Boolean               '商品開始ページ
        Dim T103Ruri As Long
        Dim T103Rara As Long
        Dim Ritu As Single
        Dim FT10RecArrayList As New ArrayList
        Dim strSQL As String

        FT10ArrayList = New ArrayList

        Try
            '得意先コード一覧を作成
            strSQL = "select * from FT10 order by FT10010"
            ' FT10ArrayList receives only the FT10010R codes, in the same order as
            ' FT10RecArrayList, so a position found by IndexOf in one list is a valid index into
            ' the other. If the fetch returns False, both lists stay empty and every name column
            ' is left blank.
            If FETCHCLS.fetchFT10(strSQL, FT10RecArrayList) = True Then
                For k = 0 To FT10RecArrayList.Count - 1
                    FT10ArrayList.Add(FT10RecArrayList(k).FT10010R)
                Next
            End If

            ' A product whose xyLafSyPrt or xyLafSet check fails is skipped by the increment at
            ' the bottom of the loop. The first product that passes is printed and the function
            ' returns, so each call draws at most one page.
            Do While syCount < FS30ArrayList.Count
                '商品レコードセット
                If xyLafSyPrt(FS30ArrayList, syCount) AndAlso xyLafSet(syCount) = True Then            '選択された売上データ＜＞0件
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    ' Row 5 is the first data row. The header uses rows 2 to 4 plus the rule drawn
                    ' at row 5.
                    CounterR = 5        '行
                    ' Product totals from FS30, used below as the denominators of the two
                    ' composition percentages.
                    T103Ruri = FS30ArrayList(syCount).syRuri '商品単位：売上額（月間）
                    T103Rara = FS30ArrayList(syCount).syRara '商品単位：粗利額（月間）

                    ' Runs from the saved resume point to the last element, which this loop treats
                    ' as the total line.
                    For intt = syStart To FT47ArrayList.Count - 1
                        ' CounterR is 5 only at the top of a page, so the header is drawn once per
                        ' page with the next page number.
                        If CounterR = 5 Then
                            firstPageMode = firstPageMode + 1
                            xyLafSyPrintHeader(FS30ArrayList, syCount, firstPageMode) '商品ヘッダー印刷
                        End If
                        ' The overflow test runs before drawing, so the line at intt is not
                        ' printed on this page. Saving it in syStart makes it the first line of
                        ' the next page, and returning True requests that page.
                        If CounterR > maxLine Then  '1ページ当たりの最大行を越えた？
                            syStart = intt
                            syKaiji = True
                            xyLafSyPrint = True
                            Exit Function
                        End If
                        Call prtProc(CounterR, 20, FT47ArrayList(intt).xyCode)
                        '/////////////////////
                        '得意先名編集
                        '/////////////////////
                        If intt <> FT47ArrayList.Count - 1 Then
                            '(最後の１行でない)時の処理
                            l = FT10ArrayList.IndexOf(FT47ArrayList(intt).xyCode)
                            ' A customer code missing from FT10 leaves the name column empty. The
                            ' name is cut by cvCharByte to 20, starting at 1.
                            If l <> -1 Then
                                Call prtProc(CounterR, (16 * 10), cvCharByte(FT10RecArrayList(l).FT10060R, 1, 20))
                            End If
                        Else
                            ' The final element is labelled as the total instead of a customer.
                            ' Its quantity and last unit price columns are not printed.
                            Call prtProc(CounterR, (16 * 10), cvCharByte("◆◇　合計　◇◆", 1, 20))
                        End If

                        '/////////////////////
                        '数量編集
                        '/////////////////////
                        If intt <> FT47ArrayList.Count - 1 Then
                            '(最後の１行でない)時の処理
                            Call prtProc(CounterR, ((16 * 23) + 2), _
                                         String.Format("{0,4:" & editSu(0) & "}", FT47ArrayList(intt).xyMsu))
                        End If
                        '/////////////////////
                        '売上額編集
                        '/////////////////////
                        Call prtProc(CounterR, ((16 * 26) + 14), _
                                     String.Format("{0,11:###,###,##0}", FT47ArrayList(intt).xyMuri))
                        '/////////////////////
                        '粗利額編集
                        '/////////////////////
                        Call prtProc(CounterR, ((16 * 32) + 38), _
                                     String.Format("{0,11:###,###,##0}", FT47ArrayList(intt).xyMara))
                        '/////////////////////
                        '粗利率編集
                        '/////////////////////
                        If FT47ArrayList(intt).xyMuri <> 0 And FT47ArrayList(intt).xyMara <> 0 Then
                            ' Monthly gross margin rate in percent. A margin of 500 on sales of
                            ' 2000 gives 25, printed as "  25.00" in a 7-wide field. If either
                            ' value is 0 the rate is 0, which also prevents division by zero
                            ' sales.
                            Ritu = FT47ArrayList(intt).xyMara / FT47ArrayList(intt).xyMuri * 100
                        Else
                            Ritu = 0
                        End If
                        Call prtProc(CounterR, ((16 * 41) + 4), _
                                     String.Format("{0,7:###0.00}", Ritu))
                        '/////////////////////
                        '数量編集
                        '/////////////////////
                        If intt <> FT47ArrayList.Count - 1 Then
                            '(最後の１行でない)時の処理
                            Call prtProc(CounterR, ((16 * 46) + 4), _
                                         String.Format("{0,4:" & editSu(0) & "}", FT47ArrayList(intt).xyRsu))
                        End If

                        '/////////////////////
                        '売上額編集
                        '/////////////////////
                        Call prtProc(CounterR, ((16 * 49) + 16), _
                                     String.Format("{0,11:###,###,##0}", FT47ArrayList(intt).xyRuri))
                        '/////////////////////
                        '粗利額編集
                        '/////////////////////
                        Call prtProc(CounterR, ((16 * 57) + 8), _
                                     String.Format("{0,11:###,###,##0}", FT47ArrayList(intt).xyRara))

                        '/////////////////////
                        '粗利率編集        
                        '/////////////////////
                        If FT47ArrayList(intt).xyRuri <> 0 And FT47ArrayList(intt).xyRara <> 0 Then
                            ' Same rate for the R columns; for example, 1200 / 4800 * 100 prints
                            ' 25.00.
                            Ritu = FT47ArrayList(intt).xyRara / FT47ArrayList(intt).xyRuri * 100
                        Else
                            Ritu = 0
                        End If
                        Call prtProc(CounterR, ((16 * 63) + 12), _
                                     String.Format("{0,7:###0.00}", Ritu))

                        '/////////////////////
                        '月間売上構成編集
                        '/////////////////////
                        If FT47ArrayList(intt).xyRuri <> 0 And T103Ruri <> 0 Then
                            ' Share of the product total: the line's xyRuri divided by the
                            ' product's syRuri from FS30. A line of 3000 against a total of 12000
                            ' prints 25.00; a zero on either side prints 0.00.
                            Ritu = FT47ArrayList(intt).xyRuri / T103Ruri * 100
                        Else
                            Ritu = 0
                        End If
                        Call prtProc(CounterR, ((16 * 66) + 54), _
                                     String.Format("{0,7:###0.00}", Ritu))
                        '/////////////////////
                        '月間粗利構成編集
                        '/////////////////////
                        If FT47ArrayList(intt).xyRara <> 0 And T103Rara <> 0 Then
                            ' Same share, computed for xyRara against the product's syRara.
                            Ritu = FT47ArrayList(intt).xyRara / T103Rara * 100
                        Else
                            Ritu = 0
                        End If
                        Call prtProc(CounterR, ((16 * 74) + 6), _
                                     String.Format("{0,7:###0.00}", Ritu))
                        '/////////////////////
                        '最終単価編集
                        '/////////////////////
                        If intt <> FT47ArrayList.Count - 1 Then
                            '(最後の１行でない)時の処理
                            Call prtProc(CounterR, ((16 * 79) + 6), _
                                         String.Format("{0,9:#####0.00}", FT47ArrayList(intt).xyTanka))
                        End If

                        ' Moves to the next text row. DoEvents lets the form repaint and handle
                        ' input while a long page is drawn.
                        CounterR = CounterR + 1
                        Call System.Windows.Forms.Application.DoEvents()
                    Next
                    CounterR = CounterR + 1
                    ' The product ended on this page. Clearing the resume point and page number
                    ' makes the next product start at its first line with page 1.
                    syStart = 0
                    firstPageMode = 0
                    syKaiji = False
                    syCount = syCount + 1
                    Counter = Counter + 1

                    ' Decides whether more pages follow. With rows checked in sy_header, printing
                    ' stops after as many products as are checked. With none checked and chkAll
                    ' on, it stops when FS30ArrayList is exhausted. Otherwise it stops once
                    ' Counter reaches cmbEcode.SelectedIndex; an index of 3 stops after three
                    ' products. Stopping resets syCount and Counter.
                    If sy_header.CheckedItems.Count = 0 Then
                        If chkAll.Checked = True Then
                            If syCount < FS30ArrayList.Count Then
                                xyLafSyPrint = True
                            Else
                                syCount = 0
                                Counter = 0
                                xyLafSyPrint = False
                            End If
                        Else
                            If Counter < cmbEcode.SelectedIndex Then
                                xyLafSyPrint = True
                            Else
                                syCount = 0
                                Counter = 0
                                xyLafSyPrint = False
                            End If
                        End If
                    Else
                        If Counter < sy_header.CheckedItems.Count Then
                            xyLafSyPrint = True
                        Else
                            syCount = 0
                            Counter = 0
                            xyLafSyPrint = False
                        End If
                    End If
                    ' Returns after a product finishes even if the page has room, so every product
                    ' begins on a new page.
                    Exit Function
                End If
                syCount = syCount + 1
            Loop
            ' Reached only when no remaining product passes the checks. It restores the cursor,
            ' clears every Static position and reports that no further page exists.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            syCount = 0
            Counter = 0
            syStart = 0
            firstPageMode = 0
            syKaiji = False
            xyLafSyPrint = False
        Catch ex As Exception
            ' Rethrows the same exception, so the caller receives it with its original stack.
            Throw
        End Try
    End Function

    '==============================================================================
    '   機能        :   ヘッダーを印刷する
    '
    '==============================================================================
    Private Sub xyLafSyPrintHeader(ByRef FS30ArrayList As ArrayList, _
                                   ByVal i As Integer, _
                                   ByVal intPageNo As Integer)
        ' Draws the fixed header on rows 2 to 5. The index i selects the product in FS30ArrayList,
        ' and intPageNo is the page number within that product.
        Try
            '発行日付
            Call prtProc(2, ((1 * 14) + 6), CStr(Date.Today) & _
            "作成")
            Call prtProc(2, ((22 * 14) + 2), "≪　商品別得意先台帳　≫")
            Call prtProc(2, ((42 * 14) + 22), cmbNen.Text & "年" & cmbMonth.Text & "月度分")
            ' The month count shown in parentheses is the result of keiM applied to cmbMonth.Text.
            Call prtProc(2, ((57 * 14) + 12), "(期首より" & keiM(cmbMonth.Text) & "ケ月)")
            ' The page number is right-aligned in two characters, so pages 1 to 9 print in the
            ' same place as page 10 and above.
            Call prtProc(2, ((91 * 14) + 6), "Page. " & (String.Format("{0,2:#0}", intPageNo)))
            '商品コード＆商品名
            Call prtProc(3, ((1 * 14) + 6), _
                            "(" & FS30ArrayList(i).syCode.PadRight(13) & ")" & cvCharByte(FS30ArrayList(i).syName, 1, 24))


            ' Arrow brackets label the monthly block and the cumulative block of columns.
            Call prtProc(3, ((26 * 14) + 6), "<---------------")
            Call prtProc(3, ((37 * 14) + 2), " 月間 ")
            Call prtProc(3, ((41 * 14) + 6), "--------------->")
            Call prtProc(3, ((52 * 14) + 12), "<---------------")
            Call prtProc(3, ((64 * 14) + 4), " 累計 ")
            Call prtProc(3, ((67 * 14) + 12), "--------------->")

            Call prtProc(4, ((1 * 14) + 6), "得意先ｺｰﾄﾞ")
            Call prtProc(4, ((11 * 14) + 6), "得意先名")
            Call prtProc(4, ((26 * 14) + 6), "数量")
            Call prtProc(4, ((33 * 14) + 8), "売上額")
            Call prtProc(4, ((42 * 14) + 2), "粗利額")
            Call prtProc(4, ((47 * 14) + 12), "粗利率")

            Call prtProc(4, ((52 * 14) + 12), "数量")
            Call prtProc(4, ((59 * 14) + 14), "売上額")
            Call prtProc(4, ((68 * 14) + 8), "粗利額")
            Call prtProc(4, ((73 * 14) + 8), "粗利率")

            Call prtProc(4, ((79 * 14) + 14), "売構成")
            Call prtProc(4, ((85 * 14) + 10), "粗構成")
            Call prtProc(4, ((91 * 14) + 6), "最終単価")

            ' Horizontal rule across the page at the top of row 5, the row where each page's first
            ' data line is drawn.
            Call prtLine(5, ((1 * 14) + 6), ((96 * 14) + 6))

        Catch ex As Exception
            Throw
        End Try
    End Sub

    '==============================================================================
    '   機能        :   リストビューの初期処理
    '
    '   返り値      :   FALSE.........エラー
    '               :   TRUE..........正常終了
    '
    '==============================================================================
    Private Function viewInt() As Boolean
        Dim col As ColumnHeader

        Try

            ' Each list view has its columns cleared before they are added, so running this again
            ' does not duplicate them. The syView widths sum to 70+180+6*80 = 730, within the 735
            ' view width.
            With Me.syView
                .Columns.Clear()
                .Width = 735
                .View = View.Details
                .LabelEdit = False
                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True
                col = .Columns.Add("コード", 70, HorizontalAlignment.Right)
                col = .Columns.Add("商品名", 180, HorizontalAlignment.Left)
                col = .Columns.Add("当月売上数", 80, HorizontalAlignment.Right)
                col = .Columns.Add("当月売上額", 80, HorizontalAlignment.Right)
                col = .Columns.Add("当月粗利額", 80, HorizontalAlignment.Right)
                col = .Columns.Add("累計売上数", 80, HorizontalAlignment.Right)
                col = .Columns.Add("累計売上額", 80, HorizontalAlignment.Right)
                col = .Columns.Add("累計粗利額", 80, HorizontalAlignment.Right)
            End With

            With Me.tk_header
                .CheckBoxes = True
                .Columns.Clear()
                .Width = 735
                .View = View.Details
                .LabelEdit = False
                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True
                col = .Columns.Add("コード", 70, HorizontalAlignment.Right)
                col = .Columns.Add("得意先名", 180, HorizontalAlignment.Left)
                col = .Columns.Add("当月売上数", 80, HorizontalAlignment.Right)
                col = .Columns.Add("当月売上額", 80, HorizontalAlignment.Right)
                col = .Columns.Add("当月粗利額", 80, HorizontalAlignment.Right)
                col = .Columns.Add("累計売上数", 80, HorizontalAlignment.Right)
                col = .Columns.Add("累計売上額", 80, HorizontalAlignment.Right)
                col = .Columns.Add("累計粗利額", 80, HorizontalAlignment.Right)
            End With

            With Me.tk_meisai
                .Columns.Clear()
                .Width = 735
                .View = View.Details
                .LabelEdit = False
                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True

                ' Detail views add a 70-wide last unit price column and narrow the name to 110,
                ' keeping the total at 730.
                col = .Columns.Add("コード", 70, HorizontalAlignment.Right)
                col = .Columns.Add("商品名", 110, HorizontalAlignment.Left)
                col = .Columns.Add("当月売上数", 80, HorizontalAlignment.Right)
                col = .Columns.Add("当月売上額", 80, HorizontalAlignment.Right)
                col = .Columns.Add("当月粗利額", 80, HorizontalAlignment.Right)
                col = .Columns.Add("累計売上数", 80, HorizontalAlignment.Right)
                col = .Columns.Add("累計売上額", 80, HorizontalAlignment.Right)
                col = .Columns.Add("累計粗利額", 80, HorizontalAlignment.Right)
                col = .Columns.Add("最終単価", 70, HorizontalAlignment.Right)
            End With

            With Me.sy_header
                ' These checkboxes affect printing: xyLafSyPrint counts sy_header.CheckedItems to
                ' decide how many products to print.
                .CheckBoxes = True
                .Columns.Clear()
                .Width = 735
                .View = View.Details
                .LabelEdit = False
                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True
                col = .Columns.Add("コード", 70, HorizontalAlignment.Right)
                col = .Columns.Add("商品名", 180, HorizontalAlignment.Left)
                col = .Columns.Add("当月売上数", 80, HorizontalAlignment.Right)
                col = .Columns.Add("当月売上額", 80, HorizontalAlignment.Right)
                col = .Columns.Add("当月粗利額", 80, HorizontalAlignment.Right)
                col = .Columns.Add("累計売上数", 80, HorizontalAlignment.Right)
                col = .Columns.Add("累計売上額", 80, HorizontalAlignment.Right)
                col = .Columns.Add("累計粗利額", 80, HorizontalAlignment.Right)
            End With

            With Me.sy_meisai
                .Columns.Clear()
                .Width = 735
                .View = View.Details
                .LabelEdit = False
                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True

                col = .Columns.Add("コード", 70, HorizontalAlignment.Right)
                col = .Columns.Add("得意先名", 110, HorizontalAlignment.Left)
                col = .Columns.Add("当月売上数", 80, HorizontalAlignment.Right)
                col = .Columns.Add("当月売上額", 80, HorizontalAlignment.Right)
                col = .Columns.Add("当月粗利額", 80, HorizontalAlignment.Right)
                col = .Columns.Add("累計売上数", 80, HorizontalAlignment.Right)
                col = .Columns.Add("累計売上額", 80, HorizontalAlignment.Right)
                col = .Columns.Add("累計粗利額", 80, HorizontalAlignment.Right)
                col = .Columns.Add("最終単価", 70, HorizontalAlignment.Right)
            End With
            ' Reached only after all five views are set up. Any exception is rethrown, so the
            ' function never returns False.
            viewInt = True
        Catch ex As Exception

            Throw
        End Try

    End Function
    '==============================================================================
    '   機能        :   印刷初期設定処理
    '
    '   返り値      :   FALSE.........エラー
    '               :   TRUE..........正常終了
    '
    '==============================================================================
    Private Function intPrint() As Boolean
        Dim oPrtSize As System.Drawing.Printing.PaperSize
        Dim clsPrtSize As Object

        Try

            ' A new PrintDocument is created on each call, and the handlers added below attach to
            ' this new instance.
            prtDoc = New Drawing.Printing.PrintDocument()
            ' Nothing marks the case where no B4 size was found, which the check after the loop
            ' relies on.
            oPrtSize = Nothing

            'デフォルトプリンタを取得

            With prtDoc.PrinterSettings
                ' Takes the first paper size whose name contains "B4". If the printer has none,
                ' the printer's default paper size is kept.
                For Each clsPrtSize In .PaperSizes
                    If clsPrtSize.PaperName Like "*B4*" Then
                        oPrtSize = clsPrtSize
                        Exit For
                    End If
                Next
            End With

            'Ｂ4印刷をセットする
            If oPrtSize IsNot Nothing Then prtDoc.DefaultPageSettings.PaperSize = oPrtSize

            '印刷用フォントの設定
            prtFont = New Drawing.Font("ＭＳ 明朝", 12)

            '印刷の向き   True..横   False..縦
            prtDoc.DefaultPageSettings.Landscape = True

            'プリンタコントローラーを設定
            prtDoc.PrintController = New Drawing.Printing.StandardPrintController

            'PrintPageイベントデリゲートの定義
            AddHandler prtDoc.PrintPage, AddressOf prtDoc_PrintPage
            ' QueryPageSettings fires before each page, so prtPageSet can adjust that page's
            ' settings; PrintPage does the drawing.
            AddHandler prtDoc.QueryPageSettings, AddressOf prtPageSet

            'プレビュー画面のインスタンス生成
            prtView = New PrintPreviewDialog()
            'プレビューで表示するDocumentオブジェクトを設定
            prtView.Document = prtDoc
            '表示位置を親フォームの中央に設定する
            prtView.StartPosition = FormStartPosition.CenterParent
            ' The preview window is 800 by 600 and shows the landscape page at half size.
            prtView.Width = 800
            prtView.Height = 600
            prtView.PrintPreviewControl.Zoom = 0.5
            intPrint = True
        Catch ex As Exception
            Throw
        End Try

    End Function
    '==============================================================================
    '   機能        :   印刷処理のロジック
    '
    '   PARAM       :   Row...........出力位置設定（行）
    '               :   Col...........出力位置設定（列）
    '               :   printStr......出力文字列
    '
    '==============================================================================
    Private Sub prtProc(ByVal Row As Integer, ByVal Col As Integer, ByVal printStr As String)

        Dim PH As Integer = 0

        Try
            ' Row is a text row, and y = Row × the font height measured on prtObj, rounded to an
            ' Integer. A height of 20 puts row 5 at y = 100. Col is used directly as the x
            ' coordinate.
            PH = Row * prtFont.GetHeight(prtObj)
            prtObj.DrawString(printStr, prtFont, Drawing.Brushes.Black, Col, PH)
        Catch ex As Exception
            Throw
        End Try

    End Sub

    '==============================================================================
    '   機能        :   ラインを描画する
    '
    '   PARAM       :   Row...........出力位置設定（行）
    '               :   startCol......開始出力位置設定（列）
    '               :   endCol........終了出力位置設定（列）
    '
    '==============================================================================
    Private Sub prtLine(ByVal Row As Integer, ByVal startCol As Integer, ByVal endCol As Integer)

        Dim PH As Integer = 0
        ' Uses the same row-to-y rule as prtProc, so a rule at row 5 sits at the top of text drawn
        ' on row 5.
        PH = Row * prtFont.GetHeight(prtObj)
        ' Both ends share PH, so the line runs horizontally from startCol to endCol.
        prtLineDraw(prtObj, Pens.Black, startCol, PH, endCol, PH)

    End Sub

    '==============================================================================
    '   機能        :   フォームロード時のツールストリップ初期設定
    '
    '   PARAM       :   toolStripName.....ToolStripオブジェクト
    '
    '==============================================================================
    Private Sub toolStripMenuSet(ByVal toolStripName As System.Windows.Forms.ToolStrip)
        ' Items are added in toolbar order: search, a print drop-down holding print and preview,
        ' Excel, a separator, then close. Icons load from the icons folder under the application
        ' path. If a load throws, the catch reports it through errProc and the items after that
        ' point are not added.
        Try
            'ToolStripMenuItemの設定
            With toolStripItemSearch
                .Text = "検索"
                .Image = New Bitmap(FETCHCLS.GetAppPath & "/icons/page_find.gif")
            End With
            toolStripName.Items.Add(toolStripItemSearch)

            toolStripItemPrint.Text = "印刷"
            toolStripItemPrintPreView.Text = "プレビュー"

            With toolStripDropDownPrint
                .Text = "印刷"
                .Image = New Bitmap(FETCHCLS.GetAppPath & "/icons/action_print.gif")
                .DropDownItems.Add(toolStripItemPrint)
                .DropDownItems.Add(toolStripItemPrintPreView)
            End With
            toolStripName.Items.Add(toolStripDropDownPrint)

            With toolStripItemExcel
                .Text = "エクセル"
                .Image = New Bitmap(FETCHCLS.GetAppPath & "/icons/table.gif")
            End With
            toolStripName.Items.Add(toolStripItemExcel)

            toolStripName.Items.Add(toolStripSep)

            With toolStripItemEnd
                .Text = "閉じる"
                .Image = New Bitmap(FETCHCLS.GetAppPath & "/icons/action_stop.gif")
            End With
            toolStripName.Items.Add(toolStripItemEnd)

            '各ToolStripボタンのイベントハンドラー設定
            AddHandler toolStripItemSearch.Click, AddressOf toolstripSearch_Click
            ' Handlers are attached only after every item has been added, so a failure above
            ' leaves all buttons without click handling.
            AddHandler toolStripItemPrint.Click, AddressOf toolStripDropDownPrintPut_Click
            AddHandler toolStripItemPrintPreView.Click, AddressOf toolStripDropDownPrintPreView_Click
            AddHandler toolStripItemExcel.Click, AddressOf toolstripItemExcel_Click
            AddHandler toolStripItemEnd.Click, AddressOf toolstripEnd_Click

        Catch ex As Exception
            errProc("frmUriSyohin-toolStripMenuSet", ex.ToString)
        End Try
    End Sub
End Class
