' Prints the receivables schedule (入金予定表) page by page and sets up the B4 landscape print document
' and preview dialog that the printing draws through. It also handles the detail list's
' double-click, hover hint and toolbar. nyuMeiPrint fills one page per call and keeps its loop
' position and page count in Static variables between calls. prtProc and prtLine turn a row number
' into a y coordinate from the font height. prtObj and prtFont must therefore be set before any
' drawing.
Imports System.Data.OleDb


Partial Public Class frmSeikyu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints one page per call, returning True while records remain and False after the last one;
    ''' the Static i, tabNyukin and prtPageCnt carry the resume index and page number to the next
    ''' call and are reset only on normal completion.
    ''' </summary>
    Private Function nyuMeiPrint() As Boolean    '入金予定表印刷
        Static i As Integer
        Static tabNyukin As Integer
        Dim iRow As Long = 4 '開始行番号
        Static prtPageCnt As Integer = 0
        Dim prtMaxRow As Integer = 54 '１ページあたりの印刷行数
        Dim iZan As Long = 0 '残高

        Try

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            For i = tabNyukin To (FT10ArrayList.Count - 1) Step 1

                ' iRow is 4 only on entry, so each call prints exactly one header and data starts
                ' at row 5.
                If iRow = 4 Then 'したらヘッダー
                    prtPageCnt = prtPageCnt + 1
                    nyuheadPrint(prtPageCnt)
                    iRow = 5
                End If

                ' Rows 5 to 54 give 50 data rows per page; the record that overflows is not
                ' printed but saved in tabNyukin so the next page starts with it.
                If iRow > prtMaxRow Then 'Page計算
                    tabNyukin = i
                    nyuMeiPrint = True
                    Exit Function
                End If

                ' Records without a name are skipped without using a row, so a page can consume
                ' more than 50 records.
                If FT10ArrayList.Item(i).uriName <> Nothing Then
                    prtProc(iRow, 20, FT10ArrayList.Item(i).uriCode) 'コード
                    prtProc(iRow, 160, cvCharByte(FT10ArrayList.Item(i).uriName, 1, 20)) '得意先名
                    prtProc(iRow, 380, cvCharByte(strYaku(FT10ArrayList.Item(i).uriYaku), 1, 10)) '約定
                    ' Carryover is previous balance minus payments received; the format
                    ' right-aligns in 11 characters with thousands separators and still prints 0
                    ' for zero.
                    prtProc(iRow, 500, String.Format("{0,11:###,###,##0}", (FT10ArrayList.Item(i).urizZan) - (FT10ArrayList.Item(i).uriNyu))) '繰越額
                    prtProc(iRow, 620, String.Format("{0,11:###,###,##0}", FT10ArrayList.Item(i).uriUri)) '売上額
                    prtProc(iRow, 740, String.Format("{0,11:###,###,##0}", FT10ArrayList.Item(i).uriZei)) '消費税

                    prtProc(iRow, 850, String.Format("{0,11:###,###,##0}", FT10ArrayList.Item(i).uriUri + FT10ArrayList.Item(i).uriZei)) '入金予定額

                    ' VB treats an empty string as equal to Nothing here, so blank codes get no
                    ' due date.
                    If FT10ArrayList.Item(i).uriCode <> Nothing Then 'コード存在時
                        prtProc(iRow, 970, dateNyu(cmbNen.Text, cmbMonth.Text, FT10ArrayList.Item(i).uriYaku)) '入金予定
                    End If

                    ' Example: urizZan 100,000, uriNyu 60,000, uriUri 20,000, uriZei 2,000 gives
                    ' carryover 40,000, expected payment 22,000 and balance 62,000.
                    iZan = ((FT10ArrayList.Item(i).urizZan) - (FT10ArrayList.Item(i).uriNyu)) + (FT10ArrayList.Item(i).uriUri) + (FT10ArrayList.Item(i).uriZei)
                    prtProc(iRow, 1090, String.Format("{0,11:###,###,##0}", iZan)) '残高

                    iRow = iRow + 1

                End If
            Next

            System.Windows.Forms.Cursor.Current = Cursors.Default

            ' Reset only on the normal end, so the next print job starts again at the first record
            ' and page 1.
            tabNyukin = 0
            prtPageCnt = 0

            System.Windows.Forms.Cursor.Current = Cursors.Default
            nyuMeiPrint = False

        Catch ex As Exception
            Throw

        End Try
    End Function
    ''' <summary>
    ''' Draws the title, closing date, page number and creation date on rows 2 and 3, and the column
    ''' captions on row 4. The captions' x offsets differ from the data columns in nyuMeiPrint. A
    ''' rule at row 5 sits at the top of the first data row.
    ''' </summary>
    Private Sub nyuheadPrint(ByVal intPageNo As Integer)

        Try
            prtProc(2, 20, cmbNen.Text + "年" + cmbMonth.Text + "月" + cmbDay.Text + "日締")
            prtProc(2, 310, "≪　入金予定表　≫")
            prtProc(2, 1110, "Page. " + String.Format("{0,2:#0}", intPageNo))    'Page
            prtProc(3, 20, Date.Today + "作成") '作成月

            prtProc(4, 20, "ｺｰﾄﾞ")
            prtProc(4, 160, "得意先名")
            prtProc(4, 380, "約定")
            prtProc(4, 540, "繰越額")
            prtProc(4, 660, "売上額")
            prtProc(4, 780, "消費税")
            prtProc(4, 860, "入金予定額")
            prtProc(4, 970, "入金予定日")
            prtProc(4, 1150, "残高")

            prtLine(5, 20, 1200)


        Catch ex As Exception
            Throw

        End Try

    End Sub

    ''' <summary>
    ''' Builds a new PrintDocument and preview dialog on every call and wires PrintPage and
    ''' QueryPageSettings to the new document; it returns True or rethrows any failure.
    ''' </summary>
    Private Function intPrint() As Boolean    '印刷初期設定
        Dim prtPaper As System.Drawing.Printing.PaperSize
        Dim objSize As Object

        Try
            prtDoc = New System.Drawing.Printing.PrintDocument
            prtPaper = Nothing

            With prtDoc.PrinterSettings
                ' Takes the first paper size whose name contains "B4". If none is found, the
                ' printer's default paper size stays in use.
                For Each objSize In .PaperSizes 'B4用紙検索
                    ' Late-bound through Object, so PaperName is resolved at run time.
                    If objSize.PaperName Like "*B4*" Then
                        prtPaper = objSize
                        Exit For
                    End If
                Next
            End With

            If prtPaper IsNot Nothing Then
                prtDoc.DefaultPageSettings.PaperSize = prtPaper
            End If
            prtFont = New System.Drawing.Font("ＭＳ 明朝", 12)
            prtDoc.DefaultPageSettings.Landscape = True '横向き
            ' StandardPrintController prints without the default progress dialog.
            prtDoc.PrintController = New System.Drawing.Printing.StandardPrintController
            AddHandler prtDoc.PrintPage, AddressOf prtDoc_PrintPage
            AddHandler prtDoc.QueryPageSettings, AddressOf prtPageSet

            prtView = New PrintPreviewDialog
            prtView.Document = prtDoc
            prtView.StartPosition = FormStartPosition.CenterParent
            prtView.Width = 800
            prtView.Height = 600
            prtView.PrintPreviewControl.Zoom = 0.5

            intPrint = True

        Catch ex As Exception
            Throw

        End Try
    End Function

    ''' <summary>
    ''' Converts a row number to y as Row times the font's line height on prtObj, and uses Col
    ''' directly as x. For example, a 20-unit line height puts row 4 at y 80.
    ''' </summary>
    Private Sub prtProc(ByVal Row As Integer, ByVal Col As Integer, ByVal printStr As String)

        Dim intY As Integer = 0

        Try
            intY = CInt(Row * prtFont.GetHeight(prtObj)) 'Row座標算定
            prtObj.DrawString(printStr, prtFont, Brushes.Black, Col, intY)

        Catch ex As Exception
            Throw
        End Try

    End Sub
    ''' <summary>
    ''' Uses the same row-to-y rule as prtProc and passes equal start and end y values, so the line
    ''' is horizontal.
    ''' </summary>
    Private Sub prtLine(ByVal Row As Integer, ByVal startCol As Integer, ByVal endCol As Integer)

        Dim intY As Integer = 0

        intY = CInt(Row * prtFont.GetHeight(prtObj)) 'Row座標算定
        prtLineDraw(prtObj, Pens.Black, startCol, intY, endCol, intY)

    End Sub


    ''' <summary>
    ''' Opens the source slip for the selected detail row. Nothing happens if nothing is selected or
    ''' the row's third column is empty. It is refused while the slip input form is open.
    ''' </summary>
    Private Sub seikyu_meisai_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles seikyu_meisai.DoubleClick
        Dim UArru As New ArrayList
        Dim UiSelect As Integer = 0
        Dim strRecio As String = Nothing
        Dim strParam As String = Nothing
        Dim lvItem As New ListViewItem

        Try
            If seikyu_meisai.SelectedItems.Count > 0 Then '0件ではない場合

                If frmInpDen.Visible = False Then '入力フォームが表示されていないば
                    lvItem = seikyu_meisai.SelectedItems.Item(0)
                    If lvItem.SubItems(2).Text <> Nothing Then
                        ' The selected row's index is used directly into UArru, so this relies on
                        ' UArru holding one entry per list row in the same order.
                        If 伝票明細再編成(FS50ArrayList, UArru) = True Then


                            UiSelect = seikyu_meisai.SelectedItems.Item(0).Index.ToString  'インデックス行数格納
                            ' Flag "1" maps to parameter "0" and anything else to "1".
                            If UArru.Item(UiSelect).FS50010R = "1" Then 'パラメータ設定
                                strRecio = "0"
                            Else
                                strRecio = "1"
                            End If

                            strParam = 伝票DispMain(UArru.Item(UiSelect).FS50050R, strRecio) '詳細表示伝票パラメータ取り込み
                            ' A non-empty return from 伝票DispMain is treated as an error message
                            ' and reported.
                            If strParam <> Nothing Then
                                errProc("frmSeikyu-seikyu_meisai_DoubleClick", strParam)
                                Exit Sub
                            End If
                        End If
                    End If
                Else
                    MsgBox("伝票入力フォーム起動中の為表示できません", MsgBoxStyle.Exclamation, "請求書")
                End If
            End If

        Catch ex As System.Exception
            errProc("frmSeikyu-seikyu_meisai_DoubleClick", ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Shows the double-click hint only when the selected row has a value in its third column;
    ''' otherwise it clears the status text.
    ''' </summary>
    Private Sub seikyu_meisai_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles seikyu_meisai.MouseDown
        Dim lvItem As New ListViewItem
        Try
            If seikyu_meisai.SelectedItems.Count > 0 Then '0件ではない場合
                lvItem = seikyu_meisai.SelectedItems.Item(0)
                If lvItem.SubItems(2).Text <> Nothing Then
                    MellaVex.ToolStripStatusLabelOp.Text = "ダブルクリックで伝票明細を表示します"
                Else
                    MellaVex.ToolStripStatusLabelOp.Text = Nothing
                End If
            End If
        Catch ex As System.Exception
            errProc("frmSeikyu-seikyu_meisai_MouseDown", ex.ToString)
        End Try

    End Sub

    Private Sub seikyu_meisai_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles seikyu_meisai.MouseLeave
        Try
            MellaVex.ToolStripStatusLabelOp.Text = Nothing
        Catch ex As System.Exception
            errProc("frmSeikyu-seikyu_meisai_MouseLeave", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the toolbar items in display order: search, a print drop-down holding print and
    ''' preview, Excel, a separator and close. It then attaches their click handlers.
    ''' </summary>
    Private Sub toolStripMenuSet(ByVal toolStripName As System.Windows.Forms.ToolStrip)
        Try
            'ツールメニュー
            Dim ts1 As ToolStripButton = toolStripItemSearch
            ts1.Text = "検索"
            ' Icons load from files under the application path; a missing file throws, and errProc
            ' is called with the remaining items and handlers not set up.
            ts1.Image = New System.Drawing.Bitmap(GetAppPath() & "/icons/page_find.gif")
            ts1 = Nothing

            toolStripName.Items.Add(toolStripItemSearch)

            toolStripItemPrint.Text = "印刷"
            toolStripItemPrintPreView.Text = "プレビュー"

            Dim ts2 As ToolStripDropDownButton = toolStripDropDownPrint
            ts2.Text = "印刷"
            ts2.Image = New System.Drawing.Bitmap(GetAppPath() & "/icons/action_print.gif")
            ts2.DropDownItems.Add(toolStripItemPrint)
            ts2.DropDownItems.Add(toolStripItemPrintPreView)
            ts2 = Nothing

            toolStripName.Items.Add(toolStripDropDownPrint)

            Dim ts3 As ToolStripButton = toolStripItemExcel
            ts3.Text = "エクセル"
            ts3.Image = New System.Drawing.Bitmap(GetAppPath() & "/icons/table.gif")
            ts3 = Nothing
            toolStripName.Items.Add(toolStripItemExcel)

            toolStripName.Items.Add(toolStripSep)

            Dim TS9 As ToolStripButton = toolStripItemEnd
            TS9.Text = "閉じる"
            TS9.Image = New System.Drawing.Bitmap(GetAppPath() & "/icons/action_stop.gif")
            TS9 = Nothing
            toolStripName.Items.Add(toolStripItemEnd)

            AddHandler toolStripItemSearch.Click, AddressOf toolstripSearch_Click
            AddHandler toolStripItemPrint.Click, AddressOf toolstripPrintPut_Click
            AddHandler toolStripItemPrintPreView.Click, AddressOf toolstripPrintPreView_Click
            AddHandler toolStripItemExcel.Click, AddressOf toolstripExcel_Click
            AddHandler toolStripItemEnd.Click, AddressOf toolstripEnd_Click

        Catch ex As System.Exception
            errProc("frmSeikyu-toolStripMenuSet", ex.ToString)
        End Try

    End Sub


End Class
