' Prints a per-salesperson breakdown report, by customer on tab 1 or by product on other tabs, and
' builds the form's print setup and toolbar. intPrint creates the PrintDocument, B4 landscape
' page, font and preview dialog, and hooks prtDoc_PrintPage. Each PrintPage event stores the
' page's Graphics in the shared prtObj, then calls tanMeiPrint or 内訳Print and uses the result as
' HasMorePages. 内訳Print draws one page per call through prtProc and prtLine, which turn row
' numbers into vertical positions from the font height, and 内訳PrintHeader fills rows 2 to 6 of
' each page. toolStripMenuSet builds the toolbar and wires its click handlers.
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Public Class frmUriTanto
    Inherits System.Windows.Forms.Form

    '担当者コード設定用

#Region "ツールバー定義"
#End Region

    ''' <summary>
    ''' Draws one page for the current salesperson and returns True while more pages follow, so the
    ''' print loop keeps calling it. It returns False after the last checked salesperson is done, or
    ''' when FS41ArrayList runs out first.
    ''' </summary>
    Private Function 内訳Print() As Boolean
        ' These Static locals keep their values between PrintPage calls, so one call prints one
        ' page and the next call resumes where it stopped. They are reset after the last
        ' checked salesperson is printed, or when the list ends first.
        Static intTanCnt As Integer = 0
        Static i As Integer
        Static intLine As Long
        Static lWrkMeiIdx As Long
        Static bNextPage As Boolean
        Dim j As Integer = 0
        ' Detail rows start at row 6, so rows 6 through 54 give 49 detail lines per page before a
        ' page break.
        Dim intMaxRow As Integer = 54
        Static intPage As Integer = 0
        Dim lHyoPoint As Long = 5
        Dim sngWariai As Single = 0
        Dim lHead As Long
        Dim lTail As Long
        Dim FD0101List As ArrayList
        Dim sSQL As String
        Dim rows As ArrayList
        Dim lPointIdx As Long

        lHead = 0
        lTail = 0

        sSQL = vbNullString

        FD0101List = New ArrayList
        rows = New ArrayList
        lPointIdx = 0

        Try
            ' rows receives each master record's code at the same index as FD0101List, so
            ' rows.IndexOf(code) gives the index of the record that holds the name.
            If tanPage.SelectedIndex = 1 Then
                sSQL = "select * from FT10 order by FT10010"
                If FETCHCLS.fetchFT10(sSQL, FD0101List) = True Then
                    For j = 0 To FD0101List.Count - 1
                        rows.Add(FD0101List(j).FT10010R)
                    Next
                End If
            Else
                sSQL = "select * from FS30 order by FS30010"
                If FETCHCLS.fetchFS30(sSQL, FD0101List) = True Then
                    For j = 0 To FD0101List.Count - 1
                        rows.Add(FD0101List(j).FS30010R)
                    Next
                End If
            End If
            ' AndAlso means 内訳Set runs only for salespersons that tanPrtOk accepts; any other
            ' salesperson is skipped without using a page.
            Do While i < FS41ArrayList.Count
                If tanPrtOk(FS41ArrayList, i) = True AndAlso 内訳Set(i) = True Then
                    Windows.Forms.Cursor.Current = Cursors.WaitCursor

                    ' Reset on every call, so each page, including a resumed one, starts its
                    ' details at row 6 under a new header.
                    lHyoPoint = 6
                    ' These two totals are the denominators for the composition columns. For
                    ' example, a row with cumulative sales of 250,000 against a total of 1,000,000
                    ' prints 25.00.
                    lHead = CLng(FS41ArrayList(i).tanRuri)
                    lTail = CLng(FS41ArrayList(i).tanRara)
                    ' A page break resumes from lWrkMeiIdx. The last entry in tanMeiArrayList is
                    ' taken as the total row.
                    For intLine = lWrkMeiIdx To tanMeiArrayList.Count - 1
                        If lHyoPoint = 6 Then
                            intPage = intPage + 1
                            内訳PrintHeader(FS41ArrayList, i, intPage)
                        End If

                        ' This check runs after the header, so a resumed line is printed on the
                        ' new page. intLine is saved before returning True, and intPage keeps
                        ' counting.
                        If lHyoPoint > intMaxRow Then
                            lWrkMeiIdx = intLine
                            bNextPage = True
                            '次ページへ
                            Return True
                        End If
                        prtProc(lHyoPoint, 20, tanMeiArrayList(intLine).tanMcode)
                        If tanPage.SelectedIndex = 1 Then
                            If tanMeiArrayList.Count - 1 <> intLine Then
                                lPointIdx = rows.IndexOf(tanMeiArrayList(intLine).tanMcode)
                                ' If the code is not found in the master list, the name column is
                                ' left blank and the amounts are still printed.
                                If lPointIdx <> -1 Then
                                    prtProc(lHyoPoint, 160, cvCharByte(CStr(FD0101List(lPointIdx).FT10060R), 1, 40))
                                End If
                            Else
                                ' The last detail entry gets a fixed total label instead of a name
                                ' lookup.
                                prtProc(lHyoPoint, 160, cvCharByte("◆◇　合計　◇◆", 1, 40))
                            End If
                        Else
                            If tanMeiArrayList.Count - 1 <> intLine Then
                                lPointIdx = rows.IndexOf(tanMeiArrayList(intLine).tanMcode)
                                If lPointIdx <> -1 Then
                                    prtProc(lHyoPoint, 160, cvCharByte(CStr(FD0101List(lPointIdx).FS30030R), 1, 40))
                                End If
                            Else
                                prtProc(lHyoPoint, 160, cvCharByte("◆◇　合計　◇◆", 1, 40))
                            End If
                        End If

                        '売上金額
                        prtProc(lHyoPoint, 570, String.Format("{0,11:###,###,##0}", tanMeiArrayList(intLine).tanMMuri))
                        prtProc(lHyoPoint, 690, String.Format("{0,11:###,###,##0}", tanMeiArrayList(intLine).tanMMara))

                        ' Gross-profit rate is gross profit divided by sales, times 100, and it is
                        ' only computed when both values are nonzero. For example, 50,000 of
                        ' 200,000 gives 25, which the 7-wide format prints as "  25.00".
                        If (tanMeiArrayList(intLine).tanMMuri <> 0 And tanMeiArrayList(intLine).tanMMara <> 0) Then
                            sngWariai = ((tanMeiArrayList(intLine).tanMMara / tanMeiArrayList(intLine).tanMMuri) * 100)
                        Else
                            sngWariai = 0
                        End If

                        prtProc(lHyoPoint, 810, String.Format("{0,7:###0.00}", sngWariai))
                        prtProc(lHyoPoint, 890, String.Format("{0,11:###,###,##0}", tanMeiArrayList(intLine).tanMRuri))
                        prtProc(lHyoPoint, 1020, String.Format("{0,11:###,###,##0}", tanMeiArrayList(intLine).tanMRara))
                        If (tanMeiArrayList(intLine).tanMRuri <> 0 And tanMeiArrayList(intLine).tanMRara <> 0) Then
                            sngWariai = ((tanMeiArrayList(intLine).tanMRara / tanMeiArrayList(intLine).tanMRuri) * 100)
                        Else
                            sngWariai = 0
                        End If

                        prtProc(lHyoPoint, 1130, String.Format("{0,7:###0.00}", sngWariai))
                        ' Cumulative sales as a share of the salesperson's sales total. It is zero
                        ' when either value is zero, which avoids dividing by zero.
                        If tanMeiArrayList(intLine).tanMRuri <> 0 And lHead <> 0 Then
                            sngWariai = (tanMeiArrayList(intLine).tanMRuri / lHead) * 100
                        Else
                            sngWariai = 0
                        End If

                        prtProc(lHyoPoint, 1210, String.Format("{0,7:###0.00}", sngWariai))
                        ' Same calculation for gross profit against the salesperson's gross-profit
                        ' total.
                        If tanMeiArrayList(intLine).tanMRara <> 0 And lTail <> 0 Then
                            sngWariai = (tanMeiArrayList(intLine).tanMRara / lTail) * 100
                        Else
                            sngWariai = 0
                        End If

                        prtProc(lHyoPoint, 1290, String.Format("{0,7:###0.00}", sngWariai))

                        lHyoPoint = lHyoPoint + 1
                    Next
                    lHyoPoint = lHyoPoint + 1

                    ' Clearing these makes the next salesperson start on page 1, from the first
                    ' detail line, on a new sheet.
                    lWrkMeiIdx = 0
                    intPage = 0
                    bNextPage = False
                    i = i + 1
                    intTanCnt = intTanCnt + 1
                    ' intTanCnt counts salespersons actually printed. Printing stops once it
                    ' reaches the number of checked items in the list for the current tab, and the
                    ' statics are reset so the next job starts from the first salesperson.
                    If tanPage.SelectedIndex = 1 Then
                        If intTanCnt < tk_header.CheckedItems.Count Then
                            Return True
                        End If
                        i = 0
                        intTanCnt = 0
                        Return False
                    Else
                        If intTanCnt < sy_header.CheckedItems.Count Then
                            Return True
                        End If
                        i = 0
                        intTanCnt = 0
                        Return False
                    End If
                End If
                i = i + 1
            Loop
            ' Reached only when the list ends before the checked count is met. The counters are
            ' reset here as well.
            i = 0
            intTanCnt = 0

            Windows.Forms.Cursor.Current = Cursors.Default
            Return False
        Catch ex As Exception
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Draws the fixed header. Row 2 holds the print date, title, period and page number. Row 3
    ''' holds the salesperson, rows 4 and 5 hold the column captions, and row 6 holds a rule.
    ''' </summary>
    Private Sub 内訳PrintHeader(ByRef FS41ArrayList As ArrayList, ByVal i As Integer, ByVal intPageNo As Integer)

        Try

            prtProc(2, 20, CStr(System.DateTime.Today) + "作成")
            If tanPage.SelectedIndex = 1 Then
                prtProc(2, 310, "≪　担当者別得意先内訳表　≫")
            Else
                prtProc(2, 310, "≪　担当者別商品内訳表　≫")
            End If
            prtProc(2, 610, cmbNen.Text + "年" + cmbMonth.Text + "月度分")
            prtProc(2, 810, "(期首より" + CStr(keiM(cmbMonth.Text)) + "ケ月)")
            ' The page number is right-aligned in two characters, so page 3 prints as "Page.  3".
            prtProc(2, 1280, "Page. " & String.Format("{0,2:#0}", intPageNo))
            ' The code is padded to 3 characters and the name to 20, so every header lines up.
            prtProc(3, 20, "(" & FS41ArrayList(i).tancode.PadRight(3) & ")" & FS41ArrayList(i).tanname.PadRight(20))


            prtProc(4, 570, "<------------")
            prtProc(4, 700, "月 間")
            prtProc(4, 760, "------------>")

            prtProc(4, 890, "<------------")
            prtProc(4, 1020, "累 計")
            prtProc(4, 1080, "------------>")

            prtProc(4, 1210, "<----")
            prtProc(4, 1260, "構 成")
            prtProc(4, 1310, "---->")

            prtProc(5, 20, "ｺｰﾄﾞ")
            If tanPage.SelectedIndex = 1 Then
                prtProc(5, 160, "得意先名")
            Else
                prtProc(5, 160, "商品名")
            End If

            prtProc(5, 600, "売上金額")

            prtProc(5, 740, "粗利額")
            prtProc(5, 820, "粗利率")
            prtProc(5, 920, "売上金額")
            prtProc(5, 1060, "粗利額")
            prtProc(5, 1140, "粗利率")

            prtProc(5, 1240, "売上")
            prtProc(5, 1320, "粗利")

            prtLine(6, 20, 1360)

        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' prtScaleSet runs before prtObj is replaced. The selected tab picks the report, and its
    ''' Boolean result decides whether another PrintPage event follows.
    ''' </summary>
    Private Sub prtDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        prtScaleSet(sender, e.Graphics)

        Try
            prtObj = e.Graphics
            If tanPage.SelectedIndex = 0 Then
                e.HasMorePages = tanMeiPrint()
            Else
                e.HasMorePages = 内訳Print()
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub
    '印刷初期処理
    Private Function intPrint() As Boolean

        Try

            ' This must run before printing or previewing, because prtProc and prtLine rely on
            ' prtFont and on the handlers attached here.
            prtDoc = New System.Drawing.Printing.PrintDocument

            'B4用紙を探します
            Dim wPaperSize As Drawing.Printing.PaperSize = Nothing
            ' The first paper whose name contains "B4" is used. If none matches, the printer's
            ' default paper size is kept.
            With prtDoc.PrinterSettings
                For Each ps As Object In .PaperSizes
                    If ps.PaperName Like "*B4*" Then
                        wPaperSize = ps
                        Exit For
                    End If
                Next
            End With

            '用紙を設定します
            If wPaperSize IsNot Nothing Then prtDoc.DefaultPageSettings.PaperSize = wPaperSize

            ' The height of this font sets the row spacing in prtProc and prtLine, so changing the
            ' size moves every row on the page.
            prtFont = New Font("ＭＳ 明朝", 12)


            prtDoc.DefaultPageSettings.Landscape = True

            'とりあえず、標準のコントローラを設定
            prtDoc.PrintController = New System.Drawing.Printing.StandardPrintController()

            'ここで、PrintPageイベントの中身を設定します。
            AddHandler prtDoc.PrintPage, AddressOf prtDoc_PrintPage
            ' prtPageSet handles QueryPageSettings, which fires before each page is printed.
            AddHandler prtDoc.QueryPageSettings, AddressOf prtPageSet
            prtView = New PrintPreviewDialog
            prtView.Document = prtDoc
            prtView.StartPosition = FormStartPosition.CenterParent
            prtView.Width = 800
            prtView.Height = 600
            prtView.PrintPreviewControl.Zoom = 0.5

            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' The Y position is the row number times the font's line height on the current Graphics,
    ''' converted to Integer. Col is used as the X position directly. For example, with a line
    ''' height of 20, row 5 is drawn at Y 100.
    ''' </summary>
    Private Sub prtProc(ByVal Row As Integer, ByVal Col As Integer, ByVal printStr As String)

        Dim RowPoint As Integer = 0
        Try
            RowPoint = Row * prtFont.GetHeight(prtObj)
            prtObj.DrawString(printStr, prtFont, Brushes.Black, Col, RowPoint)
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Draws a horizontal rule from startCol to endCol at the same row-to-Y conversion that prtProc
    ''' uses.
    ''' </summary>
    Private Sub prtLine(ByVal Row As Integer, ByVal startCol As Integer, ByVal endCol As Integer)
        Dim RowPoint As Integer = 0

        RowPoint = Row * prtFont.GetHeight(prtObj)
        prtLineDraw(prtObj, Pens.Black, startCol, RowPoint, endCol, RowPoint)

    End Sub
    'ツールバーEvent declaration
    Private Sub toolStripMenuSet(ByVal toolStripName As System.Windows.Forms.ToolStrip)

        Try
            With toolStripItemSearch
                .Text = "検索"
                .Image = New Bitmap(FETCHCLS.GetAppPath + "/icons/page_find.gif")
            End With
            toolStripName.Items.Add(toolStripItemSearch)
            toolStripItemPrint.Text = "印刷"
            toolStripItemPrintPreView.Text = "プレビュー"
            With toolStripDropDownPrint
                .Text = "印刷"
                .Image = New Bitmap(FETCHCLS.GetAppPath + "/icons/action_print.gif")
                .DropDownItems.Add(toolStripItemPrint)
                .DropDownItems.Add(toolStripItemPrintPreView)
            End With
            toolStripName.Items.Add(toolStripDropDownPrint)

            With toolStripItemExcel
                .Text = "エクセル"
                .Image = New Bitmap(FETCHCLS.GetAppPath + "/icons/table.gif")
            End With
            toolStripName.Items.Add(toolStripItemExcel)
            toolStripName.Items.Add(toolStripSep)

            With toolStripItemEnd
                .Text = "閉じる"
                .Image = New Bitmap(FETCHCLS.GetAppPath + "/icons/action_stop.gif")
            End With
            toolStripName.Items.Add(toolStripItemEnd)

            'EventHnadler
            AddHandler toolStripItemSearch.Click, AddressOf toolstripSearch_Click
            AddHandler toolStripItemPrint.Click, AddressOf toolstripDropDownPrintPut_Click
            AddHandler toolStripItemPrintPreView.Click, AddressOf toolstripDropDownPrintPreView_Click
            AddHandler toolStripItemExcel.Click, AddressOf toolstripItemExcel_Click
            AddHandler toolStripItemEnd.Click, AddressOf toolstripEnd_Click
        Catch ex As Exception
            ' Unlike the print methods, which rethrow, a failure here, such as a missing icon
            ' file, is passed to errProc and not raised.
            Call errProc("frmUriTanto-toolStripMenuSet", ex.ToString)
        End Try

    End Sub
End Class
