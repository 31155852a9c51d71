' Prepares and prints the sales analysis screen's two rankings: a product ABC analysis and a
' customer ranking. viewInt lays out the matching list-view columns, toolStripMenuSet builds the
' toolbar, and intPrint creates a landscape B4 print document with a preview dialog and hooks
' prtDoc_PrintPage. On each page event the Graphics is stored in prtObj, and the selected tab
' decides whether abcMeiPrint or jyuniMeiPrint draws a header and up to 50 detail rows. Those rows
' go through prtProc and prtLine, which place output by row number times font height. Static
' locals in the two report functions carry the next index, page number and printed-row count from
' one page event to the next, and are reset only when the report finishes.
Partial Public Class frmUriBunseki
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears and rebuilds the columns of both lists, so calling it again leaves no duplicate
    ''' columns. Each control width is the sum of its column widths plus five: the ABC columns add
    ''' up to 730 for a width of 735, and the customer columns to 600 for 605. Errors are rethrown
    ''' to the caller.
    ''' </summary>
    Private Function viewInt() As Boolean
        Try
            With abcView
                .Columns.Clear()
                .Width = 735
                .View = View.Details
                .LabelEdit = False
                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True
                .Columns.Add("順位", 40, HorizontalAlignment.Right)
                .Columns.Add("商品名", 120, HorizontalAlignment.Left)
                .Columns.Add("累計売上数", 80, HorizontalAlignment.Right)
                .Columns.Add("累計売上額", 80, HorizontalAlignment.Right)
                .Columns.Add("累計粗利", 80, HorizontalAlignment.Right)
                .Columns.Add("粗利率", 60, HorizontalAlignment.Right)
                .Columns.Add("売上構成", 70, HorizontalAlignment.Right)
                .Columns.Add("累計", 70, HorizontalAlignment.Right)
                .Columns.Add("ﾗﾝｸ", 60, HorizontalAlignment.Right)
                .Columns.Add("粗利構成", 70, HorizontalAlignment.Right)
            End With

            With Me.jyuniView
                .Columns.Clear()
                .Width = 605
                .View = View.Details
                .LabelEdit = False
                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True
                .Columns.Add("順位", 40, HorizontalAlignment.Right)
                .Columns.Add("得意先名", 180, HorizontalAlignment.Left)
                .Columns.Add("累計売上額", 80, HorizontalAlignment.Right)
                .Columns.Add("累計粗利額", 80, HorizontalAlignment.Right)
                .Columns.Add("粗利率", 60, HorizontalAlignment.Right)
                .Columns.Add("売上構成", 80, HorizontalAlignment.Right)
                .Columns.Add("粗利構成", 80, HorizontalAlignment.Right)
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' prtScaleSet receives the page Graphics before anything is drawn. The Graphics is kept in
    ''' prtObj because prtProc and prtLine draw through that field rather than taking it as an
    ''' argument. Tab 0 prints the ABC report and any other tab prints the customer ranking; the
    ''' report function's return value tells the print system whether to raise another page event.
    ''' </summary>
    Private Sub prtDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        prtScaleSet(sender, e.Graphics)
        Try
            prtObj = e.Graphics

            If (Me.uriBunPage.SelectedIndex = 0) Then
                e.HasMorePages = abcMeiPrint()
            Else
                e.HasMorePages = jyuniMeiPrint()
            End If
            Return
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Draws one page of the ABC report per call and returns True while rows remain. detailCount is
    ''' a plain local reset to 5 on each call, whereas startIdx, m_Page and cnt are static and
    ''' survive between the page events of one job.
    ''' </summary>
    Private Function abcMeiPrint() As Boolean
        Dim n_Y As Integer = 0
        Dim detailCount As Long = 5
        Static m_Page As Integer = 0
        Static startIdx As Integer
        Static m_lop As Integer
        Dim pageMax As Integer = 54
        Dim m_Y As Single = 0
        Static cnt As Integer = 0

        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            For m_lop = startIdx To bunSkData.Count - 1
                ' cnt is static, so it counts rows drawn on all pages of this job; CInt throws if the
                ' limit box does not hold a number.
                If cnt > CInt(cmbLimit.Text) - 1 Then Exit For

                ' detailCount is 5 only before the first row of a call, so the header is drawn
                ' once per page and the page number advances by one.
                If detailCount = 5 Then
                    '頁加算
                    m_Page = m_Page + 1
                    '頁タイトル印字
                    abcheadPrint(m_Page)
                    detailCount = 5
                End If

                If detailCount > pageMax Then
                    startIdx = m_lop
                    Return True
                End If

                ' An entry without a code ends the detail list. The loop also ends after cmbLimit
                ' rows in total; for example, a limit of 20 stops it once cnt reaches 20, even
                ' across pages.
                If bunSkData(m_lop).buncode <> Nothing Then
                    prtProc(detailCount, 20, bunSkData(m_lop).bunNo)
                    prtProc(detailCount, 70, cvCharByte(bunSkData(m_lop).bunname, 1, 40))
                    If (bunSkData(m_lop).buncode <> Nothing) Then
                        prtProc(detailCount, 480, String.Format("{0,7:" & editSu(7) & "}", bunSkData(m_lop).bunSu))
                    End If
                    ' Amounts are right-aligned in 11 characters with thousands separators, so
                    ' 1234567 prints as "  1,234,567". Ratios use width 7 with two decimals, so
                    ' 12.5 prints as "  12.50".
                    prtProc(detailCount, 560, String.Format("{0,11:###,###,##0}", bunSkData(m_lop).bunUkin))
                    prtProc(detailCount, 680, String.Format("{0,11:###,###,##0}", bunSkData(m_lop).bunAkin))
                    prtProc(detailCount, 800, String.Format("{0,7:###0.00}", bunSkData(m_lop).bunAritu))
                    prtProc(detailCount, 880, String.Format("{0,7:###0.00}", bunSkData(m_lop).bunKosei))
                    prtProc(detailCount, 960, String.Format("{0,7:###0.00}", bunSkData(m_lop).bunRkousei))
                    prtProc(detailCount, 1060, bunSkData(m_lop).bunRank)
                    prtProc(detailCount, 1080, String.Format("{0,7:###0.00}", bunSkData(m_lop).bunKoseiSub))

                    detailCount = detailCount + 1
                    cnt = cnt + 1
                Else
                    Exit For
                End If
            Next m_lop

            ' After the loop, the second-to-last and last entries of the list are printed on the
            ' next two lines with no rank. The last one shows only the name, sales, gross profit
            ' and margin.
            m_lop = bunSkData.Count - 2
            prtProc(detailCount, 70, cvCharByte(bunSkData(m_lop).bunname, 1, 40))
            prtProc(detailCount, 560, String.Format("{0,11:###,###,##0}", bunSkData(m_lop).bunUkin))
            prtProc(detailCount, 680, String.Format("{0,11:###,###,##0}", bunSkData(m_lop).bunAkin))
            prtProc(detailCount, 800, String.Format("{0,7:###0.00}", bunSkData(m_lop).bunAritu))
            prtProc(detailCount, 880, String.Format("{0,7:###0.00}", bunSkData(m_lop).bunKosei))
            prtProc(detailCount, 1080, String.Format("{0,7:###0.00}", bunSkData(m_lop).bunKoseiSub))

            m_lop = bunSkData.Count - 1
            detailCount = detailCount + 1
            prtProc(detailCount, 70, cvCharByte(bunSkData(m_lop).bunname, 1, 40))
            prtProc(detailCount, 560, String.Format("{0,11:###,###,##0}", bunSkData(m_lop).bunUkin))
            prtProc(detailCount, 680, String.Format("{0,11:###,###,##0}", bunSkData(m_lop).bunAkin))
            prtProc(detailCount, 800, String.Format("{0,7:###0.00}", bunSkData(m_lop).bunAritu))
            System.Windows.Forms.Cursor.Current = Cursors.Default
            'ループ終了
            startIdx = 0
            ' Clearing the statics here lets the next job, such as printing after a preview, begin
            ' again at entry 0, page 1 and a zero row count. They are cleared only on this path.
            m_Page = 0
            cnt = 0


            System.Windows.Forms.Cursor.Current = Cursors.Default
            Return False
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Header rows 2 to 4 carry the period, title, the keiM value for the selected month, page
    ''' number, creation date and column titles. The page number is padded to two characters, so
    ''' page 3 prints as " 3". The rule is drawn at the y of row 5, the top edge of the first detail
    ''' line, from 20 to 1140.
    ''' </summary>
    Private Sub abcheadPrint(ByVal intPageNo As Integer)
        Try
            '帳票固定部①
            prtProc(2, 20, cmbNen.Text & "年" & cmbMonth.Text & "月度分")
            prtProc(2, 410, "≪　商品ＡＢＣ分析表　≫")
            prtProc(2, 810, "(期首より" & keiM(cmbMonth.Text) & "ケ月)")
            prtProc(2, 1070, "Page. " & String.Format("{0,2:#0}", intPageNo))
            '帳票固定部②
            prtProc(3, 20, Date.Today & "作成")
            '帳票固定部③
            prtProc(4, 20, "順位")
            prtProc(4, 70, "商品名")
            prtProc(4, 490, "売上数")
            prtProc(4, 590, "累計売上")
            prtProc(4, 710, "累計粗利")
            prtProc(4, 810, "粗利率")
            prtProc(4, 890, "売構成")
            prtProc(4, 980, "累計")
            prtProc(4, 1040, "ﾗﾝｸ")
            prtProc(4, 1090, "粗構成")
            prtLine(5, 20, 1140)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same paging scheme as abcMeiPrint, over bunSkDataTk and with its own static resume
    ''' index, page and row count. Here a rank number of 0, rather than an empty code, ends the
    ''' detail list, and names go to cvCharByte with 30 instead of 40 for the narrower layout.
    ''' </summary>
    Private Function jyuniMeiPrint() As Boolean
        Dim n_Y As Integer = 0
        Dim detailCount As Long = 5
        Static m_Page As Integer = 0
        Static startIdx As Integer
        Static m_lop As Integer
        Dim pageMax As Integer = 54
        Dim m_Y As Single = 0
        Static cnt As Integer = 0

        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

            For m_lop = startIdx To bunSkDataTk.Count - 1
                If cnt > CInt(cmbLimit.Text) - 1 Then Exit For

                If detailCount = 5 Then
                    '頁加算
                    m_Page = m_Page + 1
                    '頁タイトル印字
                    jyuniheadPrint(m_Page)
                    detailCount = 5
                End If

                If detailCount > pageMax Then
                    startIdx = m_lop
                    Return True
                End If

                If bunSkDataTk(m_lop).bunNo <> 0 Then
                    prtProc(detailCount, 20, bunSkDataTk(m_lop).bunNo)
                    prtProc(detailCount, 70, cvCharByte(bunSkDataTk(m_lop).bunname, 1, 30))
                    prtProc(detailCount, 380, String.Format("{0,11:###,###,##0}", bunSkDataTk(m_lop).bunUkin))
                    prtProc(detailCount, 500, String.Format("{0,11:###,###,##0}", bunSkDataTk(m_lop).bunAkin))
                    prtProc(detailCount, 620, String.Format("{0,7:###0.00}", bunSkDataTk(m_lop).bunAritu))
                    prtProc(detailCount, 700, String.Format("{0,7:###0.00}", bunSkDataTk(m_lop).bunKosei))
                    prtProc(detailCount, 780, String.Format("{0,7:###0.00}", bunSkDataTk(m_lop).bunKoseiSub))

                    detailCount = detailCount + 1
                    cnt = cnt + 1
                Else
                    Exit For
                End If
            Next m_lop

            ' The closing two entries are printed as in the ABC report, in the columns from 380
            ' onward.
            m_lop = bunSkDataTk.Count - 2
            prtProc(detailCount, 70, cvCharByte(bunSkDataTk(m_lop).bunname, 1, 30))
            prtProc(detailCount, 380, String.Format("{0,11:###,###,##0}", bunSkDataTk(m_lop).bunUkin))
            prtProc(detailCount, 500, String.Format("{0,11:###,###,##0}", bunSkDataTk(m_lop).bunAkin))
            prtProc(detailCount, 620, String.Format("{0,7:###0.00}", bunSkDataTk(m_lop).bunAritu))
            prtProc(detailCount, 700, String.Format("{0,7:###0.00}", bunSkDataTk(m_lop).bunKosei))
            prtProc(detailCount, 780, String.Format("{0,7:###0.00}", bunSkDataTk(m_lop).bunKoseiSub))

            m_lop = bunSkDataTk.Count - 1
            detailCount = detailCount + 1
            prtProc(detailCount, 70, cvCharByte(bunSkDataTk(m_lop).bunname, 1, 30))
            prtProc(detailCount, 380, String.Format("{0,11:###,###,##0}", bunSkDataTk(m_lop).bunUkin))
            prtProc(detailCount, 500, String.Format("{0,11:###,###,##0}", bunSkDataTk(m_lop).bunAkin))
            prtProc(detailCount, 620, String.Format("{0,7:###0.00}", bunSkDataTk(m_lop).bunAritu))
            System.Windows.Forms.Cursor.Current = Cursors.Default
            'ループ終了
            startIdx = 0
            m_Page = 0
            cnt = 0

            System.Windows.Forms.Cursor.Current = Cursors.Default
            Return False
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Uses the same header layout as abcheadPrint, shifted left for the seven-column report, with
    ''' the rule ending at 840.
    ''' </summary>
    Private Sub jyuniheadPrint(ByVal intPageNo As Integer)
        Try
            '帳票固定部①
            prtProc(2, 20, cmbNen.Text & "年" & cmbMonth.Text & "月度分")
            prtProc(2, 310, "≪　得意先順位表　≫")
            prtProc(2, 550, "(期首より" & keiM(cmbMonth.Text) & "ケ月)")
            prtProc(2, 770, "Page. " & String.Format("{0,2:#0}", intPageNo))
            '帳票固定部②
            prtProc(3, 20, Date.Today & "作成")
            '帳票固定部③
            prtProc(4, 20, "順位")
            prtProc(4, 70, "得意先名")
            prtProc(4, 390, "累計売上額")
            prtProc(4, 510, "累計粗利額")
            prtProc(4, 630, "粗利率")
            prtProc(4, 710, "売構成")
            prtProc(4, 790, "粗構成")
            prtLine(5, 20, 840)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new document on each call and registers the handlers on that instance.
    ''' StandardPrintController prints without the progress dialog that the default controller
    ''' shows.
    ''' </summary>
    Private Function intPrint() As Boolean
        Try
            prtDoc = New System.Drawing.Printing.PrintDocument

            Dim myPaper As System.Drawing.Printing.PaperSize = Nothing
            With prtDoc.PrinterSettings
                ' Takes the first paper size whose name contains B4; if none matches, the
                ' printer's default paper size is kept.
                For Each chkPaper As Object In .PaperSizes
                    ' chkPaper is typed Object, so PaperName is resolved at run time through late
                    ' binding.
                    If chkPaper.PaperName Like "*B4*" Then
                        myPaper = chkPaper
                        Exit For
                    End If
                Next
            End With

            '用紙選択（Ｂ４）
            If myPaper IsNot Nothing Then prtDoc.DefaultPageSettings.PaperSize = myPaper
            '印刷フォント（MS 明朝 １２ポイント通常）
            prtFont = New Font("ＭＳ 明朝", 12)
            '横設定
            prtDoc.DefaultPageSettings.Landscape = True
            prtDoc.PrintController = New System.Drawing.Printing.StandardPrintController
            'イベントプロシージャの登録
            AddHandler prtDoc.PrintPage, AddressOf prtDoc_PrintPage
            AddHandler prtDoc.QueryPageSettings, AddressOf prtPageSet

            'プレビュー初期表示設定
            prtView = New PrintPreviewDialog
            ' The preview dialog shares prtDoc, so previewing runs the same PrintPage handler and
            ' the same static paging state as printing.
            prtView.Document = prtDoc
            prtView.StartPosition = FormStartPosition.CenterParent
            prtView.Width = 800
            prtView.Height = 600
            'プレビュー画面ズーム設定
            prtView.PrintPreviewControl.Zoom = 0.5
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Converts a row number to a y coordinate as row times the font's line height on prtObj, so
    ''' prtObj must already be set. With a line height of 20, row 5 lands at y 100. Col is used
    ''' directly as x, and the product is stored in an Integer, so fractional heights are rounded.
    ''' </summary>
    Private Sub prtProc(ByVal Row As Integer, ByVal Col As Integer, _
                        ByVal printStr As String)
        Dim w_Y As Integer = 0
        Try
            'Row行目の開始位置を求める
            w_Y = prtFont.GetHeight(prtObj) * Row
            prtObj.DrawString(printStr, prtFont, Brushes.Black, Col, w_Y)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same row-to-y rule as prtProc and draws a horizontal line at that y from startCol
    ''' to endCol.
    ''' </summary>
    Private Sub prtLine(ByVal Row As Integer, _
                     ByVal startCol As Integer, ByVal endCol As Integer)
        Dim w_Y As Integer = 0

        'Row行目の開始位置を求める
        w_Y = prtFont.GetHeight(prtObj) * Row
        prtLineDraw(prtObj, Pens.Black, startCol, w_Y, endCol, w_Y)
    End Sub


    ''' <summary>
    ''' Adds search, a print drop-down holding print and preview, Excel, a separator and close to
    ''' the given tool strip in that order. The icons are loaded from the icons folder under the
    ''' application path. Unlike the printing methods, errors are reported through errProc instead
    ''' of rethrown, so a missing icon file leaves the toolbar partly built.
    ''' </summary>
    Private Sub toolStripMenuSet(ByVal toolStripName As ToolStrip)
        Try

            Me.toolStripItemSearch.Text = "検索"
            Me.toolStripItemSearch.Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/page_find.gif")
            toolStripName.Items.Add(Me.toolStripItemSearch)

            Me.toolStripItemPrint.Text = "印刷"
            Me.toolStripItemPrintPreView.Text = "プレビュー"

            With Me.toolStripDropDownPrint
                .Text = "印刷"
                .Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/action_print.gif")
                .DropDownItems.Add(Me.toolStripItemPrint)
                .DropDownItems.Add(Me.toolStripItemPrintPreView)
            End With
            toolStripName.Items.Add(Me.toolStripDropDownPrint)

            Me.toolStripItemExcel.Text = "エクセル"
            Me.toolStripItemExcel.Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/table.gif")
            toolStripName.Items.Add(Me.toolStripItemExcel)
            toolStripName.Items.Add(Me.toolStripSep)

            Me.toolStripItemEnd.Text = "閉じる"
            Me.toolStripItemEnd.Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/action_stop.gif")
            toolStripName.Items.Add(Me.toolStripItemEnd)

            ' Click handlers are attached on every call, so running this twice on the same items
            ' would raise each handler twice per click.
            AddHandler Me.toolStripItemSearch.Click, AddressOf toolstripSearch_Click
            AddHandler Me.toolStripItemPrint.Click, AddressOf toolstripDropDownPrintPut_Click
            AddHandler Me.toolStripItemPrintPreView.Click, AddressOf toolstripDropDownPrintPreView_Click
            AddHandler Me.toolStripItemExcel.Click, AddressOf toolstripItemExcel_Click
            AddHandler Me.toolStripItemEnd.Click, AddressOf toolstripEnd_Click

        Catch ex As Exception
            errProc("frmUriBunseki-toolStripMenuSet", ex.ToString)
        End Try
    End Sub
End Class
